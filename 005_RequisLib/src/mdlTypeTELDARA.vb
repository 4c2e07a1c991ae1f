' Moves requisition data from an Excel workbook into a FarPoint Spread book and back out to Excel.
' Import6 copies a source workbook's header fields into rows 1 and 4 of the book's first sheet. It
' then appends one item row per source item, from row 7 down, across every source sheet. Export6
' reads that same first sheet back, using row 4 as the header row and the item rows from row 7,
' and lays the items onto copies of the cover template held in the book's second sheet, starting a
' new output sheet when the model changes. The columns each method writes and reads line up, so
' Export6 expects the sheet as Import6 leaves it, and Option Compare Text makes string tests such
' as "E" or "S" case-insensitive.
Option Compare Text

Imports log4net

Module mdlTypeTELDARA
    Private ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' Used as the first source row Import6 scans, as the item limit per page block in Export6, and
    ''' as the base of the third column of each three-column sales-rep slot (20 for slot 1, 23 for
    ''' slot 2).
    ''' </summary>
    Private Const MaxPcnt As Integer = 20
    ''' <summary>
    ''' Row count of the cover-template range pasted for each continuation page block in Export6;
    ''' the row-height copy in that step uses the matching literal 87.
    ''' </summary>
    Private Const MaxRcnt As Integer = 88

    ''' <summary>
    ''' Returns False when the file is missing or OpenExcel reports failure; otherwise fills
    ''' p_Book.Sheets(0) and returns True. p_DateFmt formats the date written into the header row.
    ''' </summary>
    Public Function Import6(ByVal p_Book As FarPoint.Win.Spread.FpSpread _
                           , ByVal p_Fname As String _
                           , ByVal p_DateFmt As String _
                           ) As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        If Not IO.File.Exists(p_Fname) Then
            ' The number in each trace message tells which return path was taken.
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return False
        End If
        Dim w_Book As New FarPoint.Win.Spread.FpSpread
        Dim w_Sheet As FarPoint.Win.Spread.SheetView = Nothing
        Dim v_Sheet As FarPoint.Win.Spread.SheetView = Nothing
        Dim i As Integer
        Dim j As Integer
        ' The file's creation time, not a date inside the workbook, becomes the requisition date
        ' in row 4, column 12.
        Dim w_Date As String = Format(IO.File.GetCreationTime(p_Fname), p_DateFmt)
        Dim p_pcnt As Short
        Dim w_Pcnt As String
        ' The stream only feeds OpenExcel; the Finally closes it as soon as OpenExcel returns,
        ' whether it succeeded or not, so the file is not held while cells are copied.
        Dim w_Fs As New IO.FileStream(p_Fname, IO.FileMode.Open, IO.FileAccess.Read)
        Try
        If Not w_Book.OpenExcel(CType(w_Fs, IO.Stream), FarPoint.Excel.ExcelOpenFlags.NoFlagsSet) Then
            w_Fs.Close()
            w_Fs.Dispose()
            log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return False
        End If

        Finally
        w_Fs.Close()
        w_Fs.Dispose()
        End Try
        ' Both target and source start at sheet 0 here; v_Sheet is rebound to each source sheet in
        ' the item loop below.
        w_Sheet = p_Book.Sheets(0)
        v_Sheet = w_Book.Sheets(0)

        With w_Sheet   ' Requisition
            .SetValue(1, 3, v_Sheet.GetValue(2, 10))
            .SetValue(1, 11, v_Sheet.GetValue(4, 5))
            .SetValue(1, 17, v_Sheet.GetValue(7, 10))
            .SetValue(1, 15, v_Sheet.GetValue(6, 10))
            ' The slot number comes from the last two characters of cell (1,15). The two-space
            ' padding lets short values work: "7" becomes "  7", whose tail " 7" gives 7, and "12"
            ' gives 12. An empty cell leaves 0, and a tail such as "P3" makes CShort throw.
            p_pcnt = 0
            w_Pcnt = .Cells(1, 15).Value
            If w_Pcnt <> "" Then
                w_Pcnt = "  " & w_Pcnt
                p_pcnt = CShort(w_Pcnt.Substring(w_Pcnt.Length - 2))
            End If
            .SetValue(4, 3, v_Sheet.GetValue(2, 10))
            .SetValue(4, 2, v_Sheet.GetValue(3, 10))
            .SetValue(4, 12, w_Date)
            .SetValue(4, 13, "Headquarters")
            ' Slot n fills columns 18+3(n-1) to 20+3(n-1) of row 4; for n = 2 that is columns 21,
            ' 22 and 23, which Export6 reads back from its header row.
            If p_pcnt > 0 Then
                .SetValue(4, 18 + (p_pcnt - 1) * 3, v_Sheet.GetValue(4, 10))
                .SetValue(4, 19 + (p_pcnt - 1) * 3, v_Sheet.GetValue(5, 10))
                .SetValue(4, MaxPcnt + (p_pcnt - 1) * 3, v_Sheet.GetValue(5, 11))
            End If

            ' j is not reset per source sheet, so items from all sheets form one run from row 7,
            ' where Export6 starts reading.
            j = 7
            For w_Bcnt As Short = 0 To w_Book.Sheets.Count - 1
                ' Each source sheet is scanned from row 20, the value of MaxPcnt.
                i = MaxPcnt
                v_Sheet = w_Book.Sheets(w_Bcnt)
                ' The loop ends at an "E" row with no "S" row in the five rows below it, or at
                ' the end of the sheet.
                Do
                    If i >= v_Sheet.RowCount Then Exit Do
                    ' An item row needs both columns 10 and 11 filled; And does not short-circuit,
                    ' so both tests always run.
                    If mdlCommon.DECODE_Str(v_Sheet.Cells(i, 10).Value) <> "" _
                        And mdlCommon.DECODE_Str(v_Sheet.Cells(i, 11).Value) <> "" Then
                        ' "H" and "1" mark the row as an item; Export6 treats 1 in column 1 as an
                        ' item and groups by column 6, the model taken from source column 10.
                        .SetValue(j, 0, "H")
                        .SetValue(j, 1, "1")
                        .SetValue(j, 3, v_Sheet.GetValue(3, 10))
                        .SetValue(j, 4, v_Sheet.GetValue(2, 10))
                        .SetValue(j, 2, v_Sheet.GetValue(i, 12))
                        .SetValue(j, 6, v_Sheet.GetValue(i, 10))
                        .SetValue(j, 10, v_Sheet.GetValue(i, 11))
                        .SetValue(j, 27, v_Sheet.GetValue(i, 8))
                        j = j + 1
                        ' With the step at the end of the loop, an item advances i by three rows,
                        ' so items are read from rows 20, 23, 26 and so on.
                        i = i + 2
                        '====> v20.0 START
                    ElseIf mdlCommon.DECODE_Str(v_Sheet.Cells(i, 10).Value) = "E" Then
                        For ll As Short = 1 To 5
                            i = i + 1
                            If mdlCommon.DECODE_Str(v_Sheet.Cells(i, 10).Value) = "S" Then
                                Exit For
                            End If
                        Next
                        ' After the For loop, i sits on the "S" row, or five rows below the "E"
                        ' when none was found.
                        If mdlCommon.DECODE_Str(v_Sheet.Cells(i, 10).Value) = "S" Then
                            i = i + 18
                        Else
                            Exit Do
                        End If
                        '====> v20.0 END
                    End If
                    i = i + 1
                Loop
            Next

        End With

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return True
    End Function

    ''' <summary>
    ''' Builds the output in w_Book as a state machine driven by p_tblF, with i walking rows of the
    ''' work sheet and j marking the next row on the current output sheet. Returns False if the
    ''' first sheet's "L" row is not at row 3; otherwise saves one .xls file and returns True.
    ''' </summary>
    Public Function Export6(ByVal p_Book As FarPoint.Win.Spread.FpSpread _
                          , ByVal p_outFname As String _
                          , ByVal p_DateFmt As String _
                          ) As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim w_Ssheet As FarPoint.Win.Spread.SheetView
        Dim w_Pcover As FarPoint.Win.Spread.SheetView
        Dim w_Book As New FarPoint.Win.Spread.FpSpread
        Dim w_Sheet As FarPoint.Win.Spread.SheetView = Nothing
        Dim w_outExcel As String = ""
        Dim p_pcnt As Short
        Dim p_bcnt As Short
        Dim w_HdrRow As Integer
        Dim p_tblF As Byte
        Dim w_Model As String = ""
        Dim w_Pcnt As String
        Dim w_Icnt As Short
        Dim w_Lcnt As Integer
        Dim w_Fcnt As Short
        Dim i As Integer                           '=== i -> Incremental Index 
        Dim j As Integer                           '=== j -> Incremental Index 
        Dim k As Integer                           '=== k -> Incremental Index 

        ' Sheet 0 must hold the data as Import6 leaves it; sheet 1 is the cover template that
        ' every output sheet and page block is copied from.
        w_Ssheet = CType(p_Book.Sheets(0), FarPoint.Win.Spread.SheetView)        'Requisiton Work Sheet
        w_Pcover = CType(p_Book.Sheets(1), FarPoint.Win.Spread.SheetView)        'Purchase Order Cover
        Dim w_tDate As New FarPoint.Win.Spread.CellType.GeneralCellType
        w_tDate.FormatString = p_DateFmt

        ' i starts at row 3, where state 2 expects the "L" row on the first sheet.
        w_Fcnt = 1
        i = 3
        p_tblF = 0
        p_bcnt = 0

        ' The suffix is always "-1" because w_Fcnt is 1 here, so "out.xls" becomes "out-1.xls".
        w_outExcel = Replace(p_outFname, ".xls", "-" & CStr(w_Fcnt) & ".xls")
        ' Sheets are added one at a time in state 0, so sheet n is named "Requisition (n)".
        w_Book.Sheets.Count = 0
        Do
            ' State 0 adds a cover sheet and state 2 fills its header. States 3 and 4 place items,
            ' and state 5 looks ahead to choose state 1 (another page block on this sheet) or
            ' state 6 (finish the sheet, then save or go back to 0).
            Select Case p_tblF
                Case 0 '====> v20.0 
                    w_Fcnt = 1
                    j = 0
                    p_bcnt = p_bcnt + 1

                    w_Book.Sheets.Count = p_bcnt
                    w_Sheet = w_Book.Sheets(p_bcnt - 1)
                    mdlCommon.CopySheet(w_Pcover, w_Sheet)

                    '====> 初期条件 セッティング
                    With w_Sheet
                        ' Rows 0 and 4 of column 0 take the company name; continuation blocks show
                        ' it again through T(A1) and T(A5).
                        .SetValue(j + 0, 0, mdlCommon.m_Company)
                        .SetValue(j + 4, 0, mdlCommon.m_Company)
                        .SheetName = "Requisition (" & CStr(p_bcnt) & ")"
                        .SetValue(j + 2, 10, w_Ssheet.GetValue(1, 3))   'Division
                        .SetValue(j + 7, 10, w_Ssheet.GetValue(1, 17))  'Contact
                        .SetValue(j + 6, 10, w_Ssheet.GetValue(1, 15))  'PCount
                        ' Same two-character slot parse as in Import6, so "3" gives slot 3 and an
                        ' empty cell leaves 0.
                        p_pcnt = 0
                        w_Pcnt = w_Ssheet.GetValue(1, 15)
                        If w_Pcnt <> "" Then
                            w_Pcnt = "  " & w_Pcnt
                            p_pcnt = CInt(w_Pcnt.Substring(w_Pcnt.Length - 2, 2))
                        End If

                        .SetValue(j + 8, 1, w_Ssheet.GetValue(1, 4))    'OpSys
                        .SetValue(j + 9, 1, w_Ssheet.GetValue(1, 11))   'Date
                    End With
                    ' Row 13 is the first item row below the cover header; k numbers items and
                    ' restarts at 1 on each new sheet.
                    p_tblF = 2
                    j = 13
                    k = 1
                Case 1
                    '====> Copy ForMat
                    With w_Sheet
                        ' Pastes a fresh copy of the cover's first 88 rows and 13 columns at row j
                        ' with all clipboard options, so each block repeats the cover layout.
                        w_Pcover.ClipboardCopy(New FarPoint.Win.Spread.Model.CellRange(0, 0, MaxRcnt, 13), FarPoint.Win.Spread.ClipboardCopyOptions.All)
                        .SetActiveCell(j, 0)
                        .ClipboardPaste(FarPoint.Win.Spread.ClipboardPasteOptions.All)
                        .ClearSelection()
                        ' Heights come from rows 0 to 87 of this sheet, which began as a copy of
                        ' the template.
                        For Rcnt As Short = 0 To 87
                            .Rows(j + Rcnt).Height = .Rows(Rcnt).Height
                        Next
                        ' The break puts each block on its own printed page.
                        .SetRowPageBreak(j, True)
                        '====> PAGE CTRL NO
                        .SetFormula(j + 0, 0, "T(A1)")
                        .Cells(j + 0, 0).Locked = True
                        .SetFormula(j + 4, 0, "T(A5)")
                        .Cells(j + 4, 0).Locked = True
                        '====> QUote NO
                        .SetFormula(j + 8, 1, "T(B9)")
                        .Cells(j + 8, 1).Locked = True
                        '====> PAGE NO
                        .SetFormula(j + 9, 1, "T(B10)")
                        .Cells(j + 9, 1).Locked = True
                        '====> VENDOR NO
                        .SetFormula(j + 85, 1, "T(B86)")
                        .Cells(j + 85, 1).Locked = True
                        '====> REQUSITION NO
                        .SetFormula(j + 8, 9, "T(J9)")
                        .Cells(j + 8, 9).Locked = True
                        '====> REQ DATE
                        .SetFormula(j + 9, 9, "J10")
                        .Cells(j + 9, 9).CellType = w_tDate
                        .Cells(j + 9, 9).Locked = True
                        '====> PAGE
                        .SetFormula(j + 10, 9, "T(J11)")
                        .Cells(j + 10, 9).Locked = True
                        ' w_HdrRow is the header row found in state 2, so each block repeats the
                        ' dealer and the sales-rep slot.
                        .SetValue(j + 3, 10, w_Ssheet.GetValue(w_HdrRow, 2))     'Dealer
                        If p_pcnt > 0 Then
                            .SetValue(j + 4, 10, w_Ssheet.GetValue(w_HdrRow, 18 + (p_pcnt - 1) * 3))      'SalesRep
                            .SetValue(j + 5, 10, w_Ssheet.GetValue(w_HdrRow, 19 + (p_pcnt - 1) * 3))      'SalesRep Date
                            .SetValue(j + 5, 11, w_Ssheet.GetValue(w_HdrRow, MaxPcnt + (p_pcnt - 1) * 3))      'SalesRep Date
                        End If
                    End With
                    ' w_Icnt counts items on the new block against MaxPcnt. j skips the block's 13
                    ' header rows, and clearing w_Model forces a category heading before the first
                    ' item.
                    w_Icnt = 0
                    p_tblF = 4
                    j = j + 13
                    w_Model = ""
                    w_Fcnt = w_Fcnt + 1
                Case 2
                    ' The first sheet needs an "L" row with 0 in column 1 at row 3. w_HdrRow then
                    ' keeps the dealer row for every later sheet, which also skips this check.
                    If (w_Ssheet.Cells(i, 0).Value = "L" And w_Ssheet.Cells(i, 1).Value = 0) Or w_HdrRow <> 0 Then
                        ' On the first sheet, i moves from the "L" row to the header row below it
                        ' (row 4), which is kept for every later sheet.
                        If w_HdrRow = 0 Then
                            i = i + 1
                            w_HdrRow = i
                        End If
                        With w_Sheet
                            ' These fixed rows are the header of the sheet's first block.
                            .SetValue(8, 9, w_Ssheet.GetValue(w_HdrRow, 4))           'Opsys
                            .SetValue(9, 9, w_Ssheet.GetValue(w_HdrRow, 8))           'Req Date
                            .Cells(9, 9).CellType = w_tDate
                            .SetValue(3, 10, w_Ssheet.GetValue(w_HdrRow, 2))          'Dealer VENDOR
                            If p_pcnt > 0 Then
                                .SetValue(4, 10, w_Ssheet.GetValue(w_HdrRow, 18 + (p_pcnt - 1) * 3))      'SalesRep
                                .SetValue(5, 10, w_Ssheet.GetValue(w_HdrRow, 19 + (p_pcnt - 1) * 3))      'SalesRep Date
                                .SetValue(5, 11, w_Ssheet.GetValue(w_HdrRow, MaxPcnt + (p_pcnt - 1) * 3))      'SalesRep Date
                            End If
                        End With
                        ' Only on the first sheet does i skip two rows, so state 3 starts at row
                        ' 7, where Import6 writes its first item. Later sheets continue from the
                        ' row where the previous sheet stopped.
                        If p_bcnt = 1 Then
                            i = i + 2
                        End If
                        w_Icnt = 0
                        w_Lcnt = 0
                        p_tblF = 3
                        w_Model = ""
                    Else
                        log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
                        Return False
                    End If
                Case 3, 4
                    If (w_Ssheet.Cells(i, 0).Value = "H" And w_Ssheet.Cells(i, 1).Value = 0) Or w_HdrRow <> 0 Then
                        ' Leaves through state 5 on a model change after at least one item on this
                        ' block, when MaxPcnt items fill the block, or at the first row whose
                        ' column 1 is not 1.
                        Do
                            i = i + 1
                            If w_Ssheet.Cells(i, 1).Value = 1 Then
                                With w_Sheet
                                    ' A new model on an empty block writes its category and G/L
                                    ' code in column 3 and moves j seven rows down to the item
                                    ' lines. A new model after items steps i back so that state 5
                                    ' sees it again.
                                    If w_Model <> w_Ssheet.Cells(i, 6).Value Then
                                        If w_Icnt <> 0 Then
                                            i = i - 1
                                            p_tblF = 5
                                            Exit Do
                                        End If
                                        .SetValue(j + 0, 3, w_Ssheet.GetValue(i, 7))       'Category
                                        .SetValue(j + 1, 3, w_Ssheet.GetValue(i, 31))      'G/L Code
                                        j = j + 7
                                    End If
                                    w_Model = w_Ssheet.Cells(i, 6).Value
                                    ' k continues across the blocks of a sheet. Each item takes
                                    ' three rows, such as rows 20, 23 and 26 after a heading at
                                    ' row 13.
                                    .SetValue(j, 0, k)
                                    .SetValue(j, 1, w_Ssheet.GetValue(i, 11))      'Install Date
                                    .SetValue(j, 5, w_Ssheet.GetValue(i, 12))      'Delivery No
                                    .SetValue(j, 6, w_Ssheet.GetValue(i, 13))      'Delivery Date
                                    .SetValue(j, 7, w_Ssheet.GetValue(i, 23))      'Carrier
                                    .SetValue(j, 8, w_Ssheet.GetValue(i, 27))      'TakeBACK Code   
                                    .SetValue(j, 10, w_Ssheet.GetValue(i, 6))      'Product Model
                                    .SetValue(j, 11, w_Ssheet.GetValue(i, 10))     'Product Description
                                    .SetValue(j, 12, w_Ssheet.GetValue(i, 2))      'Serial
                                    k = k + 1
                                End With
                                j = j + 3
                                w_Icnt = w_Icnt + 1
                                w_Lcnt = w_Lcnt + 1
                                ' Twenty items fill a block; state 5 then checks whether the same
                                ' model goes on.
                                If w_Icnt >= MaxPcnt Then
                                    p_tblF = 5
                                    Exit Do
                                End If
                            Else
                                p_tblF = 5
                                Exit Do
                            End If
                        Loop
                    Else
                        log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod().Name)
                        Return False
                    End If
                Case 5
                    ' Looks one row ahead. The same model leads to state 1 with a new block 8 rows
                    ' on, while another model or a non-item row finishes the sheet. Only the item
                    ' case steps i back, so the row is reread.
                    i = i + 1
                    With w_Ssheet
                        Select Case .Cells(i, 1).Value
                            Case 1      'ItemNo
                                If w_Model <> .Cells(i, 6).Value Then
                                    p_tblF = 6
                                Else
                                    p_tblF = 1
                                    j = j + 8
                                End If
                                i = i - 1
                            Case Else
                                p_tblF = 6
                        End Select
                    End With
                ' Columns 10 to 12 hold model, description and serial; they are hidden, and
                ' printing covers columns 0 to 9 in portrait at 65 percent, with no headers or
                ' grid.
                Case 6
                    '''========> Output Excel Sheet
                    With w_Sheet
                        '''=========> ÇoÇqÇhÇmÇsïsóvóÒÇî≤Ç≠
                        .Columns(10).Visible = False
                        .Columns(11).Visible = False
                        .Columns(12).Visible = False

                        Dim w_PrInfo As FarPoint.Win.Spread.PrintInfo = New FarPoint.Win.Spread.PrintInfo()
                        With w_PrInfo
                            .ShowRowHeader = FarPoint.Win.Spread.PrintHeader.Hide
                            .ShowColumnHeader = FarPoint.Win.Spread.PrintHeader.Hide
                            .ShowGrid = False
                            .ColStart = 0
                            .ColEnd = 9
                            .RowStart = 0
                            .RowEnd = w_Sheet.RowCount - 1
                            .UseMax = True
                            .PrintType = FarPoint.Win.Spread.PrintType.CellRange
                            .Orientation = FarPoint.Win.Spread.PrintOrientation.Portrait
                            .ZoomFactor = 0.65
                        End With
                        .PrintInfo = w_PrInfo
                        .Protect = True
                    End With
                    '''=========>
                    If w_Ssheet.Cells(i + 1, 0).Value = "" Then
                        w_Book.Sheets(0).Protect = True
                        Dim w_Fs As IO.FileStream
                        ' Later sheets show the first sheet's freight (O15) and total (H48)
                        ' through formulas, and protection is lifted only while they are set.
                        For x As Short = 1 To w_Book.Sheets.Count - 1
                            w_Book.Sheets(x).Protect = False
                            w_Book.Sheets(x).SetFormula(14, 14, "T('Requisition (1)'!O15)")         'Freight
                            w_Book.Sheets(x).SetFormula(47, 7, "'Requisition (1)'!H48")             'Total
                            w_Book.Sheets(x).Protect = True
                        Next
                        If IO.File.Exists(w_outExcel) Then
                            IO.File.Delete(w_outExcel)
                        End If
                        ' CreateNew throws if the file exists, hence the delete before it.
                        w_Fs = New IO.FileStream(w_outExcel, IO.FileMode.CreateNew, IO.FileAccess.Write)
                        w_Book.SaveExcel(CType(w_Fs, IO.Stream), FarPoint.Excel.ExcelSaveFlags.NoFlagsSet)
                        w_Fs.Close()
                        w_Fs.Dispose()
                        Exit Do
                    End If

                    ' Rows remain, so the next pass adds another output sheet.
                    p_tblF = 0
                    w_Fcnt = w_Fcnt + 1
            End Select

        Loop

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return True
    End Function

End Module
