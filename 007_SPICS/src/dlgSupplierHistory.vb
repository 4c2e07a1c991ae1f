' Shows the suppliers that most recently took orders for one equipment and part, so the user can
' see who was used before. The caller sets EquipCode and PartsCode before showing the dialog. Load
' positions it at glbPoint and calls SetlistView, which reads up to ten of the latest
' ORDER_History rows from the ship database and lists each supplier code with its name. OK and
' Cancel only set the dialog result; no selection is passed back.
Imports System.Windows.Forms
Imports SPICS.ZipUtils.ExportFileZipUtil
Imports System.Reflection
Imports SPICS.Utility
Imports SPICS.Dao
Imports log4net

Public Class dlgSupplierHistory
    Inherits System.Windows.Forms.Form

    Private Shared ReadOnly log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' Both codes start empty. PartsCode must hold a number by the time Load runs, because
    ''' SetlistView parses it.
    ''' </summary>
    Private _EquipCode As String = ""
    Private _PartsCode As String = ""

    Property EquipCode() As String
        Get
            Return _EquipCode
        End Get
        Set(ByVal Value As String)
            _EquipCode = Value
        End Set
    End Property

    Property PartsCode() As String
        Get
            Return _PartsCode
        End Get
        Set(ByVal Value As String)
            _PartsCode = Value
        End Set
    End Property

    Public Sub New()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' SPICS　デザイナーで必要です。
        InitializeComponent()

        ' 言語対応
        If glbAppInfo.LANG = 1 Then
            ' The Japanese captions apply only when LANG is 1.
            setJText(Me, "仕入先業者履歴", True, 0.0F)
            setJText(btnCancel, "キャンセル", True, 0.0F)
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Does nothing but trace; unlike the supplier dialog, an empty list does not close this one.
    ''' </summary>
    Private Sub dlgSupplierHistory_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    Private Sub dlgSupplierHistory_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Me.Top = glbPoint.Y

        ' Same rule as the supplier dialog: if the right edge would pass the primary screen's
        ' working width, the dialog is shifted left to fit.
        If glbPoint.X + Me.Width > System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width Then
            Me.Left = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - Me.Width
        Else
            Me.Left = glbPoint.X
        End If

        Me.Cursor = Cursors.WaitCursor

        ' If SetlistView throws, for example on a non-numeric PartsCode, the cursor is still
        ' restored before the exception leaves Load.
        Try
            Call SetlistView()
        Finally
            Me.Cursor = Cursors.Default
        End Try

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    Private Sub dlgSupplierHistory_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MyBase.Dispose()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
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

        Dim vCmdDB As Object = Nothing
        Dim vSQL As String = ""
        Dim varList As New ArrayList
        'オープンデータベース
        Dim vCNNDB As Object = openDatabase(glbCNN_SHPDB)
        ' Stays Nothing until ExecuteReader returns, so the Finally block can tell whether there
        ' is a reader to close.
        Dim vDTRDB As Object = Nothing
        Try
            ' Normalizes the part code to an invariant number, so " 0012.50 " becomes "12.50" in
            ' the SQL. Empty or non-numeric text throws a FormatException here, and the connection
            ' is still closed by Finally.
            Dim vPartsCode As String = Decimal.Parse(PartsCode.Trim(), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)

            ' SQL文の設定
            If glbAppInfo.DB_TYPE = 0 Then      'SQLServer
                ' 2018/11/27 Top10から直近10件までとする
                vSQL &= "SELECT DISTINCT TOP 10 Order_Supplier_Code, Order_Date, ORDER_H_ID FROM ORDER_History "
                ' The literal DEPT_CODE='E' is the text that the INIT_DEPT check below rewrites.
                vSQL &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                ' Single quotes in EquipCode are doubled so the value stays inside its string
                ' literal.
                vSQL &= "AND Equip_Code='" & Replace(EquipCode, "'", "''") & "' AND Parts_Code=" & vPartsCode & " ORDER BY Order_Date DESC, ORDER_H_ID DESC;"
            Else                                'MySQL
                ' 2018/11/27 Top10から直近10件までとする
                vSQL &= "SELECT DISTINCT Order_Supplier_Code, Order_Date, ORDER_H_ID FROM ORDER_History "
                vSQL &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                ' MySQL also treats a backslash as an escape in string literals, so backslashes
                ' are doubled as well as quotes.
                vSQL &= "AND Equip_Code='" & Replace(Replace(EquipCode, "\", "\\"), "'", "''") & "' AND Parts_Code=" & vPartsCode & " ORDER BY Order_Date DESC, ORDER_H_ID DESC Limit 10;"
            End If

            ' With INIT_DEPT 0, the filter becomes DEPT_CODE<>'E', so history outside department E
            ' is listed instead.
            If glbAppInfo.INIT_DEPT = 0 Then
                '部署で「0:部門の方が機器より優先する」の場合
                vSQL = Replace(vSQL, "='E'", "<>'E'")
            End If
            log.DebugFormat("[SQL] SQL:{0}", vSQL)

            setCommandObj(vCmdDB, vCNNDB, vSQL)
            'データリーダーオブジェクトをセット
            vDTRDB = vCmdDB.ExecuteReader()

            ' 取得データをリストボックスにセット
            lstSup.Items.Clear()

            ' DISTINCT covers the supplier code, date and order ID together, so one supplier can
            ' appear once per distinct order. Rows with an empty code are skipped, and each name
            ' is looked up separately through getSupplierName.
            While vDTRDB.Read()
                Dim Id As String = DECODE_Str(vDTRDB("Order_Supplier_Code"))
                If Not String.IsNullOrEmpty(Id) Then
                    Dim cName As String = getSupplierName(Id)
                    ' Pads and cuts the code to 15 characters, the same layout as the supplier
                    ' dialog, so codes and names line up.
                    Dim Value As String = Strings.Left(Id & StrDup(15, " "), 15) & " | " & cName
                    varList.Add(New DictionaryEntry(Id, Value))
                End If
            End While
        Finally
            'データリーダーのクローズ
            If vDTRDB IsNot Nothing Then closeDataReader(vDTRDB)
            'データベースのクローズ
            closeDatabase(vCNNDB)
            ' 2023/06/06 Dispose漏れ修正
            If vDTRDB IsNot Nothing Then subDispose(vDTRDB)
            If vCmdDB IsNot Nothing Then subDispose(vCmdDB)
        End Try

        lstSup.DisplayMember = "Value"
        lstSup.ValueMember = "Key"
        ' Capacity stays 0 until the first Add, so the list is bound only when at least one
        ' supplier was found. No row is preselected here.
        If varList.Capacity > 0 Then lstSup.DataSource = varList

        lstSup.Focus()

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

End Class
