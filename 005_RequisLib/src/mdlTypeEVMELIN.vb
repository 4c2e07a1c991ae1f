' Moves requisition data between Excel workbooks and the first sheet of a Spread control. Import3
' copies cells from fixed positions in an external workbook's first sheet into p_Book's first
' sheet. Export3 reads that same layout back and writes one or more paginated, protected Excel
' files, using p_Book's second sheet as the page template. Both functions derive a department
' count from the last two characters of row 1, column 15, and that count picks which column group
' of quantities is read or written, so their column formulas must stay in step. Export3 is a state
' machine over t_Case that walks rows tagged L, H and item rows by the 0 or 1 in column 1. Option
' Compare Text makes every string comparison here case-insensitive.
Option Compare Text

Imports log4net
Imports System.IO
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Excel

Module mdlTypeEVMELIN
    ''' <summary>
    ''' Most item rows placed on one printed page; once t_CountH reaches it, Export3 starts a
    ''' continuation page. It is also used directly as column index 20 when the page formulas are
    ''' laid out.
    ''' </summary>
    Private Const MaxPcnt = 20
    ''' <summary>
    ''' Rows in one printed template page. Continuation pages are pasted from a block of this many
    ''' rows, and the final row cursor is rounded up to a multiple of it.
    ''' </summary>
    Private Const MaxRcnt = 60
    'MDI Main Must Using this Same
    Private ReadOnly log As ILog = log4net.LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' Returns False when the file is missing or OpenExcel fails, and True otherwise. It writes
    ''' into p_Book's first sheet without clearing it, so cells that are not overwritten keep their
    ''' earlier values.
    ''' </summary>
    Public Function Import3(ByVal p_Book As FarPoint.Win.Spread.FpSpread, p_Fname As String, _
                        ByVal p_DateFmt As String) As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", Reflection.MethodBase.GetCurrentMethod().Name)
        Dim oExlBook As New FarPoint.Win.Spread.FpSpread
        Dim stream As FileStream
        Dim oTgSheet As SheetView = Nothing, oSrcSheet As SheetView = Nothing
        Dim t_Cdate As String
        Dim i As Integer, j As Short, h As Integer
        Dim w_tDepCnt As Short
        Dim w_Substr As String

        If Not System.IO.File.Exists(p_Fname) Then
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, Reflection.MethodBase.GetCurrentMethod().Name)
            Return False
        End If

        ' The imported file's creation time, formatted with p_DateFmt, becomes the date stored at
        ' row 4, column 12.
        t_Cdate = Format(System.IO.File.GetCreationTime(p_Fname), p_DateFmt)
        stream = New FileStream(p_Fname, FileMode.Open, FileAccess.Read)
        ' The Finally block closes the file whichever way the Try exits; the cells read below come
        ' from oExlBook, not from the stream.
        Try
        'Open for Dest File
        If Not oExlBook.OpenExcel(stream, FarPoint.Excel.ExcelOpenFlags.NoFlagsSet) Then
            stream.Close()
            stream.Dispose()
            log.DebugFormat("[TRACE] Return {0} : {1}", 2, Reflection.MethodBase.GetCurrentMethod().Name)
            Return False
        End If
        Finally
        stream.Close()
        stream.Dispose()
        End Try

        oTgSheet = p_Book.Sheets.Item(0)
        oSrcSheet = oExlBook.Sheets.Item(0)
        With oTgSheet
            'Here Must Special Process
            .SetValue(1, 3, oSrcSheet.GetValue(4, 25))
            .SetValue(1, 11, oSrcSheet.GetValue(7, 12))
            .SetValue(1, 17, oSrcSheet.GetValue(8, 25))
            .SetValue(1, 15, oSrcSheet.GetValue(7, 25))

            ' -----------------------------------
            w_tDepCnt = 0 : w_Substr = CStr(.Cells(1, 15).Value)
            If w_Substr <> "" Then
                w_Substr = "  " + w_Substr ' add pre lastindex > 1
                w_tDepCnt = w_Substr.Substring(w_Substr.Length - 2)
            End If


            .SetValue(4, 3, oSrcSheet.GetValue(4, 25))
            .SetValue(4, 2, oSrcSheet.GetValue(5, 25))
            .SetValue(4, 12, t_Cdate)
            .SetValue(4, 13, "Headquarters")
            ' Each department owns three header columns starting at 18. With a count of 2 the
            ' values land in columns 21, 22 and 23, and a count of 0 writes none of them.
            If w_tDepCnt > 0 Then
                .SetValue(4, 18 + (w_tDepCnt - 1) * 3, oSrcSheet.GetValue(6, 25))
                .SetValue(4, 19 + (w_tDepCnt - 1) * 3, oSrcSheet.GetValue(12, 17))
                .SetValue(4, 20 + (w_tDepCnt - 1) * 3, oSrcSheet.GetValue(13, 17))
            End If
            ' i scans source rows from 16; h is the next free target row, starting at 7.
            i = 16 : h = 7
            Do While True
                ' The scan ends at the end of the source sheet, or at an E marker with no S marker
                ' in the next five rows.
                If i >= oSrcSheet.RowCount Then Exit Do
                ' A source row with both column 25 and column 26 filled becomes one item row,
                ' tagged H and 1, in the target sheet.
                If (DECODE_Str(oSrcSheet.Cells(i, 25).Value) <> "" And DECODE_Str(oSrcSheet.Cells(i, 26).Value) <> "") _
                Then
                    .SetValue(h, 0, "H")
                    .SetValue(h, 1, "1")
                    .SetValue(h, 3, oSrcSheet.GetValue(4, 25))
                    .SetValue(h, 4, oSrcSheet.GetValue(5, 25))
                    .SetValue(h, 2, oSrcSheet.GetValue(i, 27))
                    .SetValue(h, 6, oSrcSheet.GetValue(i, 25))
                    .SetValue(h, 10, oSrcSheet.GetValue(i, 26))
                    .SetValue(h, 27, oSrcSheet.GetValue(i, 15))
                    ' Each department owns two item columns starting at 35, so a count of 2 gives
                    ' column 37. With a count of 0 the expression gives column 33, which receives
                    ' 0.
                    If w_tDepCnt > 0 Then
                        .SetValue(h, 35 + (w_tDepCnt - 1) * 2, oSrcSheet.GetValue(i, 17))
                    Else
                        .SetValue(h, 35 + (w_tDepCnt - 1) * 2, 0)
                    End If

                    h += 1
                ElseIf DECODE_Str(oSrcSheet.Cells(i, 25).Value) = "E" Then
                    For j = 1 To 5
                        i += 1
                        If DECODE_Str(oSrcSheet.Cells(i, 25).Value) = "S" Then
                            Exit For
                        End If
                    Next j
                    ' If none of the five rows held S, i sits on the fifth row past the E and the
                    ' import stops there.
                    If DECODE_Str(oSrcSheet.Cells(i, 25).Value) <> "S" Then Exit Do
                End If
                i += 1
            Loop

        End With

        log.DebugFormat("[TRACE] END : {0}", Reflection.MethodBase.GetCurrentMethod().Name)

        Return True
    End Function

    ''' <summary>
    ''' Builds files named from p_outFname with -1, -2 and so on inserted before .xls, one per L
    ''' block in p_Book's first sheet. Returns False when a row expected to be an L or H header with
    ''' 0 in column 1 is something else; files already saved stay on disk.
    ''' </summary>
    Public Function Export3(ByVal p_Book As FarPoint.Win.Spread.FpSpread, _
                            p_outFname As String, _
                            ByVal p_DateFmt As String) As Boolean

        log.DebugFormat("[TRACE] BEGIN : {0}", Reflection.MethodBase.GetCurrentMethod().Name)
        Dim oSrcSheet1 As SheetView
        Dim oSrcSheet2 As SheetView

        Dim stream As FileStream
        Dim oExlBook As New FarPoint.Win.Spread.FpSpread
        Dim oTgSheet As SheetView = Nothing
        Dim t_filename As String = ""
        Dim t_Fcnt As Short
        Dim t_Substr As String

        Dim f_req_h As Integer
        Dim t_Mm As Integer
        Dim t_CountH As Short
        Dim Remark As String = ""
        Dim w_DepCnt As Short, w_NotCnt As Integer

        ' Cell type applied to the date cells of the output so they display with p_DateFmt.
        Dim g_Date As New GeneralCellType : g_Date.FormatString = p_DateFmt
        Dim tIdx As Integer

        oSrcSheet1 = p_Book.Sheets.Item(0)
        oSrcSheet2 = p_Book.Sheets.Item(1)

        ' t_Fcnt numbers the output files. f_req_h is the cursor into the source rows and starts
        ' at row 3, where the first L row is expected.
        t_Fcnt = 1 : f_req_h = 3
        ' t_Case drives the state machine: 0 starts a file, 2 writes the L header, 3 the H header
        ' and first items, 1 appends a continuation page, 4 adds items to it, 5 decides whether
        ' more items follow, and 6 saves the file.
        Dim t_Case As Byte = 0
        Do While True
            Select Case t_Case
                Case 0
                    ' Example: out.xls with t_Fcnt 2 becomes out-2.xls. A name without .xls is
                    ' used unchanged.
                    t_filename = Replace(p_outFname, ".xls", "-" + CStr(t_Fcnt) + ".xls")
                    ' The same oExlBook is reused for every file; each time it is cut back to one
                    ' sheet and refilled from the template.
                    oExlBook.Sheets.Count = 1
                    oTgSheet = oExlBook.Sheets.Item(0)

                    CopySheet(oSrcSheet2, oTgSheet)

                    Dim oNewSheet As SheetView : oNewSheet = oTgSheet
                    tIdx = 0
                    oNewSheet.SetValue(tIdx + 0, 21, m_Company)

                    ' tIdx is the row cursor in the output sheet; the first page's header block
                    ' begins at row 4.
                    tIdx = 4
                    oNewSheet.SheetName = "Requisition"
                    oNewSheet.SetValue(tIdx + 0, 25, oSrcSheet1.GetValue(1, 3))
                    Remark = CStr(oSrcSheet1.GetValue(1, 15))
                    oNewSheet.SetValue(tIdx + 3, 25, Remark)
                    oNewSheet.SetValue(tIdx - 3, 7, oSrcSheet1.GetValue(1, 16)) ' Dep Count String Add

                    ' -----------------------------------
                    w_DepCnt = 0 : t_Substr = Remark
                    If t_Substr <> "" Then
                        t_Substr = "  " + t_Substr ' add pre lastindex > 1
                        w_DepCnt = CInt(t_Substr.Substring(t_Substr.Length - 2, 2))
                    End If

                    oNewSheet.SetValue(tIdx + 4, 25, oSrcSheet1.GetValue(1, 14))
                    oNewSheet.SetValue(tIdx + 3, 4, oSrcSheet1.GetValue(1, 4))
                    oNewSheet.SetValue(tIdx + 3, 12, oSrcSheet1.GetValue(1, 11))

                    oNewSheet = Nothing
                    t_Case = 2
                    Continue Do

                ' Continuation page, entered from state 5 with tIdx on the first row of a new
                ' page. After a full first page that row is 60: the items end at 56, plus 4.
                Case 1
                    With oTgSheet
                        'Set Second Page
                        oSrcSheet2.ClipboardCopy(New FarPoint.Win.Spread.Model.CellRange(0, 0, MaxRcnt, 25), ClipboardCopyOptions.All)
                        .SetActiveCell(tIdx, 0)
                        .ClipboardPaste(ClipboardPasteOptions.All)
                        .ClearSelection()
                        Dim tr As Short
                        For tr = 0 To MaxRcnt - 1
                            .Rows.Item(tIdx + tr).Height = .Rows.Item(tr).Height
                        Next tr

                        .SetRowPageBreak(tIdx, True)
                        ' T() formulas that point at first-page cells (V1, B1 to B4, H2 and the
                        ' rest) repeat the first page's header text here. Because Protect is set
                        ' before saving, the locked cells stay read-only.
                        .SetFormula(tIdx + 0, 21, "T(V1)")
                        .Cells(tIdx + 0, 21).Locked = True

                        .SetFormula(tIdx + 0, 1, "T(B1)")
                        .Cells(tIdx + 0, 1).Locked = True

                        .SetFormula(tIdx + 1, 1, "T(B2)")
                        .Cells(tIdx + 1, 1).Locked = True

                        .SetFormula(tIdx + 2, 1, "T(B3)")
                        .Cells(tIdx + 2, 1).Locked = True

                        .SetFormula(tIdx + 3, 1, "T(B4)")
                        .Cells(tIdx + 3, 1).Locked = True


                        .SetFormula(tIdx + 1, 7, "T(H2)")
                        .Cells(tIdx + 4, 7).Locked = True

                        .SetValue(tIdx + 4, 25, oSrcSheet1.GetValue(1, 3))

                        tIdx += 5
                        'Line Clear Code-
                        .SetFormula(tIdx + 0, 1, "T(B6)")
                        .Cells(tIdx + 0, 1).Locked = True
                        .SetFormula(tIdx + 0, 4, "T(E6)")
                        .Cells(tIdx + 0, 4).Locked = True
                        .SetFormula(tIdx + 0, MaxPcnt, "T(U6)")
                        .Cells(tIdx + 0, MaxPcnt).Locked = True

                        .SetFormula(tIdx + 2, 4, "T(E8)")
                        .Cells(tIdx + 2, 4).Locked = True
                        .SetFormula(tIdx + 2, 12, "T(M8)")
                        .Cells(tIdx + 2, 12).Locked = True
                        ' P8 and P9 are referenced without T() so the dates stay values and
                        ' display through g_Date.
                        .SetFormula(tIdx + 2, 15, "P8")
                        .Cells(tIdx + 2, 15).CellType = g_Date
                        .Cells(tIdx + 2, 15).Locked = True

                        .SetFormula(tIdx + 2, 22, "T(W8)")
                        .Cells(tIdx + 2, 22).Locked = True
                        .SetFormula(tIdx + 2, 24, "T(Y8)")
                        .Cells(tIdx + 2, 24).Locked = True

                        .SetFormula(tIdx + 3, 3, "T(D9)")
                        .Cells(tIdx + 3, 3).Locked = True
                        .SetFormula(tIdx + 3, 7, "T(H9)")
                        .Cells(tIdx + 3, 7).Locked = True
                        .SetFormula(tIdx + 3, 12, "T(M9)")
                        .Cells(tIdx + 3, 12).Locked = True
                        .SetFormula(tIdx + 3, 15, "P9")
                        .Cells(tIdx + 3, 15).CellType = g_Date
                        .Cells(tIdx + 3, 15).Locked = True

                        .SetFormula(tIdx + 5, 2, "T(C11)")
                        .Cells(tIdx + 5, 2).Locked = True

                        .SetFormula(tIdx + 4, 12, "T(M10)")
                        .Cells(tIdx + 4, 12).Locked = True

                        .SetFormula(tIdx + 5, 12, "T(M11)")
                        .Cells(tIdx + 5, 12).Locked = True

                        .SetFormula(tIdx + 6, 12, "T(M12)")
                        .Cells(tIdx + 6, 12).Locked = True

                        .SetFormula(tIdx + 7, 12, "T(M13)")
                        .Cells(tIdx + 7, 12).Locked = True


                        .SetFormula(tIdx + 5, 22, "T(W11)")
                        .Cells(tIdx + 5, 22).Locked = True
                        .Cells(tIdx + 8, 17).CellType = New GeneralCellType
                        .SetFormula(tIdx + 8, 17, "T(R14)")
                        .Cells(tIdx + 8, 17).Locked = True
                        .SetFormula(tIdx + 7, 17, "R13")
                        .Cells(tIdx + 7, 17).Locked = True

                        ' Overwritten by the department-specific column when the count is above 0.
                        .SetValue(tIdx + 1, 25, oSrcSheet1.GetValue(t_Mm, 2))

                        If w_DepCnt > 0 Then
                            .SetValue(tIdx + 1, 25, oSrcSheet1.GetValue(t_Mm, 18 + (w_DepCnt - 1) * 3))
                        End If

                    End With

                    t_CountH = 0

                    t_Case = 4

                    ' tIdx advances by 5 and then 11, so item rows start 16 rows below the page
                    ' top. This matches the first page, where 4 + 12 = 16.
                    tIdx += 11
                    Continue Do

                ' Requires the current row to be an L row with 0 in column 1. The row after it,
                ' t_Mm, holds the requisition header values.
                Case 2
                    If oSrcSheet1.Cells(f_req_h, 0).Value = "L" And oSrcSheet1.Cells(f_req_h, 1).Value = 0 Then
                        f_req_h += 1
                        t_Mm = f_req_h
                        With oTgSheet
                            ' A true value in column 17 marks the upper box; anything else marks
                            ' the lower box.
                            If oSrcSheet1.Cells(t_Mm, 17).Value = True Then
                                .SetValue(tIdx + 0, 1, "X")
                            Else
                                .SetValue(tIdx + 1, 1, "X")
                            End If

                            If oSrcSheet1.Cells(t_Mm, 16).Value = True Then
                                .SetValue(tIdx + 1, 20, "X")
                            End If

                            ' A DBNull date is replaced by ten spaces so the cell still receives
                            ' text.
                            Remark = CStr(IIf(IsDBNull(oSrcSheet1.Cells(t_Mm, 8).Value), _
                                          "          ", oSrcSheet1.Cells(t_Mm, 8).Value))
                            .SetValue(tIdx + 3, 15, Remark)
                            .Cells(tIdx + 3, 15).CellType = g_Date

                            .SetValue(tIdx + 3, 22, oSrcSheet1.GetValue(t_Mm, 4))

                            ' Reference prefix made of the header code, -SP, the last digit of the
                            ' current year and a dash. For example, code AB in a year ending in 6
                            ' gives AB-SP6-.
                            .SetValue(tIdx + 4, 3, oSrcSheet1.GetValue(1, 14) & "-SP" & Format(Now, "yyyy").Substring(3, 1) & "-")
                            .SetValue(tIdx + 4, 12, oSrcSheet1.GetValue(t_Mm, 7))
                            Remark = CStr(IIf(IsDBNull(oSrcSheet1.Cells(t_Mm, 5).Value), _
                                          "          ", oSrcSheet1.Cells(t_Mm, 5).Value))
                            .SetValue(tIdx + 4, 15, Remark)
                            .Cells(tIdx + 4, 15).CellType = g_Date

                            .SetValue(tIdx + 4, 25, oSrcSheet1.GetValue(t_Mm, 2))
                            ' The department count selects columns 18, 19 and 20, shifted by 3 per
                            ' department, which are the same columns Import3 writes.
                            If w_DepCnt > 0 Then
                                .SetValue(tIdx + 2, 25, oSrcSheet1.GetValue(t_Mm, 18 + (w_DepCnt - 1) * 3))
                                .SetValue(tIdx + 8, 17, oSrcSheet1.GetValue(t_Mm, 19 + (w_DepCnt - 1) * 3))
                                .SetValue(tIdx + 9, 17, oSrcSheet1.GetValue(t_Mm, 20 + (w_DepCnt - 1) * 3))
                            End If

                        End With

                        ' Steps over the header row and one following row; the row after that must
                        ' be the H row.
                        f_req_h += 2
                        t_CountH = 0
                        w_NotCnt = 0
                        t_Case = 3
                        tIdx += 12
                    Else
                        log.DebugFormat("[TRACE] Return {0} : {1}", 1, Reflection.MethodBase.GetCurrentMethod().Name)
                        Return False
                    End If
                    Continue Do

                Case 3

                    ' Requires an H row with 0 in column 1; the item rows follow it.
                    If oSrcSheet1.Cells(f_req_h, 0).Value = "H" And oSrcSheet1.Cells(f_req_h, 1).Value = 0 Then

' Reached again by GoTo for each further item on the first page. Each pass moves f_req_h to the
' next row, and the loop leaves on the first row whose column 1 is not 1.
Case3At3:
                        f_req_h += 1
                        If oSrcSheet1.Cells(f_req_h, 1).Value <> 1 Then
                            f_req_h += 1
                            t_Case = 5
                            Continue Do
                        End If

                        With oTgSheet

                            ' Group-level fields are taken from the first item only and written
                            ' into header rows above the item area.
                            If t_CountH = 0 Then
                                .SetValue(tIdx - 6, 2, oSrcSheet1.GetValue(f_req_h, 7))
                                ' Three spaces are appended so that Substring(0, 3) never runs
                                ' past the end: "A" yields "A  ". The result is prefixed with
                                ' column 15 of the t_Mm row, or replaced by three spaces when that
                                ' cell is empty.
                                Remark = oSrcSheet1.Cells(f_req_h, 6).Value & _
                                       "   "
                                Remark = CStr(IIf(oSrcSheet1.Cells(t_Mm, 15).Value = "", _
                                        "   ", oSrcSheet1.Cells(t_Mm, 15).Value & "-" & Remark.Substring(0, 3)))
                                .SetValue(tIdx - 8, 7, Remark)

                                .SetValue(tIdx - 7, 12, oSrcSheet1.GetValue(f_req_h, 31))

                                .SetValue(tIdx - 5, 12, oSrcSheet1.GetValue(f_req_h, 8))
                                .SetValue(tIdx - 6, 22, oSrcSheet1.GetValue(f_req_h, 18))
                            End If
                            ' Column 0 gets a running item number that continues across all pages
                            ' of the file.
                            .SetValue(tIdx + 0, 0, w_NotCnt + 1)
                            .SetValue(tIdx + 0, 1, oSrcSheet1.GetValue(f_req_h, 11))

                            .SetValue(tIdx + 0, 8, oSrcSheet1.GetValue(f_req_h, 13))
                            .SetValue(tIdx + 0, 9, oSrcSheet1.GetValue(f_req_h, 14))

                            .SetValue(tIdx + 0, 10, oSrcSheet1.GetValue(f_req_h, 23))
                            .SetValue(tIdx + 0, 12, oSrcSheet1.GetValue(f_req_h, 22))
                            .SetValue(tIdx + 0, 13, oSrcSheet1.GetValue(f_req_h, 20))

                            .SetValue(tIdx + 0, 14, oSrcSheet1.GetValue(f_req_h, 26))
                            .SetValue(tIdx + 0, 15, oSrcSheet1.GetValue(f_req_h, 27))
                            .SetValue(tIdx + 0, 16, oSrcSheet1.GetValue(f_req_h, 19))

                            ' Column 35, shifted by 2 per department, matches Import3's item
                            ' columns; 0 is written when there is no department count.
                            If w_DepCnt > 0 Then
                                .SetValue(tIdx + 0, 17, oSrcSheet1.GetValue(f_req_h, 35 + (w_DepCnt - 1) * 2))
                            Else
                                .SetValue(tIdx + 0, 17, 0)
                            End If

                            ' Amount formula using one-based row numbers. At tIdx 16 it reads
                            ' IF(AND(ISNUMBER(P17),ISNUMBER(R17)),P17*R17,"") and shows empty text
                            ' unless both cells are numbers.
                            .SetFormula(tIdx + 0, 18, _
                                        "IF(AND(ISNUMBER(P" & (tIdx + 1) & "),ISNUMBER(R" & (tIdx + 1) & ")),P" & (tIdx + 1) _
                                        & "*R" & (tIdx + 1) & ",""""" & ")")
                            .Cells(tIdx + 0, 18).Locked = True
                            .SetValue(tIdx + 0, 22, oSrcSheet1.GetValue(f_req_h, 28))
                            .SetValue(tIdx + 0, 25, oSrcSheet1.GetValue(f_req_h, 6))
                            .SetValue(tIdx + 0, 26, oSrcSheet1.GetValue(f_req_h, 10))
                            .SetValue(tIdx + 0, 27, oSrcSheet1.GetValue(f_req_h, 2))

                        End With
                        ' Items occupy every second row.
                        tIdx += 2

                        t_CountH += 1
                        w_NotCnt += 1
                        ' After 20 items (rows 16 to 54 on the first page), tIdx is 56 and control
                        ' passes to state 5, which decides on a continuation page.
                        If t_CountH < MaxPcnt Then
                            GoTo Case3At3
                        End If
                        t_Case = 5

                    Else
                        log.DebugFormat("[TRACE] Return {0} : {1}", 2, Reflection.MethodBase.GetCurrentMethod().Name)
                        Return False
                    End If
                    Continue Do

                Case 4
                    GoTo L1

                ' Checks the next row: a 1 in column 1 means more items follow, so a new page is
                ' started; any other value ends the file.
                Case 5
                    f_req_h += 1
                    Select Case oSrcSheet1.Cells(f_req_h, 1).Value
                        Case 1
                            ' 56 + 4 = 60, the first row of the second page.
                            tIdx += 4 ' The Word Data Only(Not Export)
                            ' Steps back so that the continuation page starts with this item.
                            f_req_h -= 1
                            t_Case = 1
                        Case Else
                            t_Case = 6
                    End Select
                    Continue Do

                Case 6
                    GoTo L0

                Case Else
                    Continue Do

            End Select

' Item loop for continuation pages: the same item layout as state 3, without the group fields. It
' stops after MaxPcnt items or at the first row whose column 1 is not 1, and both exits go through
' state 5.
L1:
            While True
                f_req_h += 1
                If oSrcSheet1.Cells(f_req_h, 1).Value = 1 Then

                    With oTgSheet

                        .SetValue(tIdx + 0, 0, w_NotCnt + 1)
                        .SetValue(tIdx + 0, 1, oSrcSheet1.GetValue(f_req_h, 11))

                        .SetValue(tIdx + 0, 8, oSrcSheet1.GetValue(f_req_h, 13))
                        .SetValue(tIdx + 0, 9, oSrcSheet1.GetValue(f_req_h, 14))

                        .SetValue(tIdx + 0, 10, oSrcSheet1.GetValue(f_req_h, 23))
                        .SetValue(tIdx + 0, 12, oSrcSheet1.GetValue(f_req_h, 22))
                        .SetValue(tIdx + 0, 13, oSrcSheet1.GetValue(f_req_h, 20))
                        .SetValue(tIdx + 0, 14, oSrcSheet1.GetValue(f_req_h, 26))
                        .SetValue(tIdx + 0, 15, oSrcSheet1.GetValue(f_req_h, 27))
                        .SetValue(tIdx + 0, 16, oSrcSheet1.GetValue(f_req_h, 19))

                        If w_DepCnt > 0 Then
                            .SetValue(tIdx + 0, 17, oSrcSheet1.GetValue(f_req_h, 35 + (w_DepCnt - 1) * 2))
                        Else
                            .SetValue(tIdx + 0, 17, 0)
                        End If

                        .SetFormula(tIdx + 0, 18, _
                                    "IF(AND(ISNUMBER(P" & (tIdx + 1) & "),ISNUMBER(R" & (tIdx + 1) & ")),P" & (tIdx + 1) _
                                    & "*R" & (tIdx + 1) & ",""""" & ")")
                        .Cells(tIdx + 0, 18).Locked = True
                        .SetValue(tIdx + 0, 22, oSrcSheet1.GetValue(f_req_h, 28))
                        .SetValue(tIdx + 0, 25, oSrcSheet1.GetValue(f_req_h, 6))
                        .SetValue(tIdx + 0, 26, oSrcSheet1.GetValue(f_req_h, 10))
                        .SetValue(tIdx + 0, 27, oSrcSheet1.GetValue(f_req_h, 2))

                    End With

                    tIdx += 2

                    t_CountH += 1
                    w_NotCnt += 1
                    If t_CountH >= MaxPcnt Then
                        t_Case = 5
                        Exit While
                    End If
                Else
                    ' The non-item row is stepped over before state 5 reads the next row.
                    f_req_h += 1
                    t_Case = 5
                    Exit While
                End If
            End While
            Continue Do
L0:
            ' Rounds tIdx up to a whole number of pages: 56 becomes 60, and 120 stays 120.
            tIdx = (tIdx \ MaxRcnt + IIf((tIdx Mod MaxRcnt) <> 0, 1, 0)) * MaxRcnt

            With oTgSheet
                ' Columns 25 to 27 hold raw source values written with each item and are hidden.
                ' Printing is limited to columns 0 to 24.
                .Columns(25).Visible = False
                .Columns(26).Visible = False
                .Columns(27).Visible = False
                .Columns(52).Visible = False

                Dim sprtPnfo As New PrintInfo
                With sprtPnfo
                    .ShowRowHeader = PrintHeader.Hide
                    .ShowColumnHeader = PrintHeader.Hide
                    .ShowGrid = False
                    .ColStart = 0
                    .ColEnd = 24
                    .RowStart = 0
                    .RowEnd = oTgSheet.RowCount - 1
                    .UseMax = True
                    .PrintType = PrintType.CellRange
                    .Orientation = PrintOrientation.Landscape
                    .ZoomFactor = 0.68F
                End With
                .PrintInfo = sprtPnfo
                ' Protection makes the Locked flags set above take effect in the saved sheet.
                .Protect = True

            End With

            ' Any existing file is deleted first, because FileMode.CreateNew fails when the file
            ' already exists.
            If System.IO.File.Exists(t_filename) Then
                System.IO.File.Delete(t_filename)
            End If

            stream = New FileStream(t_filename, FileMode.CreateNew, FileAccess.Write)
            oExlBook.SaveExcel(stream, FarPoint.Excel.ExcelSaveFlags.NoFlagsSet)
            stream.Close()
            stream.Dispose()
            ' An empty column 0 in the row after the cursor ends the export. Otherwise the next L
            ' block goes into a new file numbered one higher.
            If oSrcSheet1.Cells(f_req_h + 1, 0).Value = "" Then
                Exit Do
            End If
            t_Case = 0
            t_Fcnt += 1
        Loop

        log.DebugFormat("[TRACE] END : {0}", Reflection.MethodBase.GetCurrentMethod().Name)
        Return True
    End Function

End Module
