' A dialog that asks for a date range over the consumed-parts records and hands the chosen range
' back through the shared g_csmdDT array. On load it limits both pickers with GetMinDate, then
' presets them to the earliest and latest Consumed_Date stored for the current company and ship.
' The department filter depends on glbAppInfo.INIT_DEPT. OK stores the range and returns
' DialogResult.OK, while the close button returns Cancel.
Imports log4net

Public Class dlgCSMDPeriod
    Private Shared ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        InitializeComponent()

        ' When LANG is 1 the captions are swapped for Japanese text; otherwise the designer
        ' captions stay.
        If (glbAppInfo.LANG = 1) Then
            Call setJText(Me, "期間", True, 0.0F)
            Call setJText(lblGuide, "期間を指定してください。", True, 0.0F)
            Call setJText(btnClose, "キャンセル", True, 0.0F)
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub


    ''' <summary>
    ''' フォームロード処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dlgCSMDPeriod_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' MinDate is set before any Value is assigned, and a DateTimePicker throws if Value falls
        ' below MinDate, so the database dates loaded below must not be earlier than GetMinDate.
        dtpPeriodFrom.MinDate = GetMinDate()
        dtpPeriodFrom.CustomFormat = glbAppOpt.strDATE_FMT
        dtpPeriodTo.MinDate = GetMinDate()
        dtpPeriodTo.CustomFormat = glbAppOpt.strDATE_FMT

        '消費部品記録表に存在する日付にする
        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim sql As String

        cnn = openDatabase(glbCNN_SHPDB)

        sql = "SELECT TOP 1 Consumed_Date FROM CSMD_List "
        sql += "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        ' Ascending order with TOP 1 yields the earliest consumption date; the next query sorts
        ' descending for the latest.
        sql += "ORDER BY Consumed_Date;"
        ' With INIT_DEPT 0, Replace turns DEPT_CODE='E' into <>'E', so the range covers every
        ' department except E; otherwise it covers E only.
        If (glbAppInfo.INIT_DEPT = 0) Then
            sql = Replace(sql, "='E'", "<>'E'")
        End If

        '開始日付を取得（CSMD_List.Consumed_Dateの最小値)
        setCommandObj(cmd, cnn, sql)
        ' The start picker takes the earliest matching date.
        dtpPeriodFrom.Value = DECODE_Date(cmd.ExecuteScalar, 4) 'DateTime Format

        sql = "SELECT TOP 1 Consumed_Date FROM CSMD_List "
        sql += "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        sql += "ORDER BY Consumed_Date DESC;"
        If (glbAppInfo.INIT_DEPT = 0) Then
            sql = Replace(sql, "='E'", "<>'E'")
        End If

        '終了日付を取得（CSMD_List.Consumed_Dateの最大値)
        setCommandObj(cmd, Nothing, sql)
        ' The end picker takes the latest matching date, so by default the range spans all
        ' matching records.
        dtpPeriodTo.Value = DECODE_Date(cmd.ExecuteScalar, 4) 'DateTime Format

        closeDatabase(cnn)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' フォームクロース
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dlgPeriod_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' The form disposes itself on close, so each showing needs a new instance.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' 開始日付が終了日付より後の場合は終了日付に合わせる
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' A start later than the end is moved to the end, so the range shrinks to a single day
        ' instead of being inverted.
        If (dtpPeriodFrom.Value > dtpPeriodTo.Value) Then
            dtpPeriodFrom.Value = dtpPeriodTo.Value
        End If

        ' Index 0 holds the start and index 1 the end, for the caller to read after
        ' DialogResult.OK.
        g_csmdDT(0) = DECODE_Date(dtpPeriodFrom.Value, 1)
        g_csmdDT(1) = DECODE_Date(dtpPeriodTo.Value, 1)

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The key test here reselects the same picker rather than moving focus onward.
    ''' </summary>
    Private Sub dtpPeriodFrom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpPeriodFrom.KeyDown
        If Asc(e.KeyCode) = 13 Then
            dtpPeriodFrom.Select()
        End If
    End Sub

    Private Sub dtpPeriodTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpPeriodTo.KeyDown
        If Asc(e.KeyCode) = 13 Then
            dtpPeriodTo.Select()
        End If
    End Sub
End Class
