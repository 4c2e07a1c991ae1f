' Edits the history date range shown on the main screen. On load the two date pickers are filled
' from the history period labels of the main form that SYSMODE selects. The user adjusts the
' pickers directly or with the month buttons. OK writes them back to the same labels, calls
' setHistoryList and closes. Those labels are the only state shared with the main form, so they
' must hold text convStrDate can read before the dialog loads; Cancel closes without touching
' them.
Option Strict On
Option Explicit On

Imports log4net
Imports System.Reflection

''' <summary>
''' Lets the user pick a date range, writes it to the history period labels on the main screen and
''' refreshes the history list. SYSMODE 0 uses frmMain_DALTETEC; any other value uses frmMain_HQS.
''' </summary>
Public Class dlgPeriod

#Region "Constractor & Destractor"
    Private Shared ReadOnly log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' When LANG is 1, the caption, guide label and cancel button get Japanese text and the month
    ''' buttons get Japanese tooltips. Any other LANG keeps the designer text and sets English
    ''' tooltips. Each control goes through an Object variable for setJText and is cast back to its
    ''' own field.
    ''' </summary>
    Public Sub New()
        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod.Name)

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        '言語設定が日本語の場合、諸設定

        Dim wControls As Object

        If glbAppInfo.LANG = 1 Then

            'フォーム
            wControls = Me
            setJText(wControls, "期間", True, 0.0F)

            'ラベル
            wControls = lblGuide
            setJText(wControls, "期間を指定してください。", True, 0.0F)
            lblGuide = DirectCast(wControls, Label)


            'ボタン
            wControls = btnClose
            setJText(wControls, "キャンセル", True, 0.0F)
            btnClose = DirectCast(wControls, Button)

            ToolTip.SetToolTip(btnPrev, "前月へ")
            ToolTip.SetToolTip(btnNext, "次月へ")

        Else
            ToolTip.SetToolTip(btnPrev, "Previous Month")
            ToolTip.SetToolTip(btnNext, "Next Month")
        End If

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod.Name)
    End Sub
#End Region

#Region "Form Event"
    Private Sub dlgPeriod_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod.Name)

        ' The GetMinDate bound is set before Value is assigned below, so a label date earlier than
        ' it makes that assignment throw.
        dtpPeriodFrom.MinDate = GetMinDate()
        dtpPeriodFrom.MinDate = GetMinDate()
        dtpPeriodFrom.CustomFormat = glbAppOpt.strDATE_FMT

        dtpPeriodTo.MinDate = GetMinDate()
        dtpPeriodTo.CustomFormat = glbAppOpt.strDATE_FMT

        If glbAppInfo.SYSMODE = 0 Then
            dtpPeriodFrom.Value = convStrDate(frmMain_DALTETEC.lblHISTORYPeriodFrom.Text)
            dtpPeriodTo.Value = convStrDate(frmMain_DALTETEC.lblHISTORYPeriodTo.Text)
        Else
            dtpPeriodFrom.Value = convStrDate(frmMain_HQS.lblHISTORYPeriodFrom.Text)
            dtpPeriodTo.Value = convStrDate(frmMain_HQS.lblHISTORYPeriodTo.Text)
        End If

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod.Name)
    End Sub

    Private Sub dlgPeriod_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Disposing on close means one instance serves a single showing, so a new dlgPeriod is
        ' needed to open the dialog again.
        Me.Dispose()
    End Sub
#End Region

#Region "Control Event"
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' A reversed range is collapsed rather than rejected: if From is later than To, From takes
        ' To's value, so the range starts and ends at To.
        If dtpPeriodFrom.Value > dtpPeriodTo.Value Then
            dtpPeriodFrom.Value = dtpPeriodTo.Value
        End If

        If glbAppInfo.SYSMODE = 0 Then
            ' Dates are stored as text through DECODE_Date mode 6, and Load later parses that text
            ' with convStrDate.
            frmMain_DALTETEC.lblHISTORYPeriodFrom.Text = CStr(DECODE_Date(dtpPeriodFrom.Value, 6))
            frmMain_DALTETEC.lblHISTORYPeriodTo.Text = CStr(DECODE_Date(dtpPeriodTo.Value, 6))
        Else
            frmMain_HQS.lblHISTORYPeriodFrom.Text = CStr(DECODE_Date(dtpPeriodFrom.Value, 6))
            frmMain_HQS.lblHISTORYPeriodTo.Text = CStr(DECODE_Date(dtpPeriodTo.Value, 6))
        End If

        ' The labels are updated before setHistoryList is called, and the dialog closes only after
        ' the refresh returns.
        setHistoryList()
        Me.Close()

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub dtpPeriodFrom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpPeriodFrom.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter reselects the same picker, so focus stays on it.
            dtpPeriodFrom.Select()
        End If
    End Sub

    Private Sub dtpPeriodTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpPeriodTo.KeyDown
        If e.KeyCode = Keys.Enter Then
            dtpPeriodTo.Select()
        End If
    End Sub


    ''' <summary>
    ''' Both month buttons share this handler and are told apart by reference. Each starts from
    ''' convDate(From, 2): Previous steps back one day, and Next moves two months ahead and then
    ''' back one day. The result becomes To and convDate(result, 2) becomes From, so both ends move
    ''' together and the earlier To is discarded.
    ''' </summary>
    Private Sub btnPrevNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrev.Click, btnNext.Click
        Dim btn As Button = DirectCast(sender, Button)
        Dim paramDate As Date = Date.MinValue

        If btn.Equals(btnPrev) Then

            'Previous month
            paramDate = convDate(dtpPeriodFrom.Value, 2)
            paramDate = DateAdd(DateInterval.Day, -1, paramDate)

        Else
            'Next month
            paramDate = convDate(dtpPeriodFrom.Value, 2)
            paramDate = DateAdd(DateInterval.Month, 2, paramDate)
            paramDate = DateAdd(DateInterval.Day, -1, paramDate)

        End If

        dtpPeriodFrom.Value = convDate(paramDate, 2)
        dtpPeriodTo.Value = paramDate

    End Sub
#End Region
End Class
