' Lets the user pick one supplier of the current company from a list and returns the choice
' through the shared glbselId. Load places the dialog at glbPoint and calls SetlistView, which
' fills lstSup from SUPPLIER_Master and preselects the entry matching the incoming glbselId. Shown
' then closes the dialog with Cancel if nothing was loaded. OK writes the selected key to glbselId
' and returns OK, and Cancel returns Cancel, so callers should read glbselId only after an OK
' result.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports SPICS.Dao
Imports log4net
Public Class dlgSupplier
    Inherits System.Windows.Forms.Form

    Private Shared ReadOnly log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    Public Sub New()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' SPICS　デザイナーで必要です。
        InitializeComponent()

        ' 言語対応
        If glbAppInfo.LANG = 1 Then
            ' The Japanese captions replace the designer text only when LANG is 1.
            setJText(Me, "仕入先業者", True, 0.0F)
            setJText(btnCancel, "キャンセル", True, 0.0F)
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    Private Sub dlgSupplier_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Shown fires after Load, so the list is already filled here. An empty list hides the
        ' dialog before the message box appears, so only the message is seen.
        if lstSup.Items.Count <= 0 then
            Me.Visible = false

            ' 仕入先業者が登録されていません。/ Supplier is not registered.
            '仕入先業者をマスター画面にて登録してください。
            ' Please register supplier by a master tab.
            glbMSG = setIfLangText("Supplier is not registered. " & vbCrlf & _
                                    "Please register supplier by a master tab." _
                                    , "仕入先業者が登録されていません。 " & vbCrlf & _
                                    "仕入先業者をマスター画面にて登録してください。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information, -1)

            ' Cancel tells the caller no supplier was chosen, and glbselId keeps whatever value it
            ' had.
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Me.Close()
        end if

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    Private Sub dlgSupplier_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Me.Top = glbPoint.Y
        ' Keeps the right edge on the primary screen. For example, with a width of 400, glbPoint.X
        ' of 1700 and a working width of 1920, 2100 exceeds 1920, so Left becomes 1520.
        If glbPoint.X + Me.Width > System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width Then
            Me.Left = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - Me.Width
        Else
            Me.Left = glbPoint.X
        End If

        Me.Cursor = Cursors.WaitCursor

        Call SetlistView()
        Me.Cursor = Cursors.Default

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    Private Sub dlgSupplier_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MyBase.Dispose()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        With CType(lstSup.SelectedItem, DictionaryEntry)
            ' The key is the SUPPLIER_ID text built in SetlistView, so glbselId receives that ID
            ' as a string.
            glbselId = .Key
        End With
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' リストビュー設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetlistView()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim vCNNDB As Object
        Dim vCmdDB As Object = Nothing
        Dim vDTRDB As Object = Nothing
        Dim vSQL As String = ""
        Dim i As Integer
        Dim wSelectIndex As Integer = 0
        Dim Id As String
        Dim Value As String

        Dim varList As New ArrayList
        vCNNDB = openDatabase(glbCNN_CMNDB)

        ' データリーダーの取得
        vSQL = "SELECT SUPPLIER_ID, SUPPLIER_Code, SUPPLIER_NAME FROM SUPPLIER_Master "
        ' Only suppliers of glbCompanyID are read, in SUPPLIER_ID order, which fixes both the list
        ' order and the index i counted below.
        vSQL &= "WHERE COMPANY_ID=" & glbCompanyID & " ORDER BY SUPPLIER_ID"
        setCommandObj(vCmdDB, vCNNDB, vSQL)
        vDTRDB = setDataReader(vCmdDB)

        lstSup.Items.Clear()
        i = 0
        While vDTRDB.Read()
            Id = vDTRDB("SUPPLIER_ID").ToString
            ' The code is padded with 15 spaces and then cut to 15 characters, so the names line
            ' up. For example, "AB12" becomes "AB12" plus 11 spaces, then " | " and the name; a
            ' code longer than 15 characters loses its tail.
            Value = Strings.Left(vDTRDB("SUPPLIER_Code") & StrDup(15, " "), 15) & " | " & DECODE_Str(vDTRDB("SUPPLIER_NAME"))
            varList.Add(New DictionaryEntry(Id, Value))

            ' The row whose ID equals the incoming glbselId becomes the preselected row. If no row
            ' matches, index 0 stays selected.
            If glbselId = vDTRDB("SUPPLIER_ID") Then wSelectIndex = i

            'データインクリメント
            i = i + 1
        End While

        'データリーダーのクローズ
        closeDataReader(vDTRDB)
        'データベースのクローズ
        closeDatabase(vCNNDB)
        ' 2023/06/06 Dispose漏れ修正
        subDispose(vDTRDB)
        ' The reader and connection are closed before the reader and command are disposed.
        subDispose(vCmdDB)

        ' Each DictionaryEntry shows its Value text and yields its Key, the supplier ID.
        lstSup.DisplayMember = "Value"
        lstSup.ValueMember = "Key"
        ' A new ArrayList has capacity 0 until its first Add, so this binds and selects only when
        ' at least one row was read.
        If varList.Capacity > 0 Then
            lstSup.DataSource = varList
            lstSup.SelectedIndex = wSelectIndex
        End If

        lstSup.Focus()

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub
End Class
