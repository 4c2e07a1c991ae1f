Option Strict Off
Option Explicit On

Imports log4net
Imports System.Data.OleDb
''' <summary>
''' Dialog that lists one Tradenet record per ship in a grid and lets users with AUTHOR 2 switch
''' between a read-only view mode and an edit mode. Modify enters edit mode, while Save and Cancel
''' return to view mode.
''' </summary>
Public Class dlgTNInfo

    Private Shared ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' Set to True by any user cell edit and reset to False on load, modify, save and cancel.
    ''' </summary>
    Dim prv_change As Boolean = False   ' [TN情報]変更フラグ
    ''' <summary>
    ''' Starts as True so that CellValueChanged events raised while the grid is first filled are
    ''' ignored. Load clears it once the initial fill is done.
    ''' </summary>
    Dim prv_SkipEvent As Boolean = True

    Public Sub New()

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        InitializeComponent()

        ' 表題等の設定
        If glbAppInfo.LANG = 1 Then
            ' When LANG is 1, the form caption, button captions and every grid column header are
            ' replaced with the Japanese texts below. Otherwise the designer texts stay.
            setJText(Me, "トレードネット情報", True, 0)
            setJText(btnModify, "修正", True, 0)
            setJText(btnSave, "保存", True, 0)
            setJText(btnCancel, "キャンセル", True, 0)
            setJText(btnEnd, "閉じる", True, 0)
            Me.clmSHIP_CODE.HeaderText = "船舶コード"
            Me.clmTNID.HeaderText = "トレードネットID"
            Me.clmLoginName.HeaderText = "ログイン名"
            Me.clmPASSWD.HeaderText = "パスワード"
            Me.clmUSER.HeaderText = "利用者名"
            Me.clmCompany.HeaderText = "会社名"
            Me.clmRepresentative.HeaderText = "代表者名"
            Me.clmTEL.HeaderText = "電話番号"
            Me.clmFAX.HeaderText = "ファックス"
            Me.clmEMAIL.HeaderText = "メール"
            Me.clmAccount_Reference.HeaderText = "アカウント参照"
            Me.clmStreet1.HeaderText = "住所1"
            Me.clmStreet2.HeaderText = "住所2"
            Me.clmCity.HeaderText = "市"
            Me.clmProvince.HeaderText = "県"
            Me.clmZIP.HeaderText = "郵便番号"
            Me.clmCountry.HeaderText = "国"
            Me.clmID.HeaderText = "ID"
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

    Private Sub dlgTNIDInfo_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' The grid is filled before the flags are reset, so any change events from the fill are
        ' wiped by the next line.
        Call dispTNInfo()

        Me.prv_change = False
        Me.dgvTNInfo.ReadOnly = True
        ' Only AUTHOR 2 gets an enabled Modify button. For everyone else it is hidden, so the
        ' dialog stays read-only.
        If glbAppInfo.AUTHOR = 2 Then
            Me.btnModify.Enabled = True
        Else
            Me.btnModify.Visible = False
        End If
        ' Save and Cancel exist only in edit mode. Hiding them here puts the form in view mode.
        Me.btnSave.Visible = False
        Me.btnCancel.Visible = False
        Me.btnEnd.Enabled = True
        Me.TopMost = True

        ' Cleared only after the first fill, so later cell edits (and refills from Cancel) mark
        ' the data as changed.
        Me.prv_SkipEvent = False

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

    Private Sub dlgTNInfo_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' The form is disposed as soon as it closes, so each showing needs a new instance.
        Me.Dispose()

    End Sub

    Private Sub btnEnd_Click(sender As System.Object, e As System.EventArgs) Handles btnEnd.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Enters edit mode. The grid becomes editable, and End is disabled so the dialog cannot be
    ''' closed until Save or Cancel is pressed.
    ''' </summary>
    Private Sub btnModify_Click(sender As System.Object, e As System.EventArgs) Handles btnModify.Click

        Me.prv_change = False
        Me.dgvTNInfo.ReadOnly = False
        Me.btnModify.Enabled = False
        Me.btnSave.Visible = True
        Me.btnCancel.Visible = True
        Me.btnEnd.Enabled = False

    End Sub

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click

        ' Writes every grid row back, not only edited ones. The grid is not reloaded afterwards,
        ' so it keeps showing what was saved.
        Call saveTNInfo()

        Me.prv_change = False
        Me.dgvTNInfo.ReadOnly = True
        Me.btnModify.Enabled = True
        Me.btnSave.Visible = False
        Me.btnCancel.Visible = False
        Me.btnEnd.Enabled = True

    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click

        ' Reloads all rows from the database, which discards any unsaved grid edits before
        ' returning to view mode.
        Call dispTNInfo()

        Me.prv_change = False
        Me.dgvTNInfo.ReadOnly = True
        Me.btnModify.Enabled = True
        Me.btnSave.Visible = False
        Me.btnCancel.Visible = False
        Me.btnEnd.Enabled = True

    End Sub

    Private Sub dgvTNInfo_CellValueChanged(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvTNInfo.CellValueChanged

        If Me.prv_SkipEvent = True Then Exit Sub

        Me.prv_change = True

    End Sub

    ''' <summary>
    ''' Makes sure each ship in the main ship sheet has a SS_TRADENET_INFO row, then rebuilds the
    ''' grid from that table joined to M_SHIP. The connection is opened and closed within this call.
    ''' </summary>
    Private Sub dispTNInfo()

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnn As Object
        Dim cmd As Object = Nothing
        Dim rdr As Object = Nothing
        Dim sql As String = ""
        Dim ii As Integer

        cnn = openDatabase(glbCNN_CMNDB)
        Call setCommandObj(cmd, cnn, "")

        ' 編集の都合上、DBの行数=行数とする
        For ii = 0 To frmMain_HQS.sprSHIP_Sheet1.RowCount - 1
            ' Column 8 of the ship sheet is used as SHIP_ID. For example, with three ships in the
            ' sheet and one lacking a row, only that one gets an INSERT of just Company_ID and
            ' SHIP_ID, and the remaining fields start empty.
            sql = "SELECT Count(*) FROM SS_TRADENET_INFO "
            sql &= "WHERE Company_ID=" & glbCompanyID & " AND SHIP_ID=" & frmMain_HQS.sprSHIP_Sheet1.Cells(ii, 8).Value & ";"
            Call setCommandObj(cmd, Nothing, sql)
            ' A null or zero count means no row exists yet, so one is inserted.
            If NULLToZERO(cmd.ExecuteScalar) <= 0 Then
                sql = "INSERT INTO SS_TRADENET_INFO (Company_ID, SHIP_ID) VALUES (" & glbCompanyID & "," & frmMain_HQS.sprSHIP_Sheet1.Cells(ii, 8).Value & ");"
                Call setCommandObj(cmd, Nothing, sql)
                log.InfoFormat("[DB] SQL Write Command : {0}", sql)
                cmd.ExecuteNonQuery()
            End If
        Next

        ' The inner join shows only records whose company and ship match an M_SHIP entry. Rows are
        ' sorted by SHIP_CODE rather than by sheet order.
        sql = "SELECT SS_TRADENET_INFO.*, M_SHIP.SHIP_CODE, M_SHIP.SHIP_NAME FROM SS_TRADENET_INFO "
        sql &= "INNER JOIN M_SHIP ON (SS_TRADENET_INFO.COMPANY_ID = M_SHIP.COMPANY_ID) AND (SS_TRADENET_INFO.Ship_ID = M_SHIP.SHIP_ID) "
        sql &= "WHERE SS_TRADENET_INFO.COMPANY_ID=" & glbCompanyID & " ORDER BY M_SHIP.SHIP_CODE;"
        Call setCommandObj(cmd, Nothing, sql)
        rdr = setDataReader(cmd)

        With dgvTNInfo
            ' Clears existing rows so Cancel can reuse this method without duplicating rows.
            .RowCount = 0

            Do While rdr.Read
                .RowCount += 1
                ' A null SS_Use is shown as an unchecked box.
                .Item("clmUSE", .RowCount - 1).Value = IIf(IsDBNull(rdr.Item("SS_Use")) = True, False, rdr.Item("SS_Use"))
                .Item("clmSHIP_CODE", .RowCount - 1).Value = rdr.Item("SHIP_CODE")
                .Item("clmTNID", .RowCount - 1).Value = DECODE_Str(rdr.Item("Tradenet_ID"))
                .Item("clmLoginName", .RowCount - 1).Value = DECODE_Str(rdr.Item("Tradenet_Login"))
                .Item("clmPASSWD", .RowCount - 1).Value = DECODE_Str(rdr.Item("Tradenet_Password"))
                .Item("clmUSER", .RowCount - 1).Value = DECODE_Str(rdr.Item("Tradenet_User_Name"))
                .Item("clmCompany", .RowCount - 1).Value = DECODE_Str(rdr.Item("Tradenet_Company"))
                .Item("clmRepresentative", .RowCount - 1).Value = DECODE_Str(rdr.Item("Tradenet_Company_Rep"))
                .Item("clmTEL", .RowCount - 1).Value = DECODE_Str(rdr.Item("Tradenet_Tel"))
                .Item("clmFAX", .RowCount - 1).Value = DECODE_Str(rdr.Item("Tradenet_Fax"))
                .Item("clmEMAIL", .RowCount - 1).Value = DECODE_Str(rdr.Item("Tradenet_Email"))
                .Item("clmAccount_Reference", .RowCount - 1).Value = DECODE_Str(rdr.Item("Account_Reference"))
                .Item("clmStreet1", .RowCount - 1).Value = DECODE_Str(rdr.Item("Street1"))
                .Item("clmStreet2", .RowCount - 1).Value = DECODE_Str(rdr.Item("Street2"))
                .Item("clmCity", .RowCount - 1).Value = DECODE_Str(rdr.Item("City"))
                .Item("clmProvince", .RowCount - 1).Value = DECODE_Str(rdr.Item("Province"))
                .Item("clmZIP", .RowCount - 1).Value = DECODE_Str(rdr.Item("ZIP"))
                .Item("clmCountry", .RowCount - 1).Value = DECODE_Str(rdr.Item("Country"))
                ' The record ID is kept in a grid column because saveTNInfo uses it as the UPDATE
                ' key.
                .Item("clmID", .RowCount - 1).Value = DECODE_Str(rdr.Item("ID"))
            Loop
        End With

        ' The reader is closed before the connection, then both objects are disposed.
        Call closeDataReader(rdr)
        Call closeDatabase(cnn)

        Call subDispose(rdr)
        Call subDispose(cmd)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

    ''' <summary>
    ''' Issues one UPDATE per grid row on a single connection, overwriting every text field and the
    ''' SS_Use flag.
    ''' </summary>
    Private Sub saveTNInfo()

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnn As Object
        Dim cmd As Object = Nothing
        Dim rdr As Object = Nothing
        Dim sql As String = ""
        Dim ii As Integer

        cnn = openDatabase(glbCNN_CMNDB)
        Call setCommandObj(cmd, cnn, "")

        With dgvTNInfo
            For ii = 0 To .RowCount - 1
                sql = "UPDATE SS_TRADENET_INFO SET "
                ' The check box value is converted with CBool and written as the literal True or
                ' False.
                sql &= "SS_Use=" & IIf(CBool(.Item("clmUSE", ii).Value), "True", "False") & ","
                ' Each text cell goes through DECODE_Str2 and is wrapped in single quotes,
                ' mirroring the DECODE_Str used when loading.
                sql &= "Tradenet_ID='" & DECODE_Str2(.Item("clmTNID", ii).Value) & "',"
                sql &= "Tradenet_Login='" & DECODE_Str2(.Item("clmLoginName", ii).Value) & "',"
                sql &= "Tradenet_Password='" & DECODE_Str2(.Item("clmPASSWD", ii).Value) & "',"
                sql &= "Tradenet_User_Name='" & DECODE_Str2(.Item("clmUSER", ii).Value) & "',"
                sql &= "Tradenet_Company='" & DECODE_Str2(.Item("clmCompany", ii).Value) & "',"
                sql &= "Tradenet_Company_Rep='" & DECODE_Str2(.Item("clmRepresentative", ii).Value) & "',"
                sql &= "Tradenet_Tel='" & DECODE_Str2(.Item("clmTEL", ii).Value) & "',"
                sql &= "Tradenet_Fax='" & DECODE_Str2(.Item("clmFAX", ii).Value) & "',"
                sql &= "Tradenet_Email='" & DECODE_Str2(.Item("clmEMAIL", ii).Value) & "',"
                sql &= "Account_Reference='" & DECODE_Str2(.Item("clmAccount_Reference", ii).Value) & "',"
                sql &= "Street1='" & DECODE_Str2(.Item("clmStreet1", ii).Value) & "',"
                sql &= "Street2='" & DECODE_Str2(.Item("clmStreet2", ii).Value) & "',"
                sql &= "City='" & DECODE_Str2(.Item("clmCity", ii).Value) & "',"
                sql &= "Province='" & DECODE_Str2(.Item("clmProvince", ii).Value) & "',"
                sql &= "ZIP='" & DECODE_Str2(.Item("clmZIP", ii).Value) & "',"
                sql &= "Country='" & DECODE_Str2(.Item("clmCountry", ii).Value) & "' "
                ' Rows are matched by company and the stored ID. For example, a row with ID 5
                ' updates only the record where ID=5 for the current glbCompanyID.
                sql &= "WHERE Company_ID=" & glbCompanyID & " AND ID=" & .Item("clmID", ii).Value & ";"

                Call setCommandObj(cmd, Nothing, sql)
                ' Each write command is logged in full before it runs.
                log.InfoFormat("[DB] SQL Write Command : {0}", sql)
                cmd.ExecuteNonQuery()
            Next
        End With

        ' No reader is opened here, so only the connection is closed before the objects are
        ' disposed.
        Call closeDatabase(cnn)

        Call subDispose(rdr)
        Call subDispose(cmd)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

End Class
