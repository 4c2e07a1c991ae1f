' Moves requisition data between Excel workbooks and FarPoint Spread sheets. Import7 reads a
' workbook into sheet 0 of a caller's spread. Export7 turns that sheet, with sheet 1 as a page
' template, into one or more protected Excel files. The cells Import7 reads are the hidden cells
' Export7 writes, so an exported file maps back into the same sheet-0 cells. Both take a slot
' number from the last two characters of the row 1, column 15 value, and the slot picks which
' header and item columns are used. Page blocks are 28 rows long and carry S, EP and E markers in
' column 27, which Export7 writes on each pasted block and Import7 uses to step over page
' boundaries.
Option Compare Text
Imports System.Drawing
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Module mdlTypePELNEFEN
    Private ReadOnly log As log4net.ILog = log4net.LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod().DeclaringType)
    ''' <summary>
    ''' Limit on items plus subtitles per page in Export7: a page closes at 8 when the next item
    ''' starts a different group, and at 9 in any case.
    ''' </summary>
    Private Const MaxPcnt As Integer = 9
    ''' <summary>
    ''' Used both as the row count of one page block in Export7 (blocks start at multiples of 28)
    ''' and as the index of hidden column 28, which holds per-item group keys and header fields.
    ''' </summary>
    Private Const MaxRcnt As Integer = 28
    ''' <summary>
    ''' Set once the Grand Total row exists for the current output file, so state 5 of Export7 does
    ''' not write a second one; reset at the start and for each new file.
    ''' </summary>
    Private g_TotalFlg As Boolean
    ' **********************************************************************************
    '  Function    : Import7
    '   機能       : ファイルインポート
    ' **********************************************************************************
    Public Function Import7(ByVal p_Book As FpSpread, ByVal p_Fname As String, ByVal p_DateFmt As String) As Boolean
        ' Returns False when the file is missing or OpenExcel fails, otherwise fills sheet 0 of
        ' p_Book and returns True; only the first sheet of the source workbook is read, and cells
        ' are overwritten in place.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)

        'ファイルが存在しない場合、抜ける
        If System.IO.File.Exists(p_Fname) = False Then
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod.Name)
            Return False
        End If

        Dim l_Source As New FpSpread
        Dim l_Sheet1 As SheetView = Nothing
        Dim l_SheetI As SheetView = Nothing

        Dim l_Cnt1 As Long
        Dim l_Cnt2 As Long
        ' The file's creation time, formatted with the caller's pattern, becomes the date stored
        ' in row 4, column 12.
        Dim l_Date1 As String = Format(System.IO.File.GetCreationTime(p_Fname), p_DateFmt)

        Dim l_WkRow1 As Integer

        Dim l_FileStream As New System.IO.FileStream(p_Fname, IO.FileMode.Open, IO.FileAccess.Read)
        Try
        ' The Finally block closes the stream on both paths, so everything needed must already be
        ' loaded by OpenExcel before the sheets are read below.
        If Not l_Source.OpenExcel(l_FileStream) Then
            l_FileStream.Close()
            l_FileStream.Dispose()
            log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod.Name)
            Return False
        End If
        Finally
        l_FileStream.Close()
        l_FileStream.Dispose()
        End Try

        l_Sheet1 = p_Book.Sheets(0)
        l_SheetI = l_Source.Sheets(0)

        With l_Sheet1
            ' Source rows 1-3 of columns 28 and 29 are the hidden header cells Export7 fills from
            ' sheet 0 cells (1,3), (1,15), (1,17), (1,11) and (4,2), so each value returns to the
            ' cell it came from.
            .SetValue(1, 3, l_SheetI.GetValue(1, MaxRcnt))
            .SetValue(1, 11, l_SheetI.GetValue(2, 29))
            .SetValue(1, 17, l_SheetI.GetValue(3, MaxRcnt))

            .SetValue(1, 15, l_SheetI.GetValue(2, MaxRcnt))

            ' Slot number from the last two characters of the row 1, column 15 value: a value
            ' ending in "03" gives 3; an empty cell leaves 0, which skips every slot column below.
            l_WkRow1 = 0
            If .Cells(1, 15).Value <> "" Then
                l_WkRow1 = CInt(Right(.Cells(1, 15).Value, 2))
            End If

            ' Row 4 is the row Export7 reads as its header row, for page header fields and the
            ' slot columns.
            .SetValue(4, 3, l_SheetI.GetValue(1, MaxRcnt))
            .SetValue(4, 2, l_SheetI.GetValue(3, 29))
            .SetValue(4, 12, l_Date1)
            .SetValue(4, 13, "Headquarters")

            ' Each slot owns three header columns from 18: slot 1 uses 18-20 and slot 3 uses
            ' 24-26. They come from source AE2, AH4 and AA3, which Export7 fills from the same
            ' three columns; AH4 holds 1/$AA$4 and AA4 holds the inverted value, so the original
            ' number comes back.
            If l_WkRow1 > 0 Then
                .SetValue(4, 18 + (l_WkRow1 - 1) * 3, l_SheetI.GetValue(1, 30))
                .SetValue(4, 19 + (l_WkRow1 - 1) * 3, l_SheetI.GetValue(3, 33))
                .SetValue(4, 20 + (l_WkRow1 - 1) * 3, l_SheetI.GetValue(2, 26))
            End If

            ' Items are written from row 7 because Export7 expects the L marker at row 3, the
            ' header at row 4 and the H marker at row 6, then reads items from row 7.
            l_Cnt1 = 6
            l_Cnt2 = 7
            While True
                If l_Cnt1 >= l_SheetI.RowCount Then Exit While
                ' A source row becomes an item only when both column 28 and column 29 give
                ' non-empty results from DECODE_Str; other rows are passed over unless they carry
                ' the E marker.
                If DECODE_Str(l_SheetI.GetValue(l_Cnt1, MaxRcnt)) <> "" And DECODE_Str(l_SheetI.GetValue(l_Cnt1, 29)) <> "" Then        '2015.03.11     2015.03.20     2015.03.22
                    ' Column 1 holds 1 on every item row, the value Export7 uses to tell items
                    ' from the row that ends a file's items.
                    .SetValue(l_Cnt2, 0, "H")
                    .SetValue(l_Cnt2, 1, "1")       '検査必要数、とりあえず1
                    .SetValue(l_Cnt2, 3, l_SheetI.GetValue(2, MaxRcnt))
                    .SetValue(l_Cnt2, 4, l_SheetI.GetValue(3, 29))
                    ' Mirrors Export7's item rows: its hidden columns 28, 29 and 30 and its
                    ' columns 22 and 23 return here as columns 6, 10, 2, 27 and the slot column.
                    ' Column 6 is the group key whose changes make Export7 print a bold subtitle.
                    .SetValue(l_Cnt2, 6, l_SheetI.GetValue(l_Cnt1, MaxRcnt))
                    .SetValue(l_Cnt2, 10, l_SheetI.GetValue(l_Cnt1, 29))
                    .SetValue(l_Cnt2, 2, l_SheetI.GetValue(l_Cnt1, 30))       '2015.03.22 Flag_Check用にSTARM最終列に紐づけた項目の設定
                    .SetValue(l_Cnt2, 27, l_SheetI.GetValue(l_Cnt1, 22))

                    ' Item quantities go into paired slot columns from 35: slot 1 writes column 35
                    ' and slot 3 writes column 39; without a slot, column 35 gets 0.
                    If l_WkRow1 > 0 Then
                        .SetValue(l_Cnt2, 35 + (l_WkRow1 - 1) * 2, l_SheetI.GetValue(l_Cnt1, 23))
                    Else
                        .SetValue(l_Cnt2, 35, 0)
                    End If
                    l_Cnt2 += 1
                ElseIf DECODE_Str(l_SheetI.Cells(l_Cnt1, 27).Value) = "E" Then
                    ' An E marker ends a page block, and up to five following rows are scanned for
                    ' the S marker of the next block. If none is found, reading stops. If one is
                    ' found, the increment after the If passes the S row, so it is never read as
                    ' an item.
                    For l_Cnt3 As Short = 1 To 5
                        l_Cnt1 += 1
                        If DECODE_Str(l_SheetI.Cells(l_Cnt1, 27).Value) = "S" Then
                            Exit For
                        End If
                    Next l_Cnt3
                    If DECODE_Str(l_SheetI.Cells(l_Cnt1, 27).Value) <> "S" Then
                        Exit While
                    End If
                End If
                l_Cnt1 += 1
            End While
        End With

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)
        Return True
    End Function

    ' **********************************************************************************
    '  Function    : Export7
    '   機能       : アウトプットファイル（１～n枚）の生成
    ' **********************************************************************************
    Public Function Export7(ByVal p_Book As FpSpread, ByVal p_outFname As String, ByVal p_DateFmt As String) As Boolean
        ' This is a state machine over l_Flg1. State 0 starts a file and 2 fills the first page
        ' header. States 3 and 4 fill items on the first and later pages, and 1 pastes a new page
        ' block. State 5 chooses between a new page and the grand total. State 6 hides the helper
        ' columns, sets up printing and saves each file.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)

        ' Sheet 0 holds the data laid out by Import7 and sheet 1 the page template; l_Book is the
        ' workbook saved to disk, replaced by a new one for each output file.
        Dim l_Sheet0 As SheetView = p_Book.Sheets(0)
        Dim l_Sheet1 As SheetView = p_Book.Sheets(1)

        Dim l_Book As New FpSpread
        Dim l_SheetX As SheetView = Nothing

        Dim l_outFname As String = ""
        Dim l_wkCnt2 As Short
        ' Slot number taken the same way as in Import7; it selects the header and item columns
        ' read from sheet 0.
        Dim l_wkRow1 As Short
        ' Sheet-0 row holding the header fields of the current file, set by state 2.
        Dim l_HdrRow As Integer = 0
        Dim l_Flg1 As Byte
        Dim l_WkChar1 As String = ""
        ' Items plus subtitles on the current page, compared with MaxPcnt to decide page breaks.
        Dim l_pageNo As Short

        ' Output row on l_SheetX currently being written.
        Dim l_Cnt1 As Integer   '2015.3.10
        ' Input row on sheet 0; it starts at 3, the row state 2 expects to carry the L marker.
        Dim l_Cnt2 As Integer   '2015.3.10
        Dim l_Cnt3 As Integer   '2015.3.10
        ' Pages so far; row l_pageTopP-1 of hidden columns 31 and 32 links to one page's
        ' subtotals, and the Grand Total sums rows 1 to l_pageTopP of those columns.
        Dim l_pageTopP As Integer

        Dim l_Font0 As Font                                                                 '2012.06.04
        ' Shared cell type so date cells on every page show the caller's date format.
        Dim l_cellType0 As New FarPoint.Win.Spread.CellType.GeneralCellType                 '2013.03.01
        l_cellType0.FormatString = p_DateFmt
        l_pageTopP = 0

        ' Counter appended to the output file name, one per file written.
        l_wkCnt2 = 1
        l_Cnt2 = 3
        l_Flg1 = 0

        ' Index of the next 28-row page block; state 5 uses it to move l_Cnt1 to the next block
        ' start.
        Dim l_pagebreaktopp As Integer = 1 '2015.7.24
        ' Item number shown in column 1, running across all pages of one file.
        Dim l_ItemNo As Integer = 1

        g_TotalFlg = False

        While True
            Select Case l_Flg1
                ' The counter is inserted before every ".xls" in the name, compared without case:
                ' with counter 2, "req.xls" becomes "req-2.xls".
                Case 0
                    '出力ファイル名の設定
                    l_outFname = Replace(p_outFname, ".xls", "-" & CType(l_wkCnt2, String) & ".xls", 1, -1, CompareMethod.Text)

                    '１回目のリクエストシート生成
                    l_Book.Sheets.Count = 1
                    l_SheetX = l_Book.Sheets(0)
                    ' The single sheet of the new book starts as a copy of the template sheet,
                    ' which gives page 1 its layout.
                    CopySheet(l_Sheet1, l_SheetX)
                    With l_SheetX
                        l_Cnt1 = 1
                        .SheetName = "Requisition"

                        '設定項目設定
                        .SetValue(l_Cnt1 + 0, MaxRcnt, l_Sheet0.GetValue(1, 3))
                        ' The slot value is copied into the new sheet first and parsed from there;
                        ' rows 1-3 of columns 28 and 29 become the hidden header fields Import7
                        ' reads back.
                        .SetValue(l_Cnt1 + 1, MaxRcnt, l_Sheet0.GetValue(1, 15))
                        l_wkRow1 = 0
                        If .Cells(l_Cnt1 + 1, MaxRcnt).Value <> "" Then
                            l_wkRow1 = CShort(Right(.Cells(l_Cnt1 + 1, MaxRcnt).Value, 2))
                        End If
                        l_Cnt1 = 1
                        .SetValue(l_Cnt1 + 2, MaxRcnt, l_Sheet0.GetValue(1, 17))
                        .SetValue(l_Cnt1 + 0, 29, l_Sheet0.GetValue(1, 4))
                        .SetValue(l_Cnt1 + 1, 29, l_Sheet0.GetValue(1, 11))
                        .SetValue(l_Cnt1 + 2, 29, l_Sheet0.GetValue(4, 2))

                        ' In "AB" & l_Cnt1 + 2 the sum is done first, giving AB3 and AB4, the
                        ' 0-based rows 2 and 3 of column 27 where page 1's subtotals go.
                        .SetFormula(l_pageTopP + 0, 31, "AB" & l_Cnt1 + 2) '2015.3.11 Cell0/Cell1の背景色判定
                        .SetFormula(l_pageTopP + 0, 32, "AB" & l_Cnt1 + 3) '2015.3.11
                        ' AH4 holds the reciprocal of AA4, which state 2 sets from the slot
                        ' header; item formulas multiply by $AH$4.
                        .SetFormula(l_Cnt1 + 2, 33, "1/$AA$4")
                    End With
                    '合計行処理用カウンタ
                    l_pageTopP = l_pageTopP + 1

                    ' State 2 fills page 1's header next; detail rows start at output row 7.
                    l_Flg1 = 2
                    l_Cnt1 = 7
                Case 1
                    '２回目以降のシート生成
                    With l_SheetX
                        ' Copies template rows 0-27, columns 0-26, and pastes them at the new
                        ' block start, which state 5 sets from the page-block counter.
                        l_Sheet1.ClipboardCopy(New CellRange(0, 0, MaxRcnt, 27))
                        Dim l_Cnt1x As Short
                        .SetActiveCell(l_Cnt1, 0)
                        .ClipboardPaste()
                        .ClearSelection()

                        ' Column 27 markers: S on the block's first row, EP 23 rows down where a
                        ' Grand Total row can go, E on the last row. States 3 and 4 scan down to
                        ' EP, and Import7 steps over E and S when reading a file back.
                        .SetValue(l_Cnt1 + 0, 27, "S")  '2015.3.10
                        .SetValue(l_Cnt1 + 23, 27, "EP")  '2015.3.10
                        .SetValue(l_Cnt1 + 27, 27, "E")  '2015.3.10

                        ' Each pasted row takes the height of the row at the same position on page
                        ' 1.
                        For l_Cnt1x = 0 To 27
                            .Rows(l_Cnt1 + l_Cnt1x).Height = .Rows(l_Cnt1x).Height '2014.12.29
                        Next

                        ' The page break on the block's first row makes each block print as its
                        ' own page.
                        .SetRowPageBreak(l_Cnt1, True)
                        ' Header cells of later pages are locked formulas pointing at page 1's
                        ' cells, T() for text and absolute references for dates and numbers, so
                        ' every page shows page 1's header values.
                        .SetFormula(l_Cnt1 + 25, 1, "T(B26)")
                        .Cells(l_Cnt1 + 25, 1).Locked = True
                        .SetFormula(l_Cnt1 + 0, 15, "T(P1)") '2014.8.12
                        .Cells(l_Cnt1 + 0, 15).Locked = True '2014.8.12

                        .SetFormula(l_Cnt1 + 1, 26, "$AA$2")
                        .Cells(l_Cnt1 + 1, 26).Locked = True

                        .SetFormula(l_Cnt1 + 1, 13, "$N$2")
                        .Cells(l_Cnt1 + 1, 13).CellType = l_cellType0 '2013.03.01
                        .Cells(l_Cnt1 + 1, 13).Locked = True '2014.8.12
                        .SetFormula(l_Cnt1 + 2, 15, "T(Q3)") '2014.8.12
                        .Cells(l_Cnt1 + 2, 15).Locked = True '2014.8.12
                        .SetFormula(l_Cnt1 + 3, 11, "$L$4")
                        .Cells(l_Cnt1 + 3, 11).CellType = l_cellType0 '2013.03.01
                        .Cells(l_Cnt1 + 3, 11).Locked = True '2014.8.12
                        .SetFormula(l_Cnt1 + 3, 15, "$P$4") '2014.8.12
                        .Cells(l_Cnt1 + 3, 15).CellType = l_cellType0 '2013.03.01
                        .Cells(l_Cnt1 + 3, 15).Locked = True '2014.8.12

                        .SetFormula(l_Cnt1 + 1, 20, "T(U2)") '2014.8.12
                        .Cells(l_Cnt1 + 1, 20).Locked = True '2014.11.14

                        '2014.12.03
                        .SetFormula(l_Cnt1 + 2, 20, "T(U3)")
                        .Cells(l_Cnt1 + 2, 20).Locked = True

                        .SetFormula(l_Cnt1 + 3, 26, "$AA$4")  '2014.11.10 '2014.12.29
                        .SetFormula(l_Cnt1 + 2, 26, "T(AA3)")
                        ' This page's row in columns 31 and 32 points at its own subtotals, 3 and
                        ' 4 rows into the block in 1-based terms; for a block starting at row 28
                        ' that gives AB31 and AB32.
                        .SetFormula(l_pageTopP + 0, 31, "AB" & l_Cnt1 + 3)  '2015.3.11 Cell0/Cell1の背景色判定
                        .SetFormula(l_pageTopP + 0, 32, "AB" & l_Cnt1 + 4)  '2015.3.11

                    End With

                    '合計行処理用カウンタ
                    l_pageTopP = l_pageTopP + 1

                    ' Clearing the group key makes the first item of the new page print a subtitle
                    ' even when it continues the previous page's group; state 4 writes from 7 rows
                    ' into the block.
                    l_pageNo = 0
                    l_Flg1 = 4
                    l_Cnt1 = l_Cnt1 + 7
                    l_WkChar1 = ""
                Case 2
                    'details   9行分貼り付け
                    If l_Sheet0.Cells(l_Cnt2, 0).Value = "L" And l_Sheet0.Cells(l_Cnt2, 1).Value = 0 Then
                        l_Cnt2 = l_Cnt2 + 1
                        l_HdrRow = l_Cnt2

                        With l_SheetX
                            '設定項目設定
                            .SetValue(25, 1, m_Company)
                            .SetValue(0, 15, l_Sheet0.GetValue(1, 4))
                            .Cells(0, 15).Locked = True
                            .SetValue(1, 26, l_Sheet0.GetValue(l_Cnt2, 4))
                            .SetValue(1, 13, l_Sheet0.GetValue(l_Cnt2, 8))
                            .Cells(1, 13).CellType = l_cellType0 '2013.03.01
                            .Cells(1, 13).Locked = True '2014.08.12
                            .SetValue(2, 16, l_Sheet0.GetValue(l_Cnt2, 7))
                            .Cells(2, 16).Locked = True '2014.08.12
                            .SetValue(3, 11, l_Sheet0.GetValue(l_Cnt2, 5))
                            .Cells(3, 11).CellType = l_cellType0 '2013.03.01
                            .Cells(3, 11).Locked = True '2014.08.12
                            .SetValue(3, 15, l_Sheet0.GetValue(l_Cnt2, 6))
                            .Cells(3, 15).CellType = l_cellType0 '2013.03.01
                            .Cells(3, 15).Locked = True '2014.08.12
                            '2014.12.05
                            If l_Sheet0.GetValue(1, 11) = "Deck" Then
                                ' A value of Deck at row 1, column 11, compared without case under
                                ' Option Compare Text, puts the mark on row 1, column 20; any
                                ' other value puts it on row 2.
                                .SetValue(1, 20, "  ■")  '2014.12.01
                            Else
                                .SetValue(2, 20, "  ■")  '2014.12.01
                            End If

                            ' Reads back the slot header columns Import7 wrote. The second is
                            ' stored inverted into AA4 only when it is non-zero, so a zero leaves
                            ' AA4 unchanged.
                            If l_wkRow1 > 0 Then
                                .SetValue(1, 30, l_Sheet0.GetValue(l_HdrRow, 18 + (l_wkRow1 - 1) * 3))
                                '2015.02.26
                                If l_Sheet0.GetValue(l_HdrRow, 19 + (l_wkRow1 - 1) * 3) <> 0 Then _
                                    .SetValue(3, 26, 1.0 / l_Sheet0.GetValue(l_HdrRow, 19 + (l_wkRow1 - 1) * 3))
                                .SetValue(2, 26, l_Sheet0.GetValue(l_HdrRow, 20 + (l_wkRow1 - 1) * 3))
                            End If
                        End With

                        l_pageNo = 0
                        ' Skips the header row and the row after it to land on the row state 3
                        ' checks for the H marker.
                        l_Cnt2 = l_Cnt2 + 2
                        l_Flg1 = 3
                    Else
                        log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod.Name)
                        Return False
                    End If
                Case 3      'details   9行分貼り付け
                    ' Requires H with 0 in column 1. Each following row with 1 in column 1 is an
                    ' item; the first row without it ends this file's items and triggers the Grand
                    ' Total.
                    If l_Sheet0.Cells(l_Cnt2, 0).Value = "H" And l_Sheet0.Cells(l_Cnt2, 1).Value = 0 Then
                        While True
                            l_Cnt2 = l_Cnt2 + 1
                            If l_Sheet0.Cells(l_Cnt2, 1).Value = 1 Then
                                'サブタイトル設定
                                With l_SheetX
                                    ' A change in the column 6 key starts a group: a bold subtitle
                                    ' from columns 7, 8 and 31 uses two output rows and counts
                                    ' once toward l_pageNo.
                                    If l_WkChar1 <> l_Sheet0.Cells(l_Cnt2, 6).Value Then
                                        l_Font0 = .Cells(l_Cnt1, 2).Font
                                        .Cells(l_Cnt1, 2).Font = New Font(l_Font0.FontFamily, l_Font0.Size, FontStyle.Bold)

                                        .SetValue(l_Cnt1 + 0, 2, l_Sheet0.GetValue(l_Cnt2, 7))
                                        .SetValue(l_Cnt1 + 0, 12, l_Sheet0.GetValue(l_Cnt2, 8))
                                        .SetValue(l_Cnt1 + 1, 2, l_Sheet0.GetValue(l_Cnt2, 31))

                                        l_Cnt1 = l_Cnt1 + 2
                                        l_pageNo = l_pageNo + 1
                                    End If

                                    ' Each item uses two output rows (the two increments below)
                                    ' and counts once, so 9 counts span at most 18 rows from row
                                    ' 7.
                                    l_WkChar1 = l_Sheet0.Cells(l_Cnt2, 6).Value
                                    .SetValue(l_Cnt1, 1, l_ItemNo)
                                    .SetValue(l_Cnt1, 2, l_Sheet0.GetValue(l_Cnt2, 11))
                                    .SetValue(l_Cnt1, 12, l_Sheet0.GetValue(l_Cnt2, 12))
                                    .SetValue(l_Cnt1, 17, l_Sheet0.GetValue(l_Cnt2, 19))
                                    .SetValue(l_Cnt1, 18, l_Sheet0.GetValue(l_Cnt2, 23))
                                    .SetValue(l_Cnt1, 20, l_Sheet0.GetValue(l_Cnt2, 26))
                                    .SetValue(l_Cnt1, 22, l_Sheet0.GetValue(l_Cnt2, 27))

                                    If l_wkRow1 > 0 Then
                                        .SetValue(l_Cnt1, 23, l_Sheet0.GetValue(l_Cnt2, 35 + (l_wkRow1 - 1) * 2))
                                    Else
                                        .SetValue(l_Cnt1, 23, 0)
                                    End If

                                    ''詳細部入力項目中、可変項目
                                    .SetFormula(l_Cnt1, 24, "W" & CType(l_Cnt1 + 1, String) & "*" & "X" & CType(l_Cnt1 + 1, String))
                                    ' Formulas use 1-based row numbers: on output row index 7 the
                                    ' three formulas read W8*X8, X8*$AH$4 and Y8*$AH$4.
                                    .SetFormula(l_Cnt1, 25, "X" & CType(l_Cnt1 + 1, String) & "*" & "$AH$4")
                                    .SetFormula(l_Cnt1, 26, "Y" & CType(l_Cnt1 + 1, String) & "*" & "$AH$4")
                                    '****************************************

                                    .SetValue(l_Cnt1, MaxRcnt, l_Sheet0.GetValue(l_Cnt2, 6))
                                    ' Hidden columns 28-30 keep the item's group key and its
                                    ' column 10 and column 2 values, which Import7 maps back.
                                    .SetValue(l_Cnt1, 29, l_Sheet0.GetValue(l_Cnt2, 10))     '2015.4.3
                                    .SetValue(l_Cnt1, 30, l_Sheet0.GetValue(l_Cnt2, 2))

                                    l_Cnt1 = l_Cnt1 + 1
                                    l_ItemNo = l_ItemNo + 1
                                End With
                                l_Cnt1 = l_Cnt1 + 1
                                l_pageNo = l_pageNo + 1
                                l_Cnt3 = l_Cnt3 + 1
                                ' At 8 counts the page closes only if the next row has a different
                                ' group key, keeping a group together; at 9 it closes regardless.
                                ' When the next key is empty, that row is skipped before state 5
                                ' reads column 1 of the row after it.
                                If l_pageNo >= MaxPcnt - 1 And l_WkChar1 <> l_Sheet0.GetValue(l_Cnt2 + 1, 6) Then
                                    If l_Sheet0.GetValue(l_Cnt2 + 1, 6) = "" Then _
                                        l_Cnt2 = l_Cnt2 + 1
                                    l_Flg1 = 5
                                    Exit While
                                ElseIf l_pageNo >= (MaxPcnt + 0) Then
                                    l_Flg1 = 5
                                    Exit While
                                End If
                            Else
                                With l_SheetX       '2015.3.10
                                    While True      '2017.3.23
                                        ' l_Cnt1 moves down to the EP row, and the subtotals go 21
                                        ' and 20 rows above it, over the 16 rows just above EP.
                                        ' With EP at row 23 this writes SUM(Y8:Y23) into row 2,
                                        ' the cell AF1 points at.
                                        If .GetValue(l_Cnt1, 27) = "EP" Then Exit While
                                        l_Cnt1 = l_Cnt1 + 1
                                    End While
                                    .SetFormula(l_Cnt1 - 21, 27, "SUM(Y" & CType(l_Cnt1 - 15, String) & ":Y" & CType(l_Cnt1, String) & ")")
                                    .SetFormula(l_Cnt1 - 20, 27, "SUM(AA" & CType(l_Cnt1 - 15, String) & ":AA" & CType(l_Cnt1, String) & ")")

                                    ' The Grand Total spans two rows, a 2x21 block from column 1
                                    ' and a 2x2 block from column 25; its sums cover every page's
                                    ' links in AF and AG, rows 1 to l_pageTopP.
                                    .AddSpanCell(l_Cnt1, 1, 2, 21)              '2015.7.20
                                    .AddSpanCell(l_Cnt1, 25, 2, 2)              '2016.1.18

                                    .SetValue(l_Cnt1, 22, "   Grand" & vbCrLf & "Total")             '2014.11.19
                                    .SetFormula(l_Cnt1, 23, "T(AA3)") '2014.12.04
                                    .SetFormula(l_Cnt1, 24, "SUM(AF1:AF" & l_pageTopP & ")") '2014.11.19
                                    .SetFormula(l_Cnt1, 25, "SUM(AG1:AG" & l_pageTopP & ")") '2014.11.19
                                    g_TotalFlg = True
                                End With

                                l_Flg1 = 5
                                Exit While
                            End If
                        End While
                    Else
                        log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod.Name)
                        Return False
                    End If
                Case 4
                    'details   9行分貼り付け
                    While True
                        ' Same item and page-break logic as state 3, used on pages from the second
                        ' on, without the H check and without setting the formulas of columns
                        ' 24-26.
                        l_Cnt2 = l_Cnt2 + 1
                        If l_Sheet0.Cells(l_Cnt2, 1).Value = 1 Then
                            'サブタイトル設定
                            With l_SheetX
                                If l_WkChar1 <> l_Sheet0.Cells(l_Cnt2, 6).Value Then
                                    l_Font0 = .Cells(l_Cnt1, 2).Font
                                    .Cells(l_Cnt1, 2).Font = New Font(l_Font0.FontFamily, l_Font0.Size, FontStyle.Bold)

                                    .SetValue(l_Cnt1 + 0, 2, l_Sheet0.GetValue(l_Cnt2, 7))
                                    .SetValue(l_Cnt1 + 0, 12, l_Sheet0.GetValue(l_Cnt2, 8))
                                    .SetValue(l_Cnt1 + 1, 2, l_Sheet0.GetValue(l_Cnt2, 31))

                                    l_pageNo = l_pageNo + 1
                                    l_Cnt1 = l_Cnt1 + 2
                                End If

                                l_WkChar1 = l_Sheet0.Cells(l_Cnt2, 6).Value
                                .SetValue(l_Cnt1, 1, l_ItemNo)
                                .SetValue(l_Cnt1, 2, l_Sheet0.GetValue(l_Cnt2, 11))
                                .SetValue(l_Cnt1, 12, l_Sheet0.GetValue(l_Cnt2, 12))
                                .SetValue(l_Cnt1, 17, l_Sheet0.GetValue(l_Cnt2, 19))
                                .SetValue(l_Cnt1, 18, l_Sheet0.GetValue(l_Cnt2, 23))
                                .SetValue(l_Cnt1, 20, l_Sheet0.GetValue(l_Cnt2, 26))
                                .SetValue(l_Cnt1, 22, l_Sheet0.GetValue(l_Cnt2, 27))

                                If l_wkRow1 > 0 Then
                                    .SetValue(l_Cnt1, 23, l_Sheet0.GetValue(l_Cnt2, 35 + (l_wkRow1 - 1) * 2))
                                Else
                                    .SetValue(l_Cnt1, 23, 0)
                                End If

                                .SetValue(l_Cnt1, MaxRcnt, l_Sheet0.GetValue(l_Cnt2, 6))
                                .SetValue(l_Cnt1, 29, l_Sheet0.GetValue(l_Cnt2, 10))
                                .SetValue(l_Cnt1, 30, l_Sheet0.GetValue(l_Cnt2, 2))

                                l_Cnt1 = l_Cnt1 + 1
                                l_ItemNo = l_ItemNo + 1
                            End With
                            l_Cnt1 = l_Cnt1 + 1
                            l_pageNo = l_pageNo + 1
                            l_Cnt3 = l_Cnt3 + 1
                            If l_pageNo >= MaxPcnt - 1 And l_WkChar1 <> l_Sheet0.GetValue(l_Cnt2 + 1, 6) Then
                                If l_Sheet0.GetValue(l_Cnt2 + 1, 6) = "" Then _
                                    l_Cnt2 = l_Cnt2 + 1
                                l_Flg1 = 5
                                Exit While
                            ElseIf l_pageNo >= (MaxPcnt + 0) Then
                                l_Flg1 = 5
                                Exit While
                            End If
                        Else
                            With l_SheetX       '2015.3.11
                                While True      '2017.3.23
                                    If .GetValue(l_Cnt1, 27) = "EP" Then Exit While
                                    l_Cnt1 = l_Cnt1 + 1
                                End While
                                .SetFormula(l_Cnt1 - 21, 27, "SUM(Y" & CType(l_Cnt1 - 15, String) & ":Y" & CType(l_Cnt1, String) & ")")
                                .SetFormula(l_Cnt1 - 20, 27, "SUM(AA" & CType(l_Cnt1 - 15, String) & ":AA" & CType(l_Cnt1, String) & ")")

                                .AddSpanCell(l_Cnt1, 1, 2, 21)              '2015.7.20
                                .AddSpanCell(l_Cnt1, 25, 2, 2)              '2016.1.18

                                .SetValue(l_Cnt1, 22, "   Grand" & vbCrLf & "Total")      '2014.11.19
                                .SetFormula(l_Cnt1, 23, "T(AA3)")               '2014.12.04
                                .SetFormula(l_Cnt1, 24, "SUM(AF1:AF" & l_pageTopP & ")")  '2014.11.19
                                .SetFormula(l_Cnt1, 25, "SUM(AG1:AG" & l_pageTopP & ")")  '2014.11.19

                                g_TotalFlg = True
                            End With

                            l_Flg1 = 5
                            Exit While
                        End If
                    End While
                Case 5
                    'シート生成
                    'sheetの最終部へ移動
                    l_Cnt2 = l_Cnt2 + 1
                    ' Column 1 of the next sheet-0 row decides: 1 means more items, so the row
                    ' index steps back (state 4 increments before reading) and a new page follows;
                    ' anything else ends this file.
                    Select Case l_Sheet0.Cells(l_Cnt2, 1).Value
                        '次のシート作成
                        Case "1"
                            l_Cnt2 = l_Cnt2 - 1
                            '２回目以降のシート生成
                            If l_Cnt1 < (29 * l_pagebreaktopp) Then
                                l_Cnt1 = MaxRcnt * l_pagebreaktopp
                                l_pagebreaktopp = l_pagebreaktopp + 1
                            End If

                            With l_SheetX       '2015.3.10
                                .SetFormula(l_Cnt1 - 26, 27, "SUM(Y" & CType(l_Cnt1 - 20, String) & ":Y" & CType(l_Cnt1 - 3, String) & ")")
                                .SetFormula(l_Cnt1 - 25, 27, "SUM(AA" & CType(l_Cnt1 - 20, String) & ":AA" & CType(l_Cnt1 - 3, String) & ")")
                            End With

                            l_Flg1 = 1
                        Case Else
                            '更に、合計行へ
                            With l_SheetX       '2015.3.11
                                ' Only when no Grand Total exists yet. Up to 8 counts use state
                                ' 3's subtotal offsets. With 9, two rows are inserted at l_Cnt1
                                ' with template row 7 pasted, and the subtotal rows and range
                                ' start two rows higher (23, 22 and l_Cnt1-17). The Grand Total
                                ' goes at l_Cnt1 itself.
                                If g_TotalFlg = False Then
                                    If l_pageNo <= 8 Then
                                        .SetFormula(l_Cnt1 - 21, 27, "SUM(Y" & CType(l_Cnt1 - 15, String) & ":Y" & CType(l_Cnt1, String) & ")")
                                        .SetFormula(l_Cnt1 - 20, 27, "SUM(AA" & CType(l_Cnt1 - 15, String) & ":AA" & CType(l_Cnt1, String) & ")")
                                    Else
                                        .AddRows(l_Cnt1, 2)
                                        l_Sheet1.ClipboardCopy(New CellRange(7, 0, 1, 27))
                                        Dim l_wcnt1 As Short
                                        .SetActiveCell(l_Cnt1, 0)
                                        .ClipboardPaste()
                                        .ClearSelection()

                                        For l_wcnt1 = 0 To 1
                                            .Rows(l_Cnt1 + l_wcnt1).Height = .Rows(l_wcnt1).Height '2014.12.29
                                        Next

                                        .SetFormula(l_Cnt1 - 23, 27, "SUM(Y" & CType(l_Cnt1 - 17, String) & ":Y" & CType(l_Cnt1, String) & ")")
                                        .SetFormula(l_Cnt1 - 22, 27, "SUM(AA" & CType(l_Cnt1 - 17, String) & ":AA" & CType(l_Cnt1, String) & ")")
                                    End If

                                    .AddSpanCell(l_Cnt1, 1, 2, 21)              '2015.7.20
                                    .AddSpanCell(l_Cnt1, 25, 2, 2)              '2016.1.18

                                    .SetActiveCell(l_Cnt1, 0)
                                    .SetValue(l_Cnt1, 22, "   Grand" & vbCrLf & "Total") '2014.11.19
                                    .SetFormula(l_Cnt1, 23, "T(AA3)") '2014.12.04
                                    .SetFormula(l_Cnt1, 24, "SUM(AF1:AF" & l_pageTopP & ")") '2014.11.19
                                    .SetFormula(l_Cnt1, 25, "SUM(AG1:AG" & l_pageTopP & ")") '2014.11.19
                                End If
                            End With
                            g_TotalFlg = True       '2017.3.23
                            l_Flg1 = 6
                    End Select
                Case 6
                    l_Cnt1 = (l_Cnt1 \ MaxRcnt + IIf(l_Cnt1 Mod MaxRcnt <> 0, 1, 0)) * MaxRcnt

                    ' Columns 27-33, holding markers, hidden header fields, group keys and
                    ' page-total links, are hidden; printing covers columns 0-26 in landscape at
                    ' 90% zoom.
                    With l_SheetX       '2015.3.11
                        .Columns(27).Visible = False        '2015.3.10
                        .Columns(MaxRcnt).Visible = False        '2015.3.10
                        .Columns(29).Visible = False
                        .Columns(30).Visible = False
                        .Columns(31).Visible = False
                        .Columns(32).Visible = False
                        .Columns(33).Visible = False
                        .PrintInfo = New PrintInfo With {
                            .ShowRowHeader = PrintHeader.Hide,
                            .ShowColumnHeader = PrintHeader.Hide,
                            .ShowGrid = False,
                            .ColStart = 0,
                            .ColEnd = 26,
                            .RowStart = 0,
                            .RowEnd = l_SheetX.RowCount - 1,
                            .UseMax = True,
                            .PrintType = PrintType.CellRange,
                            .Orientation = FarPoint.Win.Spread.PrintOrientation.Landscape,
                            .ZoomFactor = 0.9F
                            }
                        .Protect = True
                    End With

                    l_Book.Sheets(0).Protect = True
                    '出力ファイル存在時、削除
                    If System.IO.File.Exists(l_outFname) Then _
                        System.IO.File.Delete(l_outFname)

                    '出力ファイル書き込み・クローズ
                    Dim l_FileStream As New System.IO.FileStream(l_outFname, IO.FileMode.CreateNew, IO.FileAccess.Write)
                    ' FileMode.CreateNew fails on an existing file, which is why any earlier file
                    ' of that name is deleted first.
                    l_Book.SaveExcel(l_FileStream)
                    l_FileStream.Close()
                    l_FileStream.Dispose()
                    '終了判定
                    If l_Sheet0.Cells(l_Cnt2 + 1, 0).Value = "" Then
                        ' The run ends when column 0 of the row after the current input row is
                        ' empty; otherwise the next file starts at the current input row, which
                        ' state 2 then requires to carry the L marker.
                        Exit While
                    End If

                    ' Per-file state is reset and a new workbook replaces the saved one, while the
                    ' input row index carries on.
                    l_Flg1 = 0
                    l_wkCnt2 = l_wkCnt2 + 1
                    l_pagebreaktopp = 1
                    l_WkChar1 = ""
                    l_ItemNo = 1
                    g_TotalFlg = False
                    l_Book = New FpSpread
            End Select
        End While

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)
        Return True
    End Function
End Module
