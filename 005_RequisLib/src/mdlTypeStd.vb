' Moves requisition data between Spread workbooks and Excel files. Import1 opens an Excel file in
' a temporary Spread control and copies its header cells and item rows into the first sheet of the
' given book, marking each item row with "H" and "1". Export1 reads marker rows on that first
' sheet: "L" for groups, "H" for headers, and items that have 1 in column 1. It fills copies of
' the second sheet page by page and saves one numbered .xls file per group. Both methods depend on
' fixed row and column positions, and Option Compare Text makes the marker comparisons
' case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Excel
Imports log4net
Imports System.Reflection

Module mdlTypeStd
    ''' <summary>
    ''' The most lines (items, category headings and blank separators) placed on one printed page.
    ''' It is also the count of row numbers written down column 0 of each continuation page.
    ''' </summary>
    Private Const MaxPcnt As Integer = 65
    ''' <summary>
    ''' Height in rows of one printed page taken from the template: a full page is 9 header rows,
    ''' MaxPcnt lines and 4 trailing rows, 9 + 65 + 4 = 78.
    ''' </summary>
    Private Const MaxRcnt As Integer = 78

    Private ReadOnly log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' Returns False when the file does not exist or OpenExcel fails. Otherwise it writes into the
    ''' first sheet of p_Book and returns True.
    ''' </summary>
    Public Function Import1(ByVal p_Book As FpSpread, ByVal p_Fname As String, ByVal p_DateFmt As String) As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", CStr(MethodBase.GetCurrentMethod().Name))

        If Not System.IO.File.Exists(p_Fname) Then
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, CStr(MethodBase.GetCurrentMethod().Name))
            Return False
        End If

        Dim XLS As New FpSpread
        Dim Ssht As SheetView = Nothing
        Dim Dsht As SheetView = Nothing
        Dim p, q As Long
        Dim sFdate As String

        ' The source file's creation time, formatted with the caller's pattern, is later written
        ' as text to cell (4,12).
        sFdate = Format(System.IO.File.GetCreationTime(p_Fname), p_DateFmt)

        Dim fs As New System.IO.FileStream(p_Fname, System.IO.FileMode.Open, System.IO.FileAccess.Read)
        ' The stream is only needed while OpenExcel reads it. The Finally block closes it on both
        ' outcomes, so every later read comes from the in-memory XLS control.
        Try
        If XLS.OpenExcel(fs, ExcelOpenFlags.NoFlagsSet) = False Then
            fs.Close()
            fs.Dispose()
            log.DebugFormat("[TRACE] Return {0} : {1}", 2, CStr(MethodBase.GetCurrentMethod().Name))
            Return False
        End If
        Finally
        fs.Close()
        fs.Dispose()
        End Try

        ' Here Ssht is the caller's sheet being written and Dsht is the imported sheet being read.
        Ssht = p_Book.Sheets(0)
        Dsht = XLS.Sheets(0)

        'Összesítés
        With Ssht
            ' The same source cell (3,9) is copied to both (1,3) and (4,3). Cells (1,15) to (1,17)
            ' are the ones Export1 copies into rows 5 to 7 of column 10 of each output file.
            .SetValue(1, 3, Dsht.GetValue(3, 9))
            .SetValue(1, 11, Dsht.GetValue(4, 5))
            .SetValue(4, 3, Dsht.GetValue(3, 9))
            .SetValue(4, 2, Dsht.GetValue(2, 9))
            .SetValue(4, 12, sFdate)
            .SetValue(4, 13, "Headquarters")
            .SetValue(1, 15, Dsht.GetValue(5, 10))
            .SetValue(1, 16, Dsht.GetValue(6, 10))
            .SetValue(1, 17, Dsht.GetValue(7, 10))

            ' p walks source rows from row 9, and q is the next target row, starting at 7.
            p = 9 : q = 7

            While True
                If p >= Dsht.RowCount Then Exit While
                ' An item needs both column 9 and column 10 to be non-empty. A row with "E" in
                ' column 9 and something in column 10 is therefore taken as an item, not an end
                ' marker.
                If DECODE_Str(Dsht.Cells(p, 9).Value) <> "" _
                    And DECODE_Str(Dsht.Cells(p, 10).Value) <> "" Then

                    .SetValue(q, 0, "H")
                    ' Column 1 gets 1, the value Export1 tests to recognise item rows. Every item
                    ' also repeats the header values from (3,9) and (2,9).
                    .SetValue(q, 1, "1")

                    .SetValue(q, 3, Dsht.GetValue(3, 9))
                    .SetValue(q, 4, Dsht.GetValue(2, 9))

                    ' Source columns 11, 9, 10 and 8 go to target columns 2, 6, 10 and 27.
                    .SetValue(q, 2, Dsht.GetValue(p, 11))
                    .SetValue(q, 6, Dsht.GetValue(p, 9))
                    .SetValue(q, 10, Dsht.GetValue(p, 10))

                    .SetValue(q, 27, Dsht.GetValue(p, 8))

                    q = q + 1
                ElseIf DECODE_Str(Dsht.Cells(p, 9).Value) = "E" Then
                    ' After an "E" row, look up to five rows ahead for an "S" row. If one is
                    ' found, scanning resumes after it. If none is found, the loop ends here; it
                    ' also ends at the end of the sheet.
                    For I As Short = 1 To 5
                        ' Rows passed over during this look-ahead are never tested as items.
                        p = p + 1
                        If DECODE_Str(Dsht.Cells(p, 9).Value) = "S" Then
                            Exit For
                        End If
                    Next

                    If DECODE_Str(Dsht.Cells(p, 9).Value) <> "S" Then
                        Exit While
                    End If
                End If
                ' Runs for item rows and for skipped rows alike, so blank rows, or rows with only
                ' one of columns 9 and 10 filled, are simply passed over.
                p = p + 1
            End While
        End With


        'Kikapcsolunk
        XLS.Dispose()

        log.DebugFormat("[TRACE] END : {0}", CStr(MethodBase.GetCurrentMethod().Name))

        ' Returns True even when no item rows were found.
        Return True
    End Function


    ''' <summary>
    ''' Returns True when the data ends cleanly. It returns False when an expected "L" or "H" row is
    ''' missing; files already saved for earlier groups stay on disk in that case.
    ''' </summary>
    Public Function Export1(ByVal p_Book As FpSpread, ByVal p_outFname As String, ByVal p_DateFmt As String) As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", CStr(MethodBase.GetCurrentMethod().Name))

        ' Dsht is the data sheet and Psht is the page template. Ssht is the single sheet of the
        ' output workbook being built.
        Dim Dsht As SheetView = p_Book.Sheets(0)
        Dim Psht As SheetView = p_Book.Sheets(1)

        Dim XLS As New FpSpread
        Dim Ssht As SheetView = Nothing

        Dim sOutFileName As String = ""


        Dim I As Short
        Dim p As Integer
        Dim t As Integer
        Dim l As Short
        Dim m As Integer
        Dim n As Short
        Dim o As Integer
        Dim q As Integer
        Dim r As Byte

        Dim str9 As String
        Dim str10 As String
        Dim sCategory As String = ""
        Dim fntTmp As System.Drawing.Font

        Dim typGen As New FarPoint.Win.Spread.CellType.GeneralCellType
        ' Applied to each page's date cell so its value shows in the caller's date pattern.
        typGen.FormatString = p_DateFmt

        ' The first "L" row must be at row 3, and r = 0 starts a new output file.
        I = 1 : m = 3 : r = 0
        ' Each pass runs one state: 0 new file, 2 group header, 3 first items after an "H" row, 4
        ' items on a continuation page, 5 page-end decision, 1 new page, 6 save. The loop ends
        ' only through state 6 or a Return False.
        Do
            Select Case r
                Case 0
                    ' For p_outFname "req.xls" and I = 2 this gives "req-2.xls". The match ignores
                    ' case, and every ".xls" occurrence is replaced.
                    sOutFileName = Replace(p_outFname _
                                            , ".xls", "-" & CStr(I) & ".xls" _
                                            , 1, -1, CompareMethod.Text)

                    ' The same XLS control is reused for every file, so the sheet count is reset
                    ' and the template copied again before each group.
                    XLS.Sheets.Count = 1
                    Ssht = XLS.Sheets(0)

                    CopySheet(Psht, Ssht)

                    With Ssht

                        t = 0
                        .SheetName = "Requisition"

                        ' These are fixed first-page header and footer positions. State 1 writes
                        ' the same fields at matching offsets on later pages, and the footer row
                        ' 75 lies inside the 78-row page.
                        .SetValue(t + 3, 9, Dsht.GetValue(1, 3))
                        .SetValue(t + 3, 5, Dsht.GetValue(1, 4))

                        .SetValue(t + 4, 5, Dsht.GetValue(1, 11))

                        .SetValue(t + 75, 1, Dsht.GetValue(1, 12))
                        .SetValue(t + 75, 5, Dsht.GetValue(1, 13))


                    End With 'Ssht

                    ' t = 9 is the first item row of page one, and state 2 fills the group's own
                    ' header fields next.
                    r = 2 : t = 9

                Case 1
                    With Ssht

                        ' Copies the template's first 78 rows and ten columns through the
                        ' clipboard and pastes them at row t, which state 5 has moved to the start
                        ' of the new page.
                        Psht.ClipboardCopy(New CellRange(0, 0, MaxRcnt, 10), ClipboardCopyOptions.All)
                        .SetActiveCell(t, 0)
                        .ClipboardPaste(ClipboardPasteOptions.All)


                        .ClearSelection()


                        ' Each pasted row takes the height of the matching first-page row, so
                        ' every page has the same layout.
                        For l = 0 To MaxRcnt - 1
                            .Rows.Item(t + l).Height = .Rows.Item(l).Height
                        Next

                        ' Makes the new page start on a new printed sheet.
                        .SetRowPageBreak(t, True)

                        ' After t + 2, the offsets t+1, t+2 and t+73 equal page offsets 3, 4 and
                        ' 75, the rows states 0 and 2 use on page one.
                        t = t + 2

                        .SetValue(t + 1, 5, Dsht.GetValue(1, 4))

                        .SetValue(t + 2, 5, Dsht.GetValue(1, 11))

                        .SetValue(t + 73, 1, Dsht.GetValue(1, 12))
                        .SetValue(t + 73, 5, Dsht.GetValue(1, 13))


                        .SetValue(t + 2, 2, Dsht.GetValue(p, 7))
                        ' A missing start or end date becomes ten spaces, which keeps the " - "
                        ' separator in place. Both dates come from the group's detail row p.
                        str9 = IIf(IsDBNull(Dsht.GetValue(p, 5)), "          ", Format(Dsht.GetValue(p, 5), p_DateFmt))
                        str10 = IIf(IsDBNull(Dsht.GetValue(p, 6)), "          ", Format(Dsht.GetValue(p, 6), p_DateFmt))
                        .SetValue(t + 3, 2, str9 & " - " & str10)
                        .SetValue(t + 0, 5, Dsht.GetValue(p, 4))
                        .SetValue(t + 0, 9, Dsht.GetValue(p, 2))

                        .SetValue(t + 3, 5, Dsht.GetValue(p, 8))
                        .Cells(t + 3, 5).CellType = typGen

                    End With 'Ssht

                    n = 0
                    ' t + 7 puts the first item at page offset 9, as on page one, and r = 4
                    ' continues the items without another "H" row.
                    r = 4 : t = t + 7

                    ' Numbers column 0 from o + 1 to o + MaxPcnt; with o = 65 the page shows 66 to
                    ' 130.
                    For q = 1 To MaxPcnt
                        Ssht.SetValue(t + q - 1, 0, q + o)
                    Next

                    ' Clearing the category forces a heading at the top of the new page even when
                    ' the category is unchanged.
                    sCategory = ""
                Case 2

                    ' Row m must have "L" in column 0 and 0 in column 1. The group's detail data
                    ' is read from the next row, p = m + 1.
                    If Dsht.Cells(m, 0).Value = "L" And Dsht.Cells(m, 1).Value = 0 Then
                        m = m + 1
                        p = m

                        With Ssht
                            .SetValue(4, 2, Dsht.GetValue(p, 7))
                            str9 = IIf(IsDBNull(Dsht.GetValue(p, 5)), "          ", Format(Dsht.GetValue(p, 5), p_DateFmt))
                            str10 = IIf(IsDBNull(Dsht.GetValue(p, 6)), "          ", Format(Dsht.GetValue(p, 6), p_DateFmt))
                            .SetValue(5, 2, str9 & " - " & str10)
                            .SetValue(2, 5, Dsht.GetValue(p, 4))
                            .SetValue(2, 9, Dsht.GetValue(p, 2))

                            .SetValue(5, 5, Dsht.GetValue(p, 8))
                            .Cells(5, 5).CellType = typGen
                            .SetValue(5, 10, Dsht.GetValue(1, 15))
                            .SetValue(6, 10, Dsht.GetValue(1, 16))
                            .SetValue(7, 10, Dsht.GetValue(1, 17))

                        End With 'Ssht

                        ' m + 2 leaves one row unread after the detail row, so the "H" row is
                        ' expected three rows below the "L" row. n and o restart for the new file.
                        m = m + 2 : n = 0 : o = 0
                        r = 3 : sCategory = ""

                    Else
                        log.DebugFormat("[TRACE] Return {0} : {1}", 1, CStr(MethodBase.GetCurrentMethod().Name))
                        Return False

                    End If

                    'Objektivált csoportra állunk
                Case 3
                    ' Only the first block of a group needs this "H" row; later pages enter state
                    ' 4 directly.
                    If Dsht.Cells(m, 0).Value = "H" And Dsht.Cells(m, 1).Value = 0 Then

                        With Ssht

                            ' Reads item rows, those with 1 in column 1, one by one. The first row
                            ' with another value ends the items and passes control to state 5.
                            Do
                                m = m + 1
                                If Dsht.Cells(m, 1).Value = 1 Then

                                    ' A change in column 6 starts a category, and a blank line
                                    ' separates it from earlier lines. If 2 or fewer lines remain,
                                    ' the row is put back (m - 1) and the page is ended. Example:
                                    ' at n = 63, 65 - 63 = 2, so the heading moves to the next
                                    ' page.
                                    If sCategory <> Dsht.Cells(m, 6).Value Then

                                        If n <> 0 Then
                                            If MaxPcnt - n <= 2 Then
                                                m = m - 1
                                                r = 5
                                                Exit Do
                                            Else
                                                t = t + 1
                                                n = n + 1
                                            End If
                                        End If

                                        ' The heading cell gets a bold copy of its current font.
                                        ' The heading text joins columns 7, 67 and 68 with two
                                        ' spaces.
                                        fntTmp = .Cells(t, 1).Font
                                        .Cells(t, 1).Font = New System.Drawing.Font(fntTmp.FontFamily, fntTmp.Size, System.Drawing.FontStyle.Bold)

                                        .SetValue(t, 1, Dsht.GetValue(m, 7) & "  " &
                                                  Dsht.GetValue(m, 67) & "  " &
                                                  Dsht.GetValue(m, 68))

                                        t = t + 1
                                        n = n + 1
                                        o = o + 1

                                    End If

                                    sCategory = Dsht.GetValue(m, 6)

                                    ' Data column 26 is written to both output columns 7 and 8.
                                    ' Output columns 9 to 11 receive values that state 6 hides
                                    ' before saving.
                                    .SetValue(t, 1, Dsht.GetValue(m, 11))
                                    .SetValue(t, 4, Dsht.GetValue(m, 12))
                                    .SetValue(t, 6, Dsht.GetValue(m, 23))
                                    .SetValue(t, 7, Dsht.GetValue(m, 26))
                                    .SetValue(t, 8, Dsht.GetValue(m, 26))

                                    .SetValue(t, 9, Dsht.GetValue(m, 6))
                                    .SetValue(t, 10, Dsht.GetValue(m, 10))
                                    .SetValue(t, 11, Dsht.GetValue(m, 2))

                                    t = t + 1
                                    n = n + 1
                                    o = o + 1

                                    ' A full page hands over to state 5, which chooses between a
                                    ' new page and saving.
                                    If n >= MaxPcnt Then
                                        r = 5
                                        Exit Do
                                    End If

                                Else          'EOF
                                    r = 5
                                    Exit Do
                                End If
                            Loop


                        End With 'Ssht
                    Else
                        log.DebugFormat("[TRACE] Return {0} : {1}", 2, CStr(MethodBase.GetCurrentMethod().Name))
                        Return False

                    End If

                ' The same item loop as state 3 but without the "H" check, used after state 1 has
                ' set up a continuation page. Here category headings do not advance o.
                Case 4

                    With Ssht
                        Do
                            m = m + 1
                            If Dsht.Cells(m, 1).Value = 1 Then

                                If sCategory <> Dsht.Cells(m, 6).Value Then

                                    If n <> 0 Then
                                        If MaxPcnt - n <= 2 Then
                                            m = m - 1
                                            r = 5
                                            Exit Do
                                        Else
                                            t = t + 1
                                            n = n + 1
                                        End If
                                    End If

                                    fntTmp = .Cells(t, 1).Font
                                    .Cells(t, 1).Font = New System.Drawing.Font(fntTmp.FontFamily, fntTmp.Size, System.Drawing.FontStyle.Bold)

                                    .SetValue(t, 1, Dsht.GetValue(m, 7) & "  " &
                                              Dsht.GetValue(m, 67) & "  " &
                                              Dsht.GetValue(m, 68))

                                    t = t + 1
                                    n = n + 1
                                End If

                                sCategory = Dsht.GetValue(m, 6)

                                .SetValue(t, 1, Dsht.GetValue(m, 11))
                                .SetValue(t, 4, Dsht.GetValue(m, 12))
                                .SetValue(t, 6, Dsht.GetValue(m, 23))
                                .SetValue(t, 7, Dsht.GetValue(m, 26))
                                .SetValue(t, 8, Dsht.GetValue(m, 26))

                                .SetValue(t, 9, Dsht.GetValue(m, 6))
                                .SetValue(t, 10, Dsht.GetValue(m, 10))
                                .SetValue(t, 11, Dsht.GetValue(m, 2))

                                t = t + 1
                                n = n + 1
                                o = o + 1

                                If n >= MaxPcnt Then
                                    r = 5
                                    Exit Do
                                End If

                            Else          'EOF
                                r = 5
                                Exit Do
                            End If
                        Loop


                    End With 'Ssht

                Case 5

                    ' Peeks at the row after m. Another item row means the group continues, so m
                    ' is put back and a new page follows; otherwise the file is finished. After an
                    ' end-of-items exit m already sits on the first non-item row, so the peek
                    ' looks one row beyond it.
                    m = m + 1

                    If Dsht.Cells(m, 1).Value = 1 Then
                        m = m - 1
                        ' When the page held all 65 lines, t is at offset 74, and t + 4 reaches
                        ' offset 78, the first row of the next page, where state 1 pastes the
                        ' template.
                        t = t + 4
                        r = 1
                    Else
                        r = 6
                    End If

                Case 6

                    With Ssht
                        ' Columns 9 to 11 hold the extra values written with each item line.
                        ' Hiding them and printing only columns 0 to 8 keeps them off the page.
                        .Columns.Item(9).Visible = False
                        .Columns.Item(10).Visible = False
                        .Columns.Item(11).Visible = False

                        Dim pi As New FarPoint.Win.Spread.PrintInfo

                        With pi

                            .ShowRowHeader = FarPoint.Win.Spread.PrintHeader.Hide
                            .ShowColumnHeader = FarPoint.Win.Spread.PrintHeader.Hide
                            .ShowGrid = False

                            .ColStart = 0
                            .ColEnd = 8
                            .RowStart = 0
                            .RowEnd = Ssht.RowCount - 1

                            ' The print area covers every row of the output sheet, in portrait at
                            ' 76% zoom, without headers or grid.
                            .UseMax = True

                            .PrintType = FarPoint.Win.Spread.PrintType.CellRange
                            .Orientation = FarPoint.Win.Spread.PrintOrientation.Portrait
                            .ZoomFactor = 0.76

                        End With 'pi

                        .PrintInfo = pi
                    End With 'Ssht

                    Dim FS As System.IO.FileStream
                    ' An existing file of that name is deleted first because FileMode.CreateNew
                    ' fails on an existing file.
                    If System.IO.File.Exists(sOutFileName) Then
                        System.IO.File.Delete(sOutFileName)
                    End If

                    FS = New System.IO.FileStream(sOutFileName, _
                          IO.FileMode.CreateNew, IO.FileAccess.Write)

                    XLS.SaveExcel(FS, ExcelSaveFlags.NoFlagsSet)
                    FS.Close()

                    FS.Dispose()

                    ' An empty column 0 in the row after m ends the export. Otherwise the next
                    ' group starts a new file with the next number suffix, beginning again at
                    ' state 0.
                    If Dsht.Cells(m + 1, 0).Value = "" Then
                        Exit Do
                    Else
                        r = 0
                        I = I + 1
                    End If

            End Select
        Loop


        log.DebugFormat("[TRACE] END : {0}", CStr(MethodBase.GetCurrentMethod().Name))

        ' Reached only through the Exit Do in state 6.
        Return True
    End Function 'Export vége

End Module
