' Moves requisition data between a FarPoint spreadsheet and Excel workbooks using a fixed cell
' layout. Import5 reads header cells and item rows from every sheet of a workbook into the first
' sheet of the given spread. Export5 turns that same first sheet back into printable, protected
' requisition sheets built from the template in the spread's second sheet. Both functions share
' one layout: header fields sit on rows 1 and 4, and item rows start at row 7, marked "H" in
' column 0 and 1 in column 1. A quantity block is chosen by the two-digit number at the end of
' cell (1, 15), and export writes hidden columns 15 to 17 that import reads back. Option Compare
' Text makes every string comparison here case-insensitive, including the "E", "S", "L" and "H"
' markers and the item grouping key.
Option Compare Text

Imports FarPoint.Excel
Imports System.IO
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports log4net

Module mdlTypeQUADAVEX
    ''' <summary>
    ''' MaxPcnt caps item rows per printed page at 15 in Export5 and is also the column count of the
    ''' template range copied for continuation pages. MaxRcnt is the page height in rows, used both
    ''' for that range and for the row heights repeated on each new page.
    ''' </summary>
    Private Const MaxPcnt As Integer = 15
    Private Const MaxRcnt As Integer = 49
    Private ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' Returns False only when the file is missing or OpenExcel reports failure, and True
    ''' otherwise, even if no item rows are found. p_Book's first sheet is written in place without
    ''' being cleared, so rows past the last written item keep their earlier contents.
    ''' </summary>
    Public Function Import5(ByVal p_Book As FpSpread, ByVal p_Fname As String, ByVal p_DateFmt As String) As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim l_FpSp As New FpSpread
        Dim l_Book As SheetView = Nothing
        Dim l_Sheet As SheetView = Nothing
        Dim l_Rowi As Integer
        Dim l_SrcRow As Integer
        Dim l_CreateDate As String
        Dim l_no As Short
        Dim l_Strl As String

        If File.Exists(p_Fname) = False Then
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return (False)
        End If

        ' The file's creation time, formatted with p_DateFmt, becomes the header date in (4, 12)
        ' below.
        l_CreateDate = Format(File.GetCreationTime(p_Fname), p_DateFmt)

        ' OpenExcel loads the whole workbook, so the stream is closed in Finally as soon as
        ' loading ends, whether it succeeded or not.
        Dim l_readFs As New FileStream(p_Fname, FileMode.Open, FileAccess.Read)
        Try
        If l_FpSp.OpenExcel(l_readFs) = False Then
            l_readFs.Close()
            l_readFs.Dispose()
            log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return (False)
        End If
        Finally
        l_readFs.Close()
        l_readFs.Dispose()
        End Try

        l_Book = p_Book.Sheets(0)
        l_Sheet = l_FpSp.Sheets(0)
        With l_Book
            .SetValue(1, 3, l_Sheet.GetValue(2, 15))
            .SetValue(1, 11, l_Sheet.GetValue(8, 16))
            .SetValue(1, 17, l_Sheet.GetValue(7, 15))
            .SetValue(1, 15, l_Sheet.GetValue(6, 15))

            ' l_no is the last two characters of (1, 15) converted to Short. The two-space padding
            ' keeps Substring from failing on a one-character value: "7" becomes "  7", giving "
            ' 7" and so 7, while "R12" gives 12. An empty cell leaves l_no at 0.
            l_no = 0
            l_Strl = .Cells(1, 15).Value
            If l_Strl <> "" Then
                l_Strl = "  " & l_Strl
                l_no = l_Strl.Substring(l_Strl.Length - 2)
            End If

            .SetValue(4, 3, l_Sheet.GetValue(2, 15))
            .SetValue(4, 2, l_Sheet.GetValue(3, 15))
            .SetValue(4, 12, l_CreateDate)
            .SetValue(4, 13, "Headquarters")
            ' With l_no = 2 the three values land in columns 21, 22 and 23; each number owns its
            ' own three-column block, and nothing is written for 0.
            If l_no > 0 Then
                .SetValue(4, 18 + (l_no - 1) * 3, l_Sheet.GetValue(4, 15))
                .SetValue(4, 19 + (l_no - 1) * 3, l_Sheet.GetValue(47, 7))
                .SetValue(4, 20 + (l_no - 1) * 3, l_Sheet.GetValue(14, 14))
            End If
        End With

        ' Item rows start at row 7, and l_Rowi is not reset between sheets, so items from all
        ' source sheets are appended one after another.
        l_Rowi = 7
        For i As Integer = 0 To l_FpSp.Sheets.Count - 1
            ' Row 17 is where Export5 places the first item row of each sheet: 9 rows for the page
            ' header plus 8 for the group header.
            l_SrcRow = 17
            l_Sheet = l_FpSp.Sheets(i)

            With l_Book
                ' l_SrcRow is used as a row index here. The loop ends at an "E" row with no "S" row
                ' within the next five rows, or at the end of the sheet.
                Do
                    If l_SrcRow >= l_Sheet.RowCount Then Exit Do
                    ' A row counts as an item when both columns 15 and 16 hold text after
                    ' DECODE_Str. That test comes first, so an "E" marker is only acted on when
                    ' column 16 is empty.
                    If DECODE_Str(l_Sheet.Cells(l_SrcRow, 15).Value) <> "" And DECODE_Str(l_Sheet.Cells(l_SrcRow, 16).Value) <> "" Then
                        .SetValue(l_Rowi, 0, "H")
                        .SetValue(l_Rowi, 1, "1")
                        ' Columns 3 and 4 repeat this sheet's header cells on every item, so items
                        ' from different source sheets keep their own header values.
                        .SetValue(l_Rowi, 3, l_Sheet.GetValue(3, 15))
                        .SetValue(l_Rowi, 4, l_Sheet.GetValue(2, 15))
                        .SetValue(l_Rowi, 2, l_Sheet.GetValue(l_SrcRow, 17))
                        .SetValue(l_Rowi, 6, l_Sheet.GetValue(l_SrcRow, 15))
                        .SetValue(l_Rowi, 10, l_Sheet.GetValue(l_SrcRow, 16))
                        ' Column 11 and column 13 are the L and N factors of the amount formula
                        ' that Export5 writes on each item row.
                        .SetValue(l_Rowi, 27, l_Sheet.GetValue(l_SrcRow, 11))
                        If l_no > 0 Then
                            ' The quantity goes to the block for l_no, e.g. column 37 for l_no =
                            ' 2; without a number, 0 is written in column 35.
                            .SetValue(l_Rowi, 35 + (l_no - 1) * 2, l_Sheet.GetValue(l_SrcRow, 13))
                        Else
                            .SetValue(l_Rowi, 35, 0)
                        End If
                        l_Rowi = l_Rowi + 1
                    ElseIf DECODE_Str(l_Sheet.Cells(l_SrcRow, 15).Value) = "E" Then
                        ' On an "E" row the scan looks at up to five following rows for an "S"
                        ' marker; if it finds one, it resumes on the row after it, and the rows
                        ' passed over are not read as items.
                        For lc As Short = 1 To 5
                            l_SrcRow = l_SrcRow + 1
                            If DECODE_Str(l_Sheet.Cells(l_SrcRow, 15).Value) = "S" Then
                                Exit For
                            End If
                        Next
                        If DECODE_Str(l_Sheet.Cells(l_SrcRow, 15).Value) <> "S" Then
                            Exit Do
                        End If
                    End If
                    l_SrcRow = l_SrcRow + 1
                Loop
            End With
        Next

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return (True)
    End Function

    ''' <summary>
    ''' Runs the data rows of p_Book's first sheet through a state machine held in l_Flg. State 0
    ''' adds a sheet, 2 fills its header, 3 and 4 write items, 5 decides what follows a page, 1
    ''' appends a continuation page, and 6 finishes the sheet and either saves or returns to 0.
    ''' Returns False when row 3 is not an "L" row with 0 in column 1.
    ''' </summary>
    Public Function Export5(ByVal p_Book As FpSpread, ByVal p_outFname As String, ByVal p_DateFmt As String) As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim l_Book As SheetView = p_Book.Sheets(0)
        Dim l_Temp As SheetView = p_Book.Sheets(1)
        Dim l_FpSp As New FpSpread
        Dim l_Sheet As SheetView = Nothing
        Dim l_outFname As String = ""
        Dim l_No As Short
        Dim l_Setrow As Integer
        Dim l_Drow As Integer = 0
        Dim l_Flg As Byte
        Dim l_Setrow4 As Short
        Dim l_Strl As String = ""
        Dim l_Rowi As Integer
        Dim l_ItemNo As Short
        Dim l_ColNo As Short
        Dim l_Cnt As Integer
        Dim l_CType As New FarPoint.Win.Spread.CellType.GeneralCellType
        l_CType.FormatString = p_DateFmt

        Dim l_rowZeroFlg As Integer

        l_No = 1
        l_Setrow = 3
        l_Flg = 0
        l_Cnt = 0

        ' The output name is fixed once here, so "req.xls" becomes "req-1.xls", and every sheet
        ' goes into this single file.
        l_outFname = Replace(p_outFname, ".xls", "-" & l_No & ".xls")

        Do
            Select Case l_Flg
                Case 0
                    ' Each pass through case 0 grows the workbook by one sheet, filled from the
                    ' template in p_Book's second sheet through CopySheet.
                    l_Cnt = l_Cnt + 1
                    l_FpSp.Sheets.Count = l_Cnt
                    l_Sheet = l_FpSp.Sheets(l_Cnt - 1)

                    CopySheet(l_Temp, l_Sheet)

                    l_No = 1
                    l_Rowi = 0
                    With l_Sheet
                        .SetValue(l_Rowi + 0, 0, m_Company)
                        .SheetName = "Requisition (" & l_Cnt & ")"

                        .SetValue(l_Rowi + 2, 15, l_Book.GetValue(1, 3))
                        .SetValue(l_Rowi + 7, 15, l_Book.GetValue(1, 4))
                        ' l_ColNo is found exactly as l_no is in Import5 and selects the column
                        ' block used for every quantity and per-number header value below.
                        l_Strl = l_Book.GetValue(1, 15)
                        .SetValue(l_Rowi + 6, 15, l_Strl)
                        l_ColNo = 0
                        If l_Strl <> "" Then
                            l_Strl = "  " & l_Strl
                            l_ColNo = l_Strl.Substring(l_Strl.Length - 2, 2)
                        End If

                        .SetValue(l_Rowi + 4, 0, l_Book.GetValue(1, 4))

                        .SetValue(8, 16, l_Book.GetValue(1, 11))

                    End With

                    l_Flg = 2
                    l_Rowi = 0
                    l_ItemNo = 1
                Case 1
                    With l_Sheet
                        ' Continuation page: the template's top 49 rows by 15 columns go through
                        ' the clipboard to row l_Rowi, and the template's row heights are repeated
                        ' there so the page prints with the same layout.
                        l_Temp.ClipboardCopy(New CellRange(0, 0, MaxRcnt, MaxPcnt))

                        .SetActiveCell(l_Rowi + 0, 0)
                        .ClipboardPaste()
                        .ClearSelection()

                        Dim l_rcnt As Short
                        l_rcnt = 0
                        Do While l_rcnt <= MaxRcnt - 1
                            .Rows(l_Rowi + l_rcnt).Height = .Rows(l_rcnt).Height
                            l_rcnt = l_rcnt + 1
                        Loop

                        .SetRowPageBreak(l_Rowi, True)

                        ' Header cells on a continuation page are formulas pointing at the first
                        ' page's cells, so they show the same text. T() returns the text or an
                        ' empty string. Each cell is locked so it cannot be edited once case 6
                        ' protects the sheet.
                        .SetFormula(l_Rowi + 0, 0, "T(A1)")
                        .Cells(l_Rowi + 0, 0).Locked = True

                        .SetFormula(l_Rowi + 4, 0, "T(A5)")
                        .Cells(l_Rowi + 4, 0).Locked = True

                        .SetFormula(l_Rowi + 6, 0, "T(A7)")
                        .Cells(l_Rowi + 6, 0).Locked = True

                        .SetFormula(l_Rowi + 8, 0, "T(A9)")
                        .Cells(l_Rowi + 8, 0).Locked = True

                        .SetFormula(l_Rowi + 4, 4, "T(E5)")
                        .Cells(l_Rowi + 4, 4).Locked = True

                        .SetFormula(l_Rowi + 6, 4, "T(E7)")
                        .Cells(l_Rowi + 6, 4).Locked = True

                        .SetFormula(l_Rowi + 8, 4, "T(E9)")
                        .Cells(l_Rowi + 8, 4).Locked = True

                        ' Date cells use If(F5="","",F5) rather than T(), which would drop a
                        ' numeric date. An empty source stays empty, and l_CType shows the result
                        ' in p_DateFmt.
                        .SetFormula(l_Rowi + 4, 5, "If(F5=""""," & Chr(34) & Chr(34) & ",F5)")
                        .Cells(l_Rowi + 4, 5).CellType = l_CType
                        .Cells(l_Rowi + 4, 5).Locked = True

                        .SetFormula(l_Rowi + 6, 5, "If(F7=""""," & Chr(34) & Chr(34) & ",F7)")
                        .Cells(l_Rowi + 6, 5).CellType = l_CType
                        .Cells(l_Rowi + 6, 5).Locked = True

                        .SetFormula(l_Rowi + 8, 5, "If(F9=""""," & Chr(34) & Chr(34) & ",F9)")
                        .Cells(l_Rowi + 8, 5).CellType = l_CType
                        .Cells(l_Rowi + 8, 5).Locked = True

                        .SetFormula(l_Rowi + 4, 9, "T(J5)")
                        .Cells(l_Rowi + 4, 9).Locked = True

                        .SetFormula(l_Rowi + 5, 9, "T(J6)")
                        .Cells(l_Rowi + 5, 9).Locked = True

                        .SetFormula(l_Rowi + 5, 12, "T(M6)")
                        .Cells(l_Rowi + 5, 12).Locked = True

                        .SetFormula(l_Rowi + 8, 12, "T(M9)")
                        .Cells(l_Rowi + 8, 12).Locked = True

                        .SetFormula(l_Rowi + 10, 12, "If(M11=""""," & Chr(34) & Chr(34) & ",M11)")
                        .Cells(l_Rowi + 10, 12).CellType = l_CType
                        .Cells(l_Rowi + 10, 12).Locked = True

                        .SetFormula(l_Rowi + 10, 14, "If(O11=""""," & Chr(34) & Chr(34) & ",O11)")
                        .Cells(l_Rowi + 10, 14).CellType = l_CType
                        .Cells(l_Rowi + 10, 14).Locked = True

                        .SetFormula(l_Rowi + 12, 12, "T(M13)")
                        .Cells(l_Rowi + 12, 12).Locked = True

                        ' A fresh GeneralCellType is used here instead of l_CType, so this cell is
                        ' not shown in the date format.
                        .Cells(l_Rowi + 14, 14).CellType = New FarPoint.Win.Spread.CellType.GeneralCellType
                        .SetFormula(l_Rowi + 14, 14, "T(O15)")
                        .Cells(l_Rowi + 14, 14).Locked = True

                        .SetFormula(l_Rowi + 47, 7, "H48")
                        .Cells(l_Rowi + 47, 7).Locked = True


                        .SetValue(l_Rowi + 3, 15, l_Book.GetValue(l_Drow, 2))

                        If l_ColNo > 0 Then
                            .SetValue(l_Rowi + 4, 15, l_Book.GetValue(l_Drow, 18 + (l_ColNo - 1) * 3))
                        End If
                    End With

                    ' Zero items on the page and an empty group key make the first item in case 4
                    ' write a group header. l_Rowi moves 9 past the page start, as case 2 does for
                    ' the first page: a page at row 49 gets its group header at 58 and its first
                    ' item at 66.
                    l_Setrow4 = 0
                    l_Flg = 4
                    l_Rowi = l_Rowi + 9
                    l_Strl = ""

                    l_No = l_No + 1


                Case 2

                    ' And binds tighter than Or, so this reads (column 0 is "L" and column 1 is 0)
                    ' or l_Drow is set. Only the first sheet needs the marker, because l_Drow is
                    ' set here and stays set for later sheets.
                    If l_Book.Cells(l_Setrow, 0).Value = "L" And l_Book.Cells(l_Setrow, 1).Value = 0 _
                    Or l_Drow <> 0 Then

                        ' From the start value 3, the header data row becomes 4, the row Import5
                        ' writes its header values to.
                        If l_Drow = 0 Then
                            l_Setrow = l_Setrow + 1
                            l_Drow = l_Setrow
                        End If

                        With l_Sheet

                            .SetValue(l_Rowi + 6, 0, l_Book.GetValue(l_Drow, 4))

                            .Cells(l_Rowi + 4, 5).CellType = l_CType
                            .Cells(l_Rowi + 6, 5).CellType = l_CType
                            .Cells(l_Rowi + 8, 5).CellType = l_CType

                            ' NULLToZERO of column 17 decides which of the two column-9 cells gets
                            ' the "X"; the other one is cleared.
                            If NULLToZERO(l_Book.Cells(l_Drow, 17).Value) Then
                                .SetValue(l_Rowi + 4, 9, "X")
                                .SetValue(l_Rowi + 5, 9, "")
                            Else
                                .SetValue(l_Rowi + 4, 9, "")
                                .SetValue(l_Rowi + 5, 9, "X")
                            End If

                            .Cells(l_Rowi + 10, 12).CellType = l_CType
                            .Cells(l_Rowi + 10, 14).CellType = l_CType

                            .SetValue(l_Rowi + 5, 12, l_Book.GetValue(1, 16))


                            .SetValue(3, 15, l_Book.GetValue(l_Drow, 2))

                            If l_ColNo > 0 Then
                                .SetValue(4, 15, l_Book.GetValue(l_Drow, 18 + (l_ColNo - 1) * 3))

                                ' Only the first sheet takes these two values from the data. Later
                                ' sheets get formulas reading 'Requisition (1)' just before
                                ' saving, so the values are entered in one place.
                                If l_Cnt = 1 Then
                                    .SetValue(l_Rowi + 47, 7, l_Book.GetValue(l_Drow, 19 + (l_ColNo - 1) * 3))
                                    .SetValue(l_Rowi + 14, 14, l_Book.GetValue(l_Drow, 20 + (l_ColNo - 1) * 3))
                                Else
                                    .Cells(l_Rowi + 47, 7).Locked = True
                                    .Cells(l_Rowi + 47, 14).Locked = True
                                End If

                            End If

                        End With

                        ' After the first sheet's header, l_Setrow skips ahead: 4 + 2 = 6, so case
                        ' 3's first increment reaches row 7, where Import5 starts item rows. Later
                        ' sheets continue from where the previous one stopped.
                        If l_Cnt <> 1 Then
                        Else
                            l_Setrow = l_Setrow + 2
                        End If

                        l_Setrow4 = 0
                        l_rowZeroFlg = 0
                        l_Flg = 3
                        l_Strl = ""
                        l_Rowi = 9
                    Else
                        log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
                        Return (False)
                    End If

                Case 3, 4
                    ' l_Drow is always set by case 2 before this state is reached, so the
                    ' condition holds whenever it is tested.
                    If l_Book.Cells(l_Setrow, 0).Value = "H" And l_Book.Cells(l_Setrow, 1).Value = 0 _
                    Or l_Drow <> 0 Then
                        Do

                            l_Setrow = l_Setrow + 1

                            ' Only rows with 1 in column 1 are items. The first other row ends the
                            ' page without moving l_Setrow back.
                            If l_Book.Cells(l_Setrow, 1).Value = 1 Then
                                With l_Sheet

                                    ' Column 6 is the grouping key. A new key on a page that
                                    ' already has items rewinds l_Setrow by one so case 5 reads
                                    ' that row again, and the page closes. On an empty page the
                                    ' key instead gets a three-row group header, with the first
                                    ' item 8 rows below it.
                                    If l_Strl <> l_Book.Cells(l_Setrow, 6).Value Then
                                        If l_Setrow4 Then
                                            l_Setrow = l_Setrow - 1
                                            l_Flg = 5
                                            Exit Do
                                        Else
                                            .SetValue(l_Rowi + 0, 2, l_Book.GetValue(l_Setrow, 7))
                                            .SetValue(l_Rowi + 1, 2, l_Book.GetValue(l_Setrow, 8))


                                            .SetValue(l_Rowi + 2, 2, l_Book.GetValue(l_Setrow, 31))
                                            l_Rowi = l_Rowi + 8

                                        End If
                                    End If

                                    l_Strl = l_Book.Cells(l_Setrow, 6).Value

                                    .SetValue(l_Rowi, 0, l_ItemNo)


                                    .SetValue(l_Rowi, 1, l_Book.GetValue(l_Setrow, 12))

                                    .SetValue(l_Rowi, 3, l_Book.GetValue(l_Setrow, 11))

                                    ' Column 28 is appended to column 11 after " / " only when it
                                    ' holds non-blank text, so "A" and "B" give "A / B".
                                    Dim l_str As String = l_Book.GetValue(l_Setrow, 28)

                                    If Trim(l_str).Length > 0 Then
                                        l_str = l_Book.GetValue(l_Setrow, 11) & " / " & l_Book.GetValue(l_Setrow, 28)
                                        .SetValue(l_Rowi, 3, l_str)
                                    Else
                                        .SetValue(l_Rowi, 3, l_Book.GetValue(l_Setrow, 11))
                                    End If

                                    .SetValue(l_Rowi, 6, l_Book.GetValue(l_Setrow, 19))
                                    .SetValue(l_Rowi, 7, l_Book.GetValue(l_Setrow, 23))
                                    .SetValue(l_Rowi, 8, l_Book.GetValue(l_Setrow, 26))
                                    .SetValue(l_Rowi, 11, l_Book.GetValue(l_Setrow, 27))

                                    If l_ColNo > 0 Then
                                        .SetValue(l_Rowi, 13, l_Book.GetValue(l_Setrow, 35 + (l_ColNo - 1) * 2))
                                    Else
                                        .SetValue(l_Rowi, 13, 0)
                                    End If


                                    Dim l_fml As String

                                    ' Builds the amount formula in one-based A1 references. With
                                    ' l_Rowi = 17 it reads
                                    ' IF(AND(ISNUMBER(N18),ISNUMBER(L18)),N18*L18,""), which
                                    ' multiplies columns 13 and 11 and stays blank when either is
                                    ' not a number.
                                    l_fml = "IF(AND(ISNUMBER(" & "N" & l_Rowi + 1 & "),ISNUMBER(" & "L" & l_Rowi + 1 & ")),N" & l_Rowi + 1 & "*L" & l_Rowi + 1 & "," & Chr(34) & Chr(34) & ")"

                                    .SetFormula(l_Rowi, 14, l_fml)


                                    .Cells(l_Rowi, 14).Locked = True

                                    ' Columns 15 to 17 carry the group key and data columns 10 and
                                    ' 2. Case 6 hides them, and Import5 reads them back, needing
                                    ' 15 and 16 non-empty. Column 18 mirrors the amount.
                                    .SetValue(l_Rowi, 15, l_Book.GetValue(l_Setrow, 6))
                                    .SetValue(l_Rowi, 16, l_Book.GetValue(l_Setrow, 10))
                                    .SetValue(l_Rowi, 17, l_Book.GetValue(l_Setrow, 2))
                                    .SetFormula(l_Rowi, 18, "O" & l_Rowi + 1)

                                    l_ItemNo = l_ItemNo + 1
                                End With
                            Else
                                l_Flg = 5
                                Exit Do
                            End If
                            ' Items take every second row, so from row 17 the fifteenth item is on
                            ' row 45 and l_Rowi ends at 47 when the page fills.
                            l_Rowi = l_Rowi + 2
                            l_Setrow4 = l_Setrow4 + 1
                            l_rowZeroFlg = l_rowZeroFlg + 1
                            If l_Setrow4 >= MaxPcnt Then
                                l_Flg = 5
                                Exit Do
                            End If
                        Loop
                    Else
                        log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod().Name)
                        Return (False)
                    End If

                Case 5

                    ' Looks at the row after l_Setrow. An item with the same group key continues
                    ' on a new page (case 1) two rows further down, at row 49 after a full first
                    ' page; anything else closes the sheet.
                    l_Setrow = l_Setrow + 1

                    Select Case CInt(l_Book.Cells(l_Setrow, 1).Value)
                        Case 1
                            If l_Strl <> l_Book.Cells(l_Setrow, 6).Value Then
                                l_Flg = 6
                            Else
                                l_Flg = 1
                                l_Rowi = l_Rowi + 2
                            End If
                            ' Put back so case 4's pre-increment lands on the same row; in the
                            ' Case Else branch l_Setrow stays one row further on.
                            l_Setrow = l_Setrow - 1

                        Case Else
                            l_Flg = 6
                    End Select

                Case 6
                    With l_Sheet
                        ' Columns 15 to 18 are hidden and printing stops at column 14, so the data
                        ' columns are neither shown nor printed. The print range spans every row,
                        ' including all continuation pages.
                        .Columns(15).Visible = False
                        .Columns(16).Visible = False
                        .Columns(17).Visible = False
                        .Columns(18).Visible = False

                        Dim newPrintInfo As New PrintInfo
                        With newPrintInfo
                            .ShowRowHeader = PrintHeader.Hide
                            .ShowColumnHeader = PrintHeader.Hide
                            .ShowGrid = False
                            .ColStart = 0
                            .ColEnd = 14
                            .RowStart = 0
                            .RowEnd = l_Sheet.RowCount - 1
                            .UseMax = True
                            .PrintType = PrintType.CellRange
                            .Orientation = PrintOrientation.Landscape
                            .ZoomFactor = 0.99
                        End With

                        .PrintInfo = newPrintInfo
                        .Protect = True


                    End With

                    ' An empty column 0 on the row after l_Setrow ends the export; any other value
                    ' starts a new sheet in case 0, which reuses l_Drow for its header.
                    If l_Book.Cells(l_Setrow + 1, 0).Value = "" Then

                        ' Each later sheet is unprotected while its two cells become formulas
                        ' reading the first sheet, then protected again.
                        l_FpSp.Sheets(0).Protect = True
                        For sc As Short = 1 To l_FpSp.Sheets.Count - 1
                            l_FpSp.Sheets(sc).Protect = False
                            l_FpSp.Sheets(sc).SetFormula(14, 14, "T('Requisition (1)'!O15)")
                            l_FpSp.Sheets(sc).SetFormula(47, 7, "'Requisition (1)'!H48")
                            l_FpSp.Sheets(sc).Protect = True
                        Next
                        ' Any existing output file is deleted first, because FileMode.CreateNew
                        ' fails when the file already exists.
                        If File.Exists(l_outFname) Then
                            File.Delete(l_outFname)
                        End If

                        Dim writeFs As New FileStream(l_outFname, FileMode.CreateNew, FileAccess.Write)
                        l_FpSp.SaveExcel(writeFs)
                        writeFs.Close()
                        writeFs.Dispose()

                        Exit Do
                    Else
                        l_Flg = 0
                        l_No = l_No + 1
                    End If

            End Select

        Loop

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return (True)
    End Function

End Module
