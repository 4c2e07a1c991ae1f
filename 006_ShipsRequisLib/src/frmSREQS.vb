' Builds a read-only requisition workbook in the sprSREQS grid from a template file and the rows
' of the shared source sheet m_Book. The Load handler fills the header of each equipment sheet,
' repairs the column A formulas, and sorts every source row onto the sheet whose equipment code
' matches the row's first character. It depends on mdlCommon globals set beforehand: template
' path, header values, and the parallel arrays m_EquipC, m_SheetN and m_SitemC of m_Ecnt entries.
' Remarks come from the source sheet or, per row, from ORDER_History through getOrderComment.
Imports System.IO

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Excel

Public Class frmSREQS
  Private Shared ReadOnly log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

  ''' <summary>
  ''' Connection string used only by getOrderComment, which opens and closes its own connection on
  ''' each call.
  ''' </summary>
  Private m_strCONN As String
  Private m_CompanyID As Int32
  Private m_ShipID As Int32
  ''' <summary>
  ''' When 0, getOrderComment selects departments other than 'E'; any other value selects department
  ''' 'E' only.
  ''' </summary>
  Private m_Dept As Int16

  Public Property p_strCONN() As String
    Get
      Return m_strCONN
    End Get
    Set(ByVal value As String)
      m_strCONN = value
    End Set
  End Property
  Public Property p_CompanyID() As Int32
    Get
      Return m_CompanyID
    End Get
    Set(ByVal value As Int32)
      m_CompanyID = value
    End Set
  End Property
  Public Property p_ShipID() As Int32
    Get
      Return m_ShipID
    End Get
    Set(ByVal value As Int32)
      m_ShipID = value
    End Set
  End Property
  Public Property p_Dept() As Short
    Get
      Return m_Dept
    End Get
    Set(ByVal value As Short)
      m_Dept = value
    End Set
  End Property

  Private Sub frmShipsRequisSheet_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        gclsMessageBox = New ButtonTextCustomizableMessageBox
    gclsMessageBox.ButtonText.Yes = "Yes"
    gclsMessageBox.ButtonText.No = "No"
    gclsMessageBox.ButtonText.Cancel = "Cancel"
    gclsMessageBox.ButtonText.Ignore = "Ignore"
    gclsMessageBox.ButtonText.Retry = "Retry"
    gclsMessageBox.ButtonText.Abort = "Abort"

    With Me.sprSREQS
      .SuspendLayout()

      Dim n As Int16

      ' Resets each equipment's item counter, an offset from row 11, so every sheet fills from its
      ' first item row.
      For n = 0 To m_Ecnt - 1
        m_SitemC(n) = 0
      Next

      ' Loads the template workbook from m_TmpLFname into sprSREQS, replacing its sheets.
      Dim ifs As New FileStream(m_TmpLFname, FileMode.Open, FileAccess.Read)
      If Not .OpenExcel(ifs, ExcelOpenFlags.NoFlagsSet) Then
        ifs.Close()
        ifs.Dispose()
        Me.Close()
        End If
        ifs.Close()
        ifs.Dispose()

        Dim HfltSheet As SheetView
        HfltSheet = m_Book.Sheets(0)

        Dim b_sheet As SheetView = Nothing

      Dim strFormula As String

      For ic As Integer = 0 To m_Ecnt - 1
            b_sheet = .Sheets(m_SheetN(ic))
            b_sheet.Protect = False
            ' 111 rows gives indexes 0 to 110, the range the formula loop below walks.
            b_sheet.RowCount = 111
            For ir As Integer = 11 To 110
                strFormula = b_sheet.GetFormula(ir, 0)
                ' Broken references in column A of rows 11 to 110 are rewritten to a range from
                ' A10 down to the row itself, e.g. row 15 gets A10:A15.
                strFormula = Replace(strFormula, "#REF!", "A10:A" & ir)
                Try
                    Call b_sheet.SetFormula(ir, 0, strFormula)
                Catch ex As Exception
                    log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                    log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                    System.Console.WriteLine("SetFormula() - " & ex.ToString)
                    ' A rejected formula ends repair of that sheet's remaining rows; the next
                    ' sheet still gets repaired.
                    Exit For
                End Try
            Next
          Next

          For ic As Int16 = 0 To m_Ecnt - 1
            b_sheet = .Sheets(m_SheetN(ic))
          ' Header cells are written identically on every equipment sheet.
          b_sheet.SetValue(3, 1, m_Ship)
          If IsDate(m_MadeOn) = True Then
            b_sheet.SetValue(2, 8, m_MadeOn.ToString("yyyy/MM/dd"))
          End If
          b_sheet.SetValue(3, 8, m_ReqsN)
          b_sheet.SetValue(4, 8, m_CAPName)
          b_sheet.SetValue(5, 8, m_CEName)
          b_sheet.SetValue(6, 8, m_LOGINName)

        Next

        Dim strEquip As String = ""
        Dim strCODE As String

        Dim i As Int32
        Dim j As Int16

        For i = 0 To HfltSheet.RowCount - 1
          ' The first character of column B picks the equipment; Exit For below means only the
          ' first matching code in m_EquipC gets the row, and unmatched rows are dropped.
          strCODE = HfltSheet.GetValue(i, xclm.B).ToString().Substring(0, 1)
          For j = 0 To m_Ecnt - 1
            If strCODE = m_EquipC(j) Then
              b_sheet = .Sheets(m_SheetN(j))
              ' The description is column D followed by columns Z, S and R in parentheses,
              ' slash-separated; DBNull values become empty parts.
              strEquip = HfltSheet.GetValue(i, xclm.D) & "(" & DECODE_Str(HfltSheet.GetValue(i, xclm.Z)) & "/" _
                & DECODE_Str(HfltSheet.GetValue(i, xclm.S)) & "/" _
                & DECODE_Str(HfltSheet.GetValue(i, xclm.R)) & ")"

              ' Items past the template's item area get new rows typed like its first item row.
              If m_SitemC(j) + 11 >= b_sheet.RowCount Then
                ' For example, at counter 100 the target is row 111, so RowCount grows from 111 to
                ' 113 and the new row copies the cell types of row 11.
                b_sheet.RowCount = m_SitemC(j) + 13
                b_sheet.Cells(m_SitemC(j) + 11, 1).CellType = b_sheet.Cells(11, 1).CellType
                b_sheet.Cells(m_SitemC(j) + 11, 3).CellType = b_sheet.Cells(11, 3).CellType
              End If
              ' The cast assumes the template's item cells are text cells; the length limit lets
              ' long descriptions fit.
              CType(b_sheet.Cells(m_SitemC(j) + 11, 1).CellType, TextCellType).MaxLength = 1024
              b_sheet.SetValue(m_SitemC(j) + 11, 1, strEquip)

              strEquip = DECODE_Str(HfltSheet.GetValue(i, xclm.E))
              b_sheet.SetValue(m_SitemC(j) + 11, 2, strEquip)

              strEquip = DECODE_Str(HfltSheet.GetValue(i, xclm.H)) & "/" & DECODE_Str(HfltSheet.GetValue(i, xclm.I))
              CType(b_sheet.Cells(m_SitemC(j) + 11, 3).CellType, TextCellType).MaxLength = 512
              b_sheet.SetValue(m_SitemC(j) + 11, 3, strEquip)

              b_sheet.SetValue(m_SitemC(j) + 11, 4, HfltSheet.GetValue(i, xclm.M))
              b_sheet.SetValue(m_SitemC(j) + 11, 5, HfltSheet.GetValue(i, xclm.P))

              b_sheet.SetValue(m_SitemC(j) + 11, 6, HfltSheet.GetValue(i, xclm.J))

              Dim strCOMMENT As String
              ' With the default field name the remark is column S; any other name queries that
              ' column from the database using column W as the history ID.
              If m_REMARKSFLD = "Remarks" Then
                strCOMMENT = HfltSheet.GetValue(i, xclm.S)
                Else
                strCOMMENT = getOrderComment(HfltSheet.GetValue(i, xclm.W))
                End If


              ' Remarks are cut to m_REMARKSLEN characters, 128 by default.
              If Len(strCOMMENT) > m_REMARKSLEN Then
                strCOMMENT = strCOMMENT.Substring(0, m_REMARKSLEN)
                End If

              b_sheet.SetValue(m_SitemC(j) + 11, 8, strCOMMENT)

              ' Row height is refit after all text is written so wrapped text shows.
              b_sheet.Rows(m_SitemC(j) + 11).Height = b_sheet.GetPreferredRowHeight(m_SitemC(j) + 11)
              ' Each item takes two rows (11, 13, 15 …); the template's rows hold 50 items before row 110.
              m_SitemC(j) += 2
              Exit For
            End If
          Next
        Next
        .ResumeLayout(True)

        ' Recalculation runs after all items are placed so column A formulas see the final rows;
        ' the sheet is then protected again.
        For j = 0 To m_Ecnt - 1
          b_sheet = .Sheets(m_SheetN(j))
          b_sheet.RecalculateAll()
          b_sheet.Protect = True
        Next

      End With
    log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
  End Sub

  Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
    Me.Close()
  End Sub

  Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
    ' Prints only the active sheet, with dialog and preview, at 80% zoom fitted to one page wide.
    Dim pi As PrintInfo = Me.sprSREQS.ActiveSheet.PrintInfo
    pi.ShowPrintDialog = True
    pi.Preview = True
    pi.UseMax = True
    pi.ZoomFactor = 0.8!
    pi.SmartPrintPagesWide = 1
    Me.sprSREQS.PrintSheet(Me.sprSREQS.ActiveSheet)
  End Sub

  Private Sub sprSREQS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles sprSREQS.KeyPress
    ' Swallowing keys and cancelling edit mode below together keep the grid read-only.
    e.KeyChar = ControlChars.NullChar
  End Sub

  Private Sub sprSREQS_EditModeStarting(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditModeStartingEventArgs) Handles sprSREQS.EditModeStarting
    e.Cancel = True
  End Sub

  ''' <summary>
  ''' Returns the m_REMARKSFLD column of one ORDER_History row for this company and ship, or an
  ''' empty string when the value is DBNull.
  ''' </summary>
  Private Function getOrderComment(ByVal p_HID As Integer) As String
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim CNN As Object = Nothing
    Dim CMD As Object = Nothing
    Dim COMM As String

    COMM = "SELECT " & m_REMARKSFLD & " FROM ORDER_History "
    COMM = COMM & "WHERE COMPANY_ID=" & m_CompanyID & " AND SHIP_ID=" & m_ShipID & " AND DEPT_CODE='E' "
    COMM = COMM & "AND ORDER_History_ID=" & p_HID & ";"

    If m_Dept = 0 Then
            ' Turns the department filter into "not 'E'" for department 0.
            COMM = Replace(COMM, "='E'", "<>'E'")
        End If

    ' A connection is opened and closed for each call, so one query runs per source row.
    CNN = openDatabase(m_strCONN)

    setCommandObj(CMD, CNN, COMM)

    getOrderComment = DECODE_Str(CMD.ExecuteScalar)

    Call closeDatabase(CNN)
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Function
End Class
