' Asks which report to print and hands the choice back through the shared glbPrintMode and the
' DialogResult. OK sets 1 for opt1 or 2 for opt2, and Cancel sets 0. Load preselects opt2. The
' form disposes itself when closed, so each use needs a new instance.
Option Strict On
Option Explicit On

Imports log4net
Imports System.Reflection

Public Class dlgPrintMenu

#Region "Constractor & Destractor"
    Private Shared ReadOnly log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().DeclaringType)

    Public Sub New()
        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod.Name)

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        '言語設定が日本語の場合、諸設定

        Dim wControls As Object

        ' Japanese captions are applied only when LANG is 1; otherwise the designer text stays.
        If glbAppInfo.LANG = 1 Then

            'フォーム
            wControls = Me
            setJText(wControls, "印刷オプション", True, 0.0F)

            'ラベル
            wControls = lblGuide
            setJText(wControls, "印刷項目を選択してください。", True, 0.0F)
            lblGuide = DirectCast(wControls, Label)

            'ラジオボタン
            wControls = Me.opt1
            setJText(wControls, "船舶リスト", True, 0.0F)
            opt1 = DirectCast(wControls, RadioButton)

            wControls = Me.opt2
            setJText(wControls, "インポート/エクスポート履歴", True, 0.0F)
            opt2 = DirectCast(wControls, RadioButton)

            wControls = btnCancel
            setJText(wControls, "キャンセル", True, 0.0F)
            btnCancel = DirectCast(wControls, Button)

        End If
        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod.Name)
    End Sub
#End Region

#Region "Form Event"
    Private Sub dlgPrintMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod.Name)

        ' opt2 is checked on every load, so pressing OK without a change selects print mode 2.
        Me.opt2.Checked = True
        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod.Name)
    End Sub

    Private Sub dlgPrintMenu_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub
#End Region

#Region "Control Event"
    ''' <summary>
    ''' If neither option were checked, glbPrintMode would keep whatever value it held before.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If opt1.Checked Then
            glbPrintMode = 1
        ElseIf opt2.Checked Then
            glbPrintMode = 2
        End If

        ' Setting DialogResult lets a ShowDialog caller tell OK from Cancel.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel resets the mode to 0 so a caller reading glbPrintMode sees no report chosen;
        ' closing from the title bar does not run this handler and leaves the mode unchanged.
        glbPrintMode = 0

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub
#End Region
End Class
