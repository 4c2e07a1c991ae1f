' Moves requisition data from a source Excel workbook into a working spreadsheet, and from that
' spreadsheet out to Excel files built from a template. Import8 copies header cells and each part
' line from the source's first sheet into sheet 0 of the working book. It picks a per-person group
' of columns from the last two digits of source cell (2,15). Export8 reads the same layout back
' from sheet 0 and copies the template in sheet 1 into a new workbook for each block. It writes
' pages of at most 60 lines, adds the total on the last block and saves each block. Option Compare
' Text makes the string comparisons here case-insensitive, including the "E", "S", "H" and "L"
' markers.
Option Compare Text

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Excel
Imports System.IO

Module mdlTypeBRADAVIO

    ''' <summary>
    ''' A new page of lines is started only after 60 lines (MaxPcnt); each page of the template
    ''' takes 75 rows (MaxRcnt), so pages are placed 76 rows apart.
    ''' </summary>
    Private Const MaxPcnt As Integer = 60       '明細 行数/１ページ
    Private Const MaxRcnt As Integer = 75       '行数/１ページ
    Private g_TotalFlg As Boolean
    Private ReadOnly log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    '+++ 2013.02.04 追加 Start ---------------------------------------------+++
    '処理名 : テンプレートファイルの name s にデータを書き込む
    '-----------------------------------------------------------------------------
    '戻 り 値 : True          - 正常終了　False -異常終了
    '機   能 : 
    '-----------------------------------------------------------------------------
    Public Function Import8(ByVal p_Book As FarPoint.Win.Spread.FpSpread, ByVal p_Fname As String, ByVal p_DateFmt As String) As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim readfp As FpSpread
        Dim P_sheet As SheetView = Nothing
        Dim C_sheet As SheetView = Nothing
        Dim P_row As Long
        Dim row As Long     'ローindex
        Dim sDate As String
        Dim TourokuNo As Integer
        ' A missing file returns False before the working book is touched.
        If Not System.IO.File.Exists(p_Fname) Then
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return False
        End If
        readfp = New FpSpread
        ' The creation time of the source file, formatted with p_DateFmt, is later written to row
        ' 4, column 12.
        sDate = Format(System.IO.File.GetCreationTime(p_Fname), p_DateFmt)
        Dim fs As FileStream = New FileStream(p_Fname, FileMode.Open, FileAccess.Read)
        Try
        ' The source workbook is read into a separate FpSpread; the Finally block closes the
        ' stream whether or not the open succeeds.
        If Not readfp.OpenExcel(fs, FarPoint.Excel.ExcelOpenFlags.NoFlagsSet) Then
            fs.Close()
            fs.Dispose()
            log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return False
        End If
        Finally
        fs.Close()
        fs.Dispose()
        End Try
        ' Row 1 and row 4 of the target sheet hold header values; the source header sits in rows 1
        ' to 6 of column 15.
        P_sheet = p_Book.Sheets(0)
        C_sheet = readfp.Sheets(0)
        P_sheet.SetValue(1, 3, C_sheet.GetValue(1, 15))
        P_sheet.SetValue(1, 11, C_sheet.GetValue(4, 15))
        P_sheet.SetValue(1, 17, C_sheet.GetValue(3, 15))
        P_sheet.SetValue(1, 15, C_sheet.GetValue(2, 15))
        '続柄の取得
        TourokuNo = 0
        ' An empty or missing cell leaves TourokuNo at 0, and the per-person columns below are
        ' then skipped or zeroed. A value such as "K03" gives 3 from its last two characters; a
        ' non-numeric ending makes CInt throw.
        If C_sheet.Cells(2, 15).Value <> "" Then
            TourokuNo = CInt(Right(C_sheet.Cells(2, 15).Value, 2))
        End If
        P_sheet.SetValue(4, 3, C_sheet.GetValue(1, 15))
        P_sheet.SetValue(4, 2, C_sheet.GetValue(5, 15))
        P_sheet.SetValue(4, 12, sDate)
        P_sheet.SetValue(4, 13, "Headquarters")
        ' Each person owns three header columns in row 4; for TourokuNo 3 they are 24, 25 and 26.
        ' Export8 reads them back from the same places.
        If TourokuNo > 0 Then
            P_sheet.SetValue(4, 18 + (TourokuNo - 1) * 3, C_sheet.GetValue(6, 15))
            P_sheet.SetValue(4, 19 + (TourokuNo - 1) * 3, C_sheet.GetValue(5, 13))
            P_sheet.SetValue(4, 20 + (TourokuNo - 1) * 3, C_sheet.GetValue(6, 13))
        End If
        ' Source data lines start at row 10.
        row = 10
        ' Part lines are written from row 7 downward.
        P_row = 7
        ' Rows with no part number and no "E" mark are skipped. The loop ends at an "E" row
        ' that has no "S" row within the next five rows, or at the end of the sheet.
        While True
            If row >= C_sheet.RowCount Then
                Exit While
            End If
            'データ行読込み
            If C_sheet.GetValue(row, 16) <> "" Then
                ' Marker "H" with "1" in column 1 is what Export8 treats as a part line.
                P_sheet.SetValue(P_row, 0, "H")
                P_sheet.SetValue(P_row, 1, "1")
                P_sheet.SetValue(P_row, 3, C_sheet.GetValue(1, 15))
                P_sheet.SetValue(P_row, 4, C_sheet.GetValue(5, 15))
                P_sheet.SetValue(P_row, 6, C_sheet.GetValue(row, 16)) '品番
                P_sheet.SetValue(P_row, 10, C_sheet.GetValue(row, 17)) '品名
                P_sheet.SetValue(P_row, 2, C_sheet.GetValue(row, 18)) '２１０品番の取得
                P_sheet.SetValue(P_row, 27, C_sheet.GetValue(row, 6)) '台数
                ' Each person owns two line columns; for TourokuNo 2 the values go to columns 37
                ' and 38. With no person, both base columns are set to 0.
                If TourokuNo > 0 Then
                    P_sheet.SetValue(P_row, 35 + (TourokuNo - 1) * 2, C_sheet.GetValue(row, 9))
                    'ＳＥＮ
                    P_sheet.SetValue(P_row, 36 + (TourokuNo - 1) * 2, C_sheet.GetValue(row, 8))
                    'ＳＥＧ
                Else
                    P_sheet.SetValue(P_row, 35, 0)
                    P_sheet.SetValue(P_row, 36, 0)
                End If
                Dim BUILD As Long = 0
                Dim buf As String = C_sheet.GetValue(row, 5)
                ' The build mark is stored as a number: "○" gives 1, "●" gives 2 and anything else
                ' gives 0. Export8 turns these back into marks.
                Select Case buf
                    Case Is = "○"
                        BUILD = 1
                    Case Is = "●"
                        BUILD = 2
                    Case Else
                        BUILD = 0
                End Select
                P_sheet.SetValue(P_row, 56, BUILD)
                P_row += 1
            ElseIf DECODE_Str(C_sheet.Cells(row, 15).Value) = "E" Then
                Dim maxCnt As Long = CLng(C_sheet.Cells(row - 1, 12).Value)
                If TourokuNo > 0 Then
                    P_sheet.SetValue(4, 49 + (TourokuNo - 1), maxCnt)
                Else
                    P_sheet.SetValue(4, 49, 0)
                End If
                ' Up to five rows past the "E" are checked for an "S" start mark. The loop stops
                ' on the "S" row, or five rows on if none is found.
                For i As Short = 1 To 5
                    row += 1
                    If DECODE_Str(C_sheet.Cells(row, 15).Value) = "S" Then
                        Exit For
                    End If
                Next
                ' Only an "S" lets reading go on. The row += 1 below then steps past the "S" row
                ' itself, so it is never read as a data line.
                If DECODE_Str(C_sheet.Cells(row, 15).Value) <> "S" Then
                    Exit While
                End If
            End If
            row += 1
        End While
        '２１０シートに記述する
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' True is returned once the end of the sheet or a closing "E" is reached, even when no
        ' part lines were found.
        Return True
    End Function

    '+++ 2013.02.04 追加 End   ---------------------------------------------+++

    '+++ 2013.02.04 追加 Start ---------------------------------------------+++
    '処理名 : テンプレートファイルの name s にデータを書き込む
    '-----------------------------------------------------------------------------
    '引   数 : p_outFname    - (I )出力するファイル名
    '		  p_Request     - (I )出力する書類
    '戻 り 値 : True          - 正常終了　False -異常終了
    '機   能 : 
    '-----------------------------------------------------------------------------
    Public Function Export8(ByVal p_Book As FpSpread, ByVal p_outFname As String, ByVal p_DateFmt As String, ByVal p_Request As Short) As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim No As Integer
        ' sheet2 holds the layout written by Import8 (markers in columns 0 and 1, header in rows 1
        ' and 4). sheet1 is the template copied into each output file.
        Dim sheet2 As SheetView = p_Book.Sheets(0)
        Dim sheet1 As SheetView = p_Book.Sheets(1)     'EXCEL側
        Dim fp As FpSpread = Nothing
        Dim p_sheet As SheetView = Nothing
        Dim sFilename As String = ""
        Dim j As Short          '行カウンター
        Dim pcnt As Int32       '実行数
        Dim Page As Short       'ページ数（セット数）
        Dim my_row As Integer = 0      '出力行実行数
        Dim row As Integer
        Dim big_pcnt As Short
        Dim iState As Byte      '宣言セクション
        Dim iPgcnt As Integer = 1     'ページカウンター
        Dim BIGTOT As Integer = 0
        Dim iPointNo As Integer = 0
        Dim iPersonCnt As Short = 0

        ' This general cell type with the caller's format is later put on the department cell of
        ' each page header.
        Dim d_Format As New FarPoint.Win.Spread.CellType.GeneralCellType()
        d_Format.FormatString = p_DateFmt
        Page = 1                                               'ページカウンタ
        pcnt = 1                                                '実行数
        row = 3                                                  '開始行位置
        iState = 0                                             'もと 0
        No = 1                                                 'Ｎｏカウンタ
        g_TotalFlg = False
        Dim ShipName As Object = "M.V：" & sheet2.GetValue(1, 4)
        Dim Company As String = "Company：" & m_Company
        Dim item As String = ""
        Dim requester As String = ""
        Dim department As String = ""
        ' fToukyuu is the same cell Import8 wrote from source cell (2,15), so iPersonCnt below
        ' matches Import8's TourokuNo.
        Dim fVersion As Object = sheet2.GetValue(1, 3)
        Dim fToukyuu As Object = sheet2.GetValue(1, 15)
        ' State machine: 0 opens a new workbook and reads a block header, 3 writes a page header
        ' and its part lines, and 6 finishes, saves, and either ends or goes back to 0.
        While True
            Select Case iState
                Case 0
                    fp = New FpSpread
                    Page = 1
                    my_row = 0
                    ' When m_Systype is 0, each block gets its own file, for example "out.xls"
                    ' becomes "out-2.xls" for the second block. Otherwise every block is saved to
                    ' p_outFname, and each save replaces the one before.
                    If m_Systype = 0 Then
                        sFilename = Replace(p_outFname, ".xls", "-" & CStr(iPgcnt) & ".xls")
                    Else
                        sFilename = p_outFname
                    End If
                    fp.Sheets.Count = 1
                    ''タイトルを書き込み
                    If p_Request = 2 Then
                        sheet1.SetValue(0, 1, "SPARE PARTS ORDER")
                    Else
                        sheet1.SetValue(0, 1, "SPARE PARTS REQUISITION")
                    End If

                    p_sheet = fp.Sheets(0)
                    CopySheet(sheet1, p_sheet)

                    p_sheet.LoadFormulas(False)
                    If p_Request = 2 Then
                        p_sheet.SheetName = "Order"
                    Else
                        p_sheet.SheetName = "Requisition"
                    End If

                    ' my_row is still 0 here, so these header values land in rows 2 to 5 of column
                    ' 15.
                    p_sheet.SetValue(my_row + 2, 15, fToukyuu)
                    If fToukyuu <> "" Then
                        iPersonCnt = CShort(Right(fToukyuu, 2))
                    End If
                    p_sheet.SetValue(my_row + 3, 15, sheet2.GetValue(1, 17))
                    p_sheet.SetValue(my_row + 4, 15, sheet2.GetValue(1, 11))
                    p_sheet.SetValue(my_row + 5, 15, sheet2.GetValue(4, 2))
                    ' A block must begin with an "L" row with 0 in column 1, followed by a
                    ' department row and an "H" 0 row two rows later. Otherwise False is returned,
                    ' and blocks already saved stay on disk.
                    If sheet2.Cells(row, 0).Value = "L" And sheet2.Cells(row, 1).Value = 0 Then
                        '行の先頭が"L"の場合で"0"は新しい部門番号（名称）
                        row += 1
                        iPointNo = row
                        item = DECODE_Str(sheet2.GetValue(row, 4))
                        requester = DECODE_Str(sheet2.GetValue(row, 59))
                        Dim buftmp = sheet2.GetValue(row, 8)
                        If Not IsDBNull(buftmp) AndAlso buftmp IsNot Nothing Then
                            department = buftmp
                        Else
                            department = ""
                        End If

                        ' The person offset matches Import8: person 2 reads columns 21, 22 and 23
                        ' of the department row.
                        If iPersonCnt > 0 Then
                            p_sheet.SetValue(6, 15, sheet2.GetValue(iPointNo, 18 + (iPersonCnt - 1) * 3))
                            p_sheet.SetValue(5, 13, sheet2.GetValue(iPointNo, 19 + (iPersonCnt - 1) * 3))
                            p_sheet.SetValue(6, 13, sheet2.GetValue(iPointNo, 20 + (iPersonCnt - 1) * 3))
                        End If
                        big_pcnt = 0

                        'PICを探す
                        row += 2
                        If sheet2.Cells(row, 0).Value = "H" And sheet2.Cells(row, 1).Value = 0 Then
                            iState = 3
                        Else
                            'エラー return
                            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
                            Return False
                        End If
                    Else
                        'エラー return
                        log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
                        Return False
                    End If
                    pcnt += 1       '実行数
                Case 3
                    ' The page header is written relative to my_row, so for a page pasted at row
                    ' 76 it lands from row 77 on. Adding 10 puts the first line at row 10 of each
                    ' page, which is spreadsheet row 11, the start of the total range.
                    p_sheet.SetValue(my_row + 1, 15, fVersion)
                    p_sheet.SetValue(my_row + 1, 1, Company)
                    p_sheet.SetValue(my_row + 2, 1, ShipName)
                    p_sheet.SetValue(my_row + 2, 13, item)
                    p_sheet.SetValue(my_row + 3, 13, requester)
                    p_sheet.SetValue(my_row + 1, 13, department)
                    p_sheet.Cells(my_row + 1, 13).CellType = d_Format
                    p_sheet.Cells(my_row + 1, 13).Locked = True
                    my_row = my_row + 10
                    While True
                        row += 1
                        ' A 1 in column 1 marks a part line; the first row without it ends the
                        ' page's lines.
                        If sheet2.Cells(row, 1).Value = 1 Then
                            '明細データ取得
                            '品番
                            p_sheet.SetValue(my_row, 2, sheet2.GetValue(row, 7))
                            '共通部式番
                            p_sheet.SetValue(my_row, 3, sheet2.GetValue(row, 31))
                            'Index
                            p_sheet.SetValue(my_row, 1, No)  'No
                            'Product Name
                            p_sheet.SetValue(my_row, 3, sheet2.GetValue(row, 11))
                            'Name
                            Dim sName As String = DECODE_Str(sheet2.GetValue(row, 12))
                            'Model
                            Dim sModel As String = DECODE_Str(sheet2.GetValue(row, 13))
                            'Maker
                            Dim sMaker As String = DECODE_Str(sheet2.GetValue(row, 14))
                            ' Name, model and maker are joined with " / ", and empty parts are
                            ' skipped. "Pump", "" and "X" give "Pump / X".
                            If sModel <> "" Then
                                If sName <> "" Then
                                    sName = sName & " / "
                                End If
                                sName = sName & sModel
                            End If
                            If sMaker <> "" Then
                                If sName <> "" Then
                                    sName = sName & " / "
                                End If
                                sName = sName & sMaker
                            End If
                            p_sheet.SetValue(my_row, 4, sName)
                            '項目：IQ-TOTAL SHEET 1 / 5 / 17 
                            Dim buildmark As String = ""
                            ' The numeric build flag written by Import8 is turned back into its
                            ' mark.
                            Dim buildcheck = NULLToZERO(sheet2.GetValue(row, 56))
                            Select Case buildcheck
                                Case Is = 1         '○
                                    buildmark = "○"
                                Case Is = 2         '●
                                    buildmark = "●"
                                Case Else       '-
                                    buildmark = ""
                            End Select
                            p_sheet.SetValue(my_row, 5, buildmark)
                            '台数
                            p_sheet.SetValue(my_row, 7, sheet2.GetValue(row, 19))
                            ' The swap puts the values back in source order. Import8 stored source
                            ' column 9 at offset 35 and column 8 at offset 36, so output columns 8
                            ' and 9 get source columns 8 and 9.
                            If iPersonCnt > 0 Then
                                'SP
                                p_sheet.SetValue(my_row, 8, sheet2.GetValue(row, 36 + (iPersonCnt - 1) * 2))
                                'SENSA
                                p_sheet.SetValue(my_row, 9, sheet2.GetValue(row, 35 + (iPersonCnt - 1) * 2))
                            End If
                            '数量
                            p_sheet.SetValue(my_row, 6, sheet2.GetValue(row, 27))
                            ''依頼番号
                            p_sheet.SetValue(my_row, 16, sheet2.GetValue(row, 6))
                            '明細No
                            p_sheet.SetValue(my_row, 17, sheet2.GetValue(row, 10))
                            '項目：IQ-TOTAL SHEET 1 / 5 / 18 
                            p_sheet.SetValue(my_row, 18, sheet2.GetValue(row, 2))

                            ' No keeps counting across the pages of a block and restarts at 1 only
                            ' for a new block.
                            No += 1
                            my_row += 1
                            big_pcnt = big_pcnt + 1
                            BIGTOT = BIGTOT + 1
                            ' A page holds MaxPcnt lines. A new page is added only when another
                            ' part line follows; otherwise the block ends at the next row as on
                            ' any other page.
                            If big_pcnt >= MaxPcnt Then
                                If sheet2.Cells(row + 1, 1).Value = "1" Then
                                    'ページを作る
                                    p_sheet.Rows(my_row + 0).Visible = False
                                    p_sheet.Rows(my_row + 1).Visible = False
                                    p_sheet.Rows(my_row + 2).Visible = False
                                    ' Page 1 places the second copy of the template at row 76, and
                                    ' page 2 places the third at row 152. The template block is
                                    ' pasted at this row.
                                    my_row = (MaxRcnt + 1) * Page
                                    Page = Page + 1     'ページカウンターup
                                    ' The first 75 rows and 16 columns of the template are copied
                                    ' through the clipboard and pasted at the new page's first
                                    ' row. Row heights are then set from the first page, row by
                                    ' row, so each page prints alike.
                                    sheet1.ClipboardCopy(New FarPoint.Win.Spread.Model.CellRange(0, 0, MaxRcnt, 16), ClipboardCopyOptions.All)
                                    p_sheet.SetActiveCell(my_row, 0)
                                    p_sheet.ClipboardPaste(ClipboardPasteOptions.All)
                                    p_sheet.ClearSelection()
                                    For j = 0 To MaxRcnt - 1
                                        p_sheet.Rows(my_row + j).Height = p_sheet.Rows(CInt(j)).Height
                                    Next
                                    p_sheet.SetRowPageBreak(my_row, True)     '行に改ページ設定
                                    pcnt = pcnt + 1     '実行数
                                    big_pcnt = 0
                                    ' Leaving the inner loop with iState still 3 sends control
                                    ' back to case 3, which writes the header onto the new page
                                    ' before the next line.
                                    iState = 3
                                    Exit While
                                Else
                                    ' The loop keeps going; the next row has no part mark, so the
                                    ' branch below closes the block.
                                    iState = 6
                                End If
                            End If
                        Else
                            While True
                                ' Column 1 is blanked from the row after the last line down to the
                                ' template row marked "EP" in column 15. my_row is left on the row
                                ' after "EP", where the total is written.
                                If p_sheet.GetValue(my_row, 15) = "EP" Then
                                    p_sheet.SetValue(my_row, 1, "")
                                    my_row = my_row + 1
                                    Exit While
                                End If
                                p_sheet.SetValue(my_row, 1, "")
                                my_row = my_row + 1
                            End While
                            ' row steps back to the last part line, so state 6 can test the row
                            ' after it for the end of the data.
                            row = row - 1
                            iState = 6
                            Exit While
                        End If
                    End While
                Case 6
                    ' Columns 14 to 18 hold values kept for reading back and are hidden from view.
                    ' Printing also stops at column 13.
                    p_sheet.Columns(14).Visible = False         'カラム管理No(非表示）
                    p_sheet.Columns(15).Visible = False         'カラム対象部構成(非表示）
                    p_sheet.Columns(16).Visible = False         'カラム依頼番号
                    p_sheet.Columns(17).Visible = False         'カラム明細No
                    p_sheet.Columns(18).Visible = False         'カラム２１０_品番

                    ' The total is added only when no further block follows in sheet2.
                    If sheet2.Cells(row + 1, 0).Value = "" Then
                        Dim fromrow As Integer = 11
                        Dim torow As Integer = 70
                        ' Each extra page adds the same range shifted by 76 rows. With Page 3 the
                        ' result is SUM(M11:M70)+SUM(M87:M146)+SUM(M163:M222).
                        Dim formula As String = "SUM(" & "M" & fromrow & ":M" & torow & ")"
                        For kk As Long = 1 To Page - 1
                            Dim bufkk As Long = (76) * kk
                            formula &= "+SUM(" & "M" & (fromrow + bufkk) & ":M" & (torow + bufkk) & ")"
                        Next
                        p_sheet.SetFormula(my_row + 0, 12, formula)  '合計数
                        If iPersonCnt > 0 Then
                            ' The count stored by Import8 from the row above the "E" mark is
                            ' placed under the total.
                            p_sheet.SetValue(my_row + 1, 12, sheet2.GetValue(4, 49 + (iPersonCnt - 1)))
                        End If
                    End If
                    Dim pri As New FarPoint.Win.Spread.PrintInfo()
                    pri.ShowRowHeader = FarPoint.Win.Spread.PrintHeader.Hide : pri.ShowColumnHeader = FarPoint.Win.Spread.PrintHeader.Hide : pri.ShowGrid = False
                    pri.ColStart = 0 : pri.ColEnd = 13 : pri.RowStart = 0 : pri.RowEnd = p_sheet.RowCount - 1
                    pri.UseMax = True : pri.PrintType = FarPoint.Win.Spread.PrintType.CellRange : pri.Orientation = FarPoint.Win.Spread.PrintOrientation.Portrait : pri.BestFitCols = True
                    p_sheet.PrintInfo = pri
                    p_sheet.Protect = True
                    fp.Sheets(0).Protect = True

                    '保存 保護を設定
                    If System.IO.File.Exists(sFilename) Then
                        System.IO.File.Delete(sFilename)
                    End If
                    Dim fs As FileStream = New FileStream(sFilename, FileMode.CreateNew, FileAccess.Write)
                    fp.SaveExcel(fs, FarPoint.Excel.ExcelSaveFlags.NoFlagsSet)
                    fs.Close()
                    fs.Dispose()


                    ' An empty marker in the row after the last line ends the export. Otherwise
                    ' the next row must start a new "L" block in state 0, with a new file number
                    ' and No reset to 1.
                    If sheet2.Cells(row + 1, 0).Value = "" Then
                        Exit While
                    End If
                    iState = 0
                    Page = Page + 1
                    iPgcnt = iPgcnt + 1
                    No = 1
                    row = row + 1
            End Select
        End While

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Return True

    End Function
    '+++ 2013.02.04 追加 End   ---------------------------------------------+++

End Module
