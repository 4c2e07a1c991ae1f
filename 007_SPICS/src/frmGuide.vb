' A startup guidance form shows the logged-in user and ticks permission boxes for their authority
' level, switching its texts to Japanese when LANG is 1. Load decides whether guidance closes
' itself: component mode (glbPmsToSpics.Mode > 0) forces it, otherwise the INIT_GUIDE INI entry
' decides. With the box checked, Shown calls Initial_load at once; otherwise the user presses
' Close, which calls it. Initial_load saves the choice, runs table, option and date-format setup,
' opens one of two main forms by SYSMODE, then disposes this form.
Imports System.Reflection
Imports System.Reflection.Assembly
Imports log4net

Public Class frmGuide

    Private Shared ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    Public Sub New()

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        InitializeComponent()

        '----------------------------------
        '各テキスト設定(表示項目設定)
        '----------------------------------
        '日本語表示の場合
        If (glbAppInfo.LANG = 1) Then
            setJText(Me, " - [ガイダンス]")

            setJText(lblGuide1, "あなたは")
            '--文字数が変わるため移動-------
            lblPERSON.Location.Offset(-133, 0)
            setJText(lblGuide2, "でログインしており、下記の権限があります。")
            setJText(chkAdmin, "システム管理")
            setJText(chkApprov, "承認")
            setJText(chkInput, "データ入力")
            setJText(chkReview, "データ参照")
            setJText(lblGuide3, "システム管理者により'パスワード変更'画面において" & ControlChars.CrLf & _
                        "パスワード及び権限の変更が可能です。")
            setJText(chkGuide, "次回よりこの画面を自動で閉じる。")
            setJText(btnClose, "閉じる")
        End If

        glbOledbVer = IsExistOleDbProvider()

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

    Private Sub frmGuide_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Lets the form paint before Initial_load blocks the UI thread with its database work.
        Application.DoEvents()

        If chkGuide.Checked Then
            Me.Cursor = Cursors.WaitCursor
            Call Initial_load()
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

    Private Sub frmGuide_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        'Set the Application Title and GUI mode.
        If glbAppInfo.SYSMODE = 0 Then
            Me.Text = glbAppInfo.TITLE & " [DALTETEC]" & Me.Text
        Else
            Me.Text = glbAppInfo.TITLE & " [HQS]" & Me.Text
        End If

        If glbPmsToSpics.Mode > 0 Then '--->>> V1.3.7 変更
            ' Set 'Minimized' (only when run as a component)
            Me.WindowState = FormWindowState.Minimized
            glbAppOpt.valGUID_VIEW = 1
        Else
            Dim formGuideChecked As String = GetINIValue("SYSTEM", "INIT_GUIDE", "")
            ' A missing or empty INI entry becomes 0. A stored "1" becomes 1. CByte throws on text
            ' that is not a number from 0 to 255.
            glbAppOpt.valGUID_VIEW = CByte(If(String.IsNullOrEmpty(formGuideChecked), "0", formGuideChecked))
        End If
        '実行ユーザ名の設定
        lblPERSON.Text = "'" & glbAppInfo.USER & "'"
        ' Places the user name right after the first guide label, e.g. Left 10 and Width 60 put it
        ' at 70.
        lblPERSON.Left = lblGuide1.Left + lblGuide1.Width

        '実行者権限の表示
        Select Case glbAppInfo.AUTHOR
            Case 2               'システム管理者
                chkAdmin.Checked = True
                chkApprov.Checked = True
                chkInput.Checked = True
                chkReview.Checked = True
            Case 3            '承認者        オプション使用時
                chkApprov.Checked = True
                chkInput.Checked = True
                chkReview.Checked = True
            Case 4               '入力者        オプション使用時
                chkInput.Checked = True
                chkReview.Checked = True
            Case 5           '参照者        オプション使用時
                chkReview.Checked = True
        End Select

        'ガイダンスの表示
        If glbAppOpt.valGUID_VIEW = 1 Then
            chkGuide.Checked = True
            ' Close is disabled because Shown will run Initial_load without user input.
            btnClose.Enabled = False
        Else
            chkGuide.Checked = False
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Disabling first keeps a second click from starting Initial_load again while it runs.
        btnClose.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        Call Initial_load()
    End Sub

    Private Sub Initial_load()

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Only standalone mode writes the INI. An unchecked box writes nothing, so a stored 1 is
        ' never reset here.
        If glbPmsToSpics.Mode = 0 Then  '--->>> V1.3.7 追加
            If chkGuide.Checked Then
                SetINIValue("SYSTEM", "INIT_GUIDE", "1", "")
                glbAppOpt.valGUID_VIEW = 1
            End If
        End If

        Call Alter_Table()      'データベース内容の更新

        Call ChkUseSpics()

        Call getControlOption()

        glbEquipLen = CShort(NULLToZERO(getOptionValue("OPTION_DATA5")))  '艦装品コード長
        ' A missing or zero OPTION_DATA5 falls back to a code length of 8.
        If glbEquipLen = 0 Then glbEquipLen = 8

        '--->>> V1.3.7 追加
        If glbPmsToSpics.Mode > 0 Then
            '<<<--- V1.3.7
            Call changePMSToSpicsDateFmt()
        End If

        '--->>> V1.0.9 変更
        If glbAppInfo.SYSMODE = 0 Then
            ' Mode 0 opens the DALTETEC main form and any other value the HQS one, matching the
            ' title set in Load.
            frmMain_DALTETEC.Show()
        Else
            frmMain_HQS.Show()
        End If
        '<<<--- V1.0.9

        '起動フォームを削除
        Dispose()

        ' The shared logger still works after Dispose because it does not belong to the form
        ' instance.
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

End Class
