Imports log4net
Imports System.Reflection

''' <summary>
''' 年次報告期間の修正（dlgAnnualPeriod の[修正]ボタン）
''' Edits the end (Period_Current) of the newest annual period, row 0 of the owner's
''' sprAnnualList. OK writes the new end into column 1 and sets the update flag (column 5) to 1;
''' dlgAnnualPeriod then saves it. The end may not be before the start nor after today.
''' </summary>
Public Class dlgAnnualEdit

    Private Shared ReadOnly log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' Sheet 0 of the owner's sprAnnualList, set in Load and read again by OK. Row 0 is the newest
    ''' period: column 0 holds its start, column 1 its end and column 5 its update flag.
    ''' </summary>
    Private m_List As FarPoint.Win.Spread.SheetView

    Public Sub New()
        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod.Name)

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        If glbAppInfo.LANG = 1 Then
            Call setJText(Me, "年次報告書", True, 0)
            Call setJText(lblGuide, "期間の終了日を修正してください。", True, 0)
            Call setJText(btnOK, "OK", True, 0)
            Call setJText(btnClose, "キャンセル", True, 0)
        End If

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod.Name)
    End Sub

    Private Sub dlgAnnualEdit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod.Name)

        ' The owner must be a dlgAnnualPeriod; if the dialog is shown with any other owner, or
        ' with none, this cast throws.
        m_List = CType(Me.Owner, dlgAnnualPeriod).sprAnnualList.Sheets(0)

        dtpPeriodTo.CustomFormat = glbAppOpt.strDATE_FMT
        ' 最新の期間（先頭行）の開始・終了
        lblPeriodFrom.Text = CStr(DECODE_Date(m_List.GetValue(0, 0), 6))
        ' The picker starts at the current end. The start appears only as label text because this
        ' dialog never changes it.
        dtpPeriodTo.Value = DECODE_Date(m_List.GetValue(0, 1), 2)

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod.Name)
    End Sub

    Private Sub dlgAnnualEdit_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' 閉じるたびに破棄する（次回は新しいインスタンス）
        Me.Dispose()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' .Date drops the time part that the picker carries, so both the check and the value
        ' written back are whole days.
        Dim dtEnd As Date = dtpPeriodTo.Value.Date

        ' The start from column 0 is passed untyped so that chkPeriodEnd can skip the lower bound
        ' when it is Nothing. Today is the upper bound.
        If Not chkPeriodEnd(DECODE_Date(m_List.GetValue(0, 0), 1), dtEnd, Today) Then
            glbMSG = setIfLangText("The end of the period must be between its start and today.", "期間の終了日は開始日から本日までの日付を入力してください。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
            Exit Sub
        End If

        ' 先頭行に書き戻し、更新区分を立てる（保存は dlgAnnualPeriod）
        m_List.SetValue(0, 1, dtEnd)
        ' Flag 1 marks row 0 for dlgAnnualPeriod to save. This dialog writes nothing to the
        ' database.
        m_List.SetValue(0, 5, 1)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' 期間の終了日のチェック：開始日（無ければ制限なし）から本日まで
    ''' </summary>
    Friend Shared Function chkPeriodEnd(ByVal pStart As Object, ByVal pEnd As Date, ByVal pToday As Date) As Boolean
        ' Only dates are compared. With start 1 April and today 10 May, both 1 April and 10 May
        ' pass, while 31 March and 11 May fail.
        If pEnd.Date > pToday.Date Then Return False
        ' AndAlso keeps CDate from running when there is no start, so a missing start leaves only
        ' the upper bound.
        If pStart IsNot Nothing AndAlso pEnd.Date < CDate(pStart).Date Then Return False
        Return True
    End Function

End Class
