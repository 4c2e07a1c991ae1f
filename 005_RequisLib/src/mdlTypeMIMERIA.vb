' Converts requisition spreadsheets between an external Excel layout and the program's work sheet,
' and writes the work sheet back out as paged requisition forms. Import4 opens one Excel file and
' copies its header cells and item rows into fixed cells of sheet 0 of the given FpSpread. Export4
' tests one header cell of that sheet and hands the whole book to Export_Deck, which builds SP-1
' forms, or to Export_Engine, which splits the same items into SP-2 and SP-3 pages in two passes.
' Both exporters walk sheet 0 row by row as a state machine keyed on k, paste copies of the
' template in sheet 1 as 49-row pages, and save one numbered .xls file per form. The header row 4
' and the item columns that Import4 fills are among the cells the exporters read back.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.IO
Imports log4net

''' <summary>
''' Option Compare Text makes every "=" or "&lt;&gt;" test on strings here case-insensitive, so
''' "deck" matches "DECK" and "e" matches "E". Option Strict Off lets Object cell values be compared
''' with numbers and used directly as If conditions through late binding.
''' </summary>
Module mdlTypeMIMERIA

    Private Const MaxPcnt = 6
    ''' <summary>
    ''' Height in rows of one printed page and of the template block that is pasted for each new
    ''' page. Page-number cells sit at row 5 + (page - 1) * 49, so page 3's number goes in row 103.
    ''' </summary>
    Private Const MaxRcnt = 49
    Private m_deb As Boolean
    ''' <summary>
    ''' Logger named after the module, used for BEGIN, END and "Return n" trace lines. The n tells
    ''' which early False exit a method took.
    ''' </summary>
    Private ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' Fills sheet 0 of p_Book from the Excel file p_Fname and returns True. It returns False when
    ''' the file does not exist or OpenExcel fails. Only the cells named below are written, so any
    ''' other cells of p_Book keep their old values.
    ''' </summary>
    Public Function Import4(ByVal p_Book As FarPoint.Win.Spread.FpSpread, ByVal p_Fname As String, ByVal p_DateFmt As String) As Boolean

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        '雛形取得
        If File.Exists(p_Fname) = False Then
            ' Exit codes 1 and 2 in the trace tell the missing-file exit apart from the
            ' failed-open exit.
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
            '要求書がない場合
            Return False
        End If
        '介在場所変換
        Dim l_Book2 As New FarPoint.Win.Spread.FpSpread
        Dim l_Sheet1 As FarPoint.Win.Spread.SheetView = Nothing
        Dim l_Sheet2 As FarPoint.Win.Spread.SheetView = Nothing
        Dim R As Integer
        Dim sR As Integer
        ' Uses the file's creation time, not its last write time, formatted with VB Format and the
        ' caller's pattern. It ends up in row 4, column 12.
        Dim l_CreateDate As String = Format(File.GetCreationTime(p_Fname), p_DateFmt)
        Dim l_Inkind As Short
        Dim l_Forward As String

        'エクセルを開く
        Dim fs As New FileStream(p_Fname, FileMode.Open, FileAccess.Read)
        ' The Finally closes the stream on every path, including the early Return and an exception
        ' from OpenExcel. The workbook is held in l_Book2 afterwards, so the stream is not needed
        ' past this block.
        Try
        If (l_Book2.OpenExcel(fs) = False) Then
            fs.Close()
            fs.Dispose()
            log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return False
        End If
        Finally
        fs.Close()
        fs.Dispose()
        End Try

        ' Target is the first sheet of the caller's book; source is the first sheet of the file
        ' just opened.
        l_Sheet1 = p_Book.Sheets(0)
        l_Sheet2 = l_Book2.Sheets(0)

        ' Header cells of row 1. Source cell (3,17) is copied both here and to (4,3). Source (4,3)
        ' lands in (1,11), the cell Export4 compares with "DECK" to choose the exporter.
        With l_Sheet1
            .SetValue(1, 3, l_Sheet2.GetValue(3, 17))
            .SetValue(1, 11, l_Sheet2.GetValue(4, 3))
            .SetValue(1, 17, l_Sheet2.GetValue(6, 17))
            ' l_Forward goes to (1,15), which both exporters read back to compute their own
            ' l_InKind.
            l_Forward = l_Sheet2.GetValue(5, 17)
            .SetValue(1, 15, l_Forward)

            ' Defaults to 1, unlike the exporters, which default to 0. VB treats Nothing as equal
            ' to "", so an empty source cell also keeps 1. A non-empty value must be at least two
            ' characters long and end in two digits, or Substring or CShort throws. For example,
            ' "LG03" gives 3.
            l_Inkind = 1
            If l_Forward <> "" Then
                l_Inkind = CShort(l_Forward.Substring(l_Forward.Length - 2, 2))
            End If

            ' Row 4 is the row the exporters read as row l, the row after the "L" row. Columns 2
            ' and 3 of it and the triple below feed the page header.
            .SetValue(4, 3, l_Sheet2.GetValue(3, 17))
            .SetValue(4, 2, l_Sheet2.GetValue(2, 17))
            .SetValue(4, 12, l_CreateDate)
            .SetValue(4, 13, "Headquarters")

            ' Each l_Inkind owns three adjacent columns starting at 18. For l_Inkind 2 these are
            ' 21, 22 and 23. Both exporters' case 2 read back exactly these columns with the same
            ' formula.
            If (l_Inkind > 0) Then
                .SetValue(4, 18 + (l_Inkind - 1) * 3, l_Sheet2.GetValue(4, 17))
                .SetValue(4, 19 + (l_Inkind - 1) * 3, l_Sheet2.GetValue(47, 16))
                .SetValue(4, 20 + (l_Inkind - 1) * 3, l_Sheet2.GetValue(47, 17))
            End If

            ' The source item list is read from row 16 on, and items are written to the target
            ' from row 7 on.
            R = 16
            sR = 7
            Do
                ' Stops at the end of the source sheet.
                If R >= l_Sheet2.RowCount Then Exit Do
                If DECODE_Str(l_Sheet2.Cells(R, 17).Value) <> "" And DECODE_Str(l_Sheet2.Cells(R, 19).Value) <> "" Then
                    ' Item rows are marked "H" / "1" in columns 0 and 1; the exporters accept a
                    ' row as an item when column 1 equals 1. Source column 17 goes to column 6,
                    ' the value Export_Engine compares with its kind cell. Source column 11 goes
                    ' to column 27, which the exporters place in column L of the amount formula.
                    .SetValue(sR, 0, "H")
                    .SetValue(sR, 1, "1")
                    .SetValue(sR, 3, l_Sheet2.GetValue(3, 17))
                    .SetValue(sR, 4, l_Sheet2.GetValue(2, 17))
                    .SetValue(sR, 2, l_Sheet2.GetValue(R, 19))
                    .SetValue(sR, 6, l_Sheet2.GetValue(R, 17))
                    .SetValue(sR, 10, l_Sheet2.GetValue(R, 18))
                    .SetValue(sR, 27, l_Sheet2.GetValue(R, 11))

                    ' Each l_Inkind owns a pair of columns from 35. For l_Inkind 3 the value goes
                    ' to column 39, the column the exporters read for column P. This branch falls
                    ' to the else only for a value of 0 or less, such as a suffix "00".
                    If l_Inkind > 0 Then
                        .SetValue(sR, 35 + (l_Inkind - 1) * 2, l_Sheet2.GetValue(R, 15))
                    Else
                        .SetValue(sR, 35, 0)
                    End If
                    ' sR advances only when an item is written, so target items sit on consecutive
                    ' rows however many source rows were skipped.
                    sR = sR + 1
                ElseIf DECODE_Str(l_Sheet2.Cells(R, 17).Value) = "E" Then
                    For i As Short = 1 To 5
                        R = R + 1
                        If DECODE_Str(l_Sheet2.Cells(R, 17).Value) = "S" Then
                            Exit For
                        End If
                    Next

                    ' Besides the end of the sheet, this is the only exit from the loop: an "E"
                    ' with no "S" in the next five rows.
                    If DECODE_Str(l_Sheet2.Cells(R, 17).Value) <> "S" Then Exit Do
                End If
                ' Every other row (blank, half filled, or an "S" reached without a preceding "E")
                ' is skipped.
                R = R + 1
            Loop

        End With

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Return True
    End Function

    ''' <summary>
    ''' Writes numbered requisition files derived from p_outFname and returns the chosen exporter's
    ''' result. It does not change p_Book's sheet 0 values.
    ''' </summary>
    Public Function Export4(ByVal p_Book As FarPoint.Win.Spread.FpSpread, _
                            ByVal p_outFname As String, _
                            ByVal p_DateFmt As String) As Boolean

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        'このテンプレの場合、デッキ部門用から先に作る
        '　but SP-2とSP-3が同時に存在した場合は、先にデッキ部門用かつSP-2の要求書を作ることにした模様

        Dim l_Sheet1 As FarPoint.Win.Spread.SheetView = p_Book.Sheets(0)
        Dim l_Sheet2 As FarPoint.Win.Spread.SheetView = p_Book.Sheets(1)

        Dim l_ret As Boolean
        ' The comparison is case-insensitive because of Option Compare Text. Any value other than
        ' "DECK", including an empty cell, goes to Export_Engine.
        If l_Sheet1.Cells(1, 11).Value = "DECK" Then
            l_ret = Export_Deck(p_Book, p_outFname, p_DateFmt)
        Else
            l_ret = Export_Engine(p_Book, p_outFname, p_DateFmt)
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Return l_ret

    End Function
    ''' <summary>
    ''' Builds SP-1 forms. k drives a state machine: 0 opens a new file and writes the first page's
    ''' header, 2 reads the "L" row and 3 the "H" row and the first items. 5 decides between a new
    ''' page (1) and finishing (6); 1 pastes a page and sets 4 so the item loop below the Select
    ''' continues. It returns False as soon as an expected "L" or "H" row is missing; files saved
    ''' for earlier forms stay on disk.
    ''' </summary>
    Private Function Export_Deck(ByVal p_Book As FarPoint.Win.Spread.FpSpread, _
                                 ByVal p_outFname As String, _
                                 ByVal p_DateFmt As String) As Boolean
        '　デッキ用要求書作成
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim l_Sheet1 As FarPoint.Win.Spread.SheetView
        Dim l_Sheet2 As FarPoint.Win.Spread.SheetView
        l_Sheet1 = p_Book.Sheets(0)
        l_Sheet2 = p_Book.Sheets(1)

        Dim l_Book As New FarPoint.Win.Spread.FpSpread
        Dim l_Sheet As FarPoint.Win.Spread.SheetView = Nothing
        Dim l_FileName As String = ""

        '要求書枚数
        Dim l_Senban As Short
        'ページ数
        Dim l_PageCnt As Short
        Dim i As Integer
        Dim l As Integer
        Dim j As Integer
        Dim k As Byte
        Dim l_InKind As Short
        Dim sR As Short
        Dim cnt As Integer
        Dim anum As Short
        Dim l_String As String = ""
        Dim l_Forward As String

        ' One shared cell type carrying the caller's date pattern, assigned to every date cell on
        ' every page.
        Dim l_Formatter As New FarPoint.Win.Spread.CellType.GeneralCellType
        With l_Formatter
            .FormatString = p_DateFmt
        End With

        '初期値代入
        l_Senban = 1 '枚数
        k = 0
        i = 3

        Do

            Select Case k
                Case 0
                    ' Form number n is inserted before ".xls": "req.xls" with l_Senban 2 gives
                    ' "req-2.xls". If p_outFname contains no ".xls", Replace returns it unchanged.
                    l_FileName = Replace(p_outFname, ".xls", "-" + CStr(l_Senban) + ".xls")

                    '１ページ作成
                    '書込み用シート新規作成
                    l_Book.Sheets.Count = 1
                    ' The same output book is reused for every form; setting Count to 1 leaves a
                    ' single sheet to receive the template.
                    l_Sheet = l_Book.Sheets(0)

                    'シートコピー
                    CopySheet(l_Sheet2, l_Sheet)

                    'コピーシートに書込み処理
                    With l_Sheet
                        ' On the first page the header block starts at row 3, and the item rows
                        ' computed later are offsets from it.
                        j = 3
                        .SheetName = "Requisition"          'シート名変更
                        ' Clears (0,22) in the output sheet. In the input sheet, Export_Engine
                        ' reads this cell as its kind value.
                        .SetValue(0, 22, "")                'マクロシートの一番上 要求書枚数保持

                        '　上欄書き込み
                        '2015/08/12 要求NoをL列ベースへ変更（3 → j + 0 ）
                        .SetValue(j + 0, 17, l_Sheet1.GetValue(1, 3))    '要求NO

                        '　　レグNo
                        l_Forward = l_Sheet1.GetValue(1, 15)
                        ' Columns 17 to 20 of the output hold copies of input values and are
                        ' hidden before saving.
                        .SetValue(j + 2, 17, l_Forward)

                        ' Unlike Import4, the default here is 0, so an empty value writes 0 to
                        ' every item's column 15 and skips the three-column header values. As in
                        ' Import4, a non-empty value must end in two digits.
                        l_InKind = 0
                        If l_Forward <> "" Then
                            l_InKind = CShort(l_Forward.Substring(l_Forward.Length - 2, 2))
                        End If

                        .SetValue(j + 3, 17, l_Sheet1.GetValue(1, 17))

                        '2015/08/12 船名をL列ベースへ変更（4 → j + 0 ）
                        .SetValue(j + 0, 3, l_Sheet1.GetValue(1, 4))     '船名

                        '2015/08/12 納期をL列ベースへ変更（5 → j + 1 ）
                        .SetValue(j + 1, 3, l_Sheet1.GetValue(1, 11))    '納期
                    End With

                    ' j is set to the page's header origin. anum numbers items across all pages of
                    ' this form, and l_PageCnt counts pages for the "( n / m )" labels.
                    k = 2
                    j = 3
                    anum = 1
                    l_PageCnt = 1

                    Continue Do

                Case 1
                    'テンプレート書き込み
                    With l_Sheet

                        '全体コピー
                        l_Sheet2.ClipboardCopy(New FarPoint.Win.Spread.Model.CellRange(0, 0, MaxRcnt, 21))

                        ' j was set by case 5 to the next page's first row, a multiple of 49: 49
                        ' for page 2, 98 for page 3.
                        .SetActiveCell(j, 0)             '貼付ポジション設定
                        .ClipboardPaste()                'ペースト

                        .ClearSelection()

                        ' Gives the pasted block the same row heights as rows 0 to 48 of the first
                        ' page.
                        For trow As Short = 0 To 48
                            .Rows(j + trow).Height = .Rows(trow).Height
                        Next

                        ' Forces each 49-row block to start a new printed page.
                        .SetRowPageBreak(j, True)

                        'タイトル部
                        j = j + 3

                        ' With j at page start + 3, the title lands at page rows 7 to 9, the same
                        ' offsets as on the first page (3 + 4 = 7).
                        .SetValue(j + 4, 1, "FORM:SP-1")
                        .SetValue(j + 4, 4, "Spare parts for Deck Dep.")
                        .SetValue(j + 5, 4, "Cargo Gear, Cargo Pump, Deck Machine, Navigation Equipment,")
                        .SetValue(j + 6, 4, "Rader and Radio Equipment.")

                        ' j becomes page start + 2, so j + 1 is the row that matches sheet row 3
                        ' (A1 row 4) on the first page.
                        j = j - 1 '1ぽへ下がる

                        '計算式書込み
                        .SetFormula(j + 1, 3, "T(D4)") : .Cells(j + 1, 3).Locked = True
                        .SetFormula(j + 2, 3, "T(D5)") : .Cells(j + 2, 3).Locked = True
                        .SetFormula(j + 3, 3, "If(D6="""","""",D6)") : .Cells(j + 3, 3).Locked = True

                        ' I4 is the first page's date cell written in case 2, shown here with the
                        ' same date format.
                        .SetFormula(j + 1, 8, "I4") : .Cells(j + 1, 8).CellType = l_Formatter : .Cells(j + 1, 8).Locked = True
                        .SetFormula(j + 2, 8, "If(I5="""","""",I5)") : .Cells(j + 2, 8).Locked = True

                        .SetFormula(j + 1, 15, "If(P4="""","""",P4)") : .Cells(j + 1, 15).Locked = True
                        .SetFormula(j + 2, 15, "If(P5="""","""",P5)") : .Cells(j + 2, 15).Locked = True
                        .SetFormula(j + 5, 15, "If(P8="""","""",P8)") : .Cells(j + 5, 15).Locked = True
                        ' P10 is the first page's second date field at row 9, column P.
                        .SetFormula(j + 7, 15, "P10") : .Cells(j + 7 + 0, 15).CellType = l_Formatter : .Cells(j + 7 + 0, 15).Locked = True

                        ' Q48 is row 47, column Q, which case 2 filled from the input's
                        ' three-column header values.
                        .SetFormula(j + 45, 16, "Q48") : .Cells(j + 45, 16).Locked = True

                        'ヘッダー
                        .SetValue(2, 17, l_Sheet1.GetValue(l, 2))
                        If l_InKind > 0 Then
                            .SetValue(4, 17, l_Sheet1.GetValue(l, 18 + (l_InKind - 1) * 3))
                        End If

                    End With

                    ' k = 4 lets the Select fall through to the item loop, which reads the next
                    ' input row after i.
                    sR = 0
                    k = 4

                    ' j becomes page start + 16, the same first item row as on page 1 (3 + 13). On
                    ' page 2 this is row 65.
                    j = j + 14
                    l_PageCnt = l_PageCnt + 1

                    Continue Do
                Case 2
                    '内容書込み
                    If (l_Sheet1.Cells(i, 0).Value = "L") And (l_Sheet1.Cells(i, 1).Value = 0) Then

                        '行インクリメント
                        i = i + 1 : l = i

                        'テンプレート書き込み
                        With l_Sheet

                            'タイトル部
                            .SetValue(j + 4, 1, "FORM:SP-1")
                            .SetValue(j + 4, 4, "Spare parts for Deck Dep.")
                            .SetValue(j + 5, 4, "Cargo Gear, Cargo Pump, Deck Machine, Navigation Equipment,")
                            .SetValue(j + 6, 4, "Rader and Radio Equipment.")

                            '内容書込み
                            .SetValue(j + 2, 3, l_Sheet1.GetValue(i, 4))
                            .SetValue(j + 0, 8, l_Sheet1.GetValue(i, 8))
                            .Cells(j + 0, 8).CellType = l_Formatter

                            .SetValue(j + 1, 15, l_Sheet1.GetValue(i, 9))
                            .SetValue(j + 4, 15, l_Sheet1.GetValue(i, 7))
                            .SetValue(j + 6, 15, l_Sheet1.GetValue(i, 6))
                            .Cells(j + 6, 15).CellType = l_Formatter
                        End With

                        'ヘッダー(Continue)
                        l_Sheet.SetValue(2, 17, l_Sheet1.GetValue(i, 2))
                        '2014/10/03 MOD START
                        If l_InKind > 0 Then
                            l_Sheet.SetValue(4, 17, l_Sheet1.GetValue(i, 18 + (l_InKind - 1) * 3))
                            l_Sheet.SetValue(47, 16, l_Sheet1.GetValue(i, 19 + (l_InKind - 1) * 3))
                            l_Sheet.SetValue(47, 17, l_Sheet1.GetValue(i, 20 + (l_InKind - 1) * 3))
                        End If
                        '2014/10/03 MOD END

                        '行インクリメント
                        i = i + 2

                        ' j = 16 is the first item slot on page 1.
                        j = j + 13
                        sR = 0
                        cnt = 0
                        k = 3
                        l_PageCnt = 1
                    Else
                        ' Exit code 1 means the expected "L" row was not found at i.
                        log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
                        Return False
                    End If

                    Continue Do

                Case 3
                    ' The items of a form must be preceded by an "H" row with 0 in column 1;
                    ' otherwise the method returns False with exit code 2.
                    If l_Sheet1.Cells(i, 0).Value = "H" And l_Sheet1.Cells(i, 1).Value = 0 Then

                        Do
                            '行インクリメント
                            i = i + 1

                            '内容書込み
                            If l_Sheet1.Cells(i, 1).Value = 1 Then


                                '書き込み処理
                                With l_Sheet

                                    '2015/08/04 テンプレートの項目to追加
                                    .SetValue(j + 0, 0, anum)
                                    ' Input columns 7, 8 and 31 fill column B on three rows, and
                                    ' 13, 14 and 12 fill column G. 19, 23 and 27 fill J, K and L,
                                    ' where L is the factor in the amount formula.
                                    .SetValue(j + 0, 1, l_Sheet1.GetValue(i, 7))
                                    .SetValue(j + 1, 1, l_Sheet1.GetValue(i, 8))
                                    .SetValue(j + 2, 1, l_Sheet1.GetValue(i, 31))

                                    .SetValue(j + 0, 3, l_Sheet1.GetValue(i, 11))

                                    .SetValue(j + 0, 6, l_Sheet1.GetValue(i, 13))
                                    .SetValue(j + 1, 6, l_Sheet1.GetValue(i, 14))
                                    .SetValue(j + 2, 6, l_Sheet1.GetValue(i, 12))

                                    '有償・無償は判定基準不明
                                    .SetValue(j + 0, 9, l_Sheet1.GetValue(i, 19))
                                    .SetValue(j + 0, 10, l_Sheet1.GetValue(i, 23))
                                    .SetValue(j + 0, 11, l_Sheet1.GetValue(i, 27))

                                    ' Both flags come from header row l, not from the item row, so
                                    ' every item of a form gets the same marks. A blank cell
                                    ' converts to False.
                                    If l_Sheet1.Cells(l, 17).Value Then
                                        .SetValue(j + 0, 12, "Urgent")
                                    Else
                                        .SetValue(j + 0, 12, "")
                                    End If

                                    If l_Sheet1.Cells(l, 16).Value Then
                                        .SetValue(j + 1, 12, "Dock Use")
                                    Else
                                        .SetValue(j + 1, 12, "")
                                    End If

                                    ' Column P takes the item's value from the column pair that
                                    ' l_InKind selects, or 0 when l_InKind is 0.
                                    If l_InKind > 0 Then
                                        .SetValue(j + 0, 15, l_Sheet1.GetValue(i, 35 + (l_InKind - 1) * 2))
                                    Else
                                        .SetValue(j + 0, 15, 0)
                                    End If

                                    ' j is 0-based, but A1 references are 1-based, hence j + 1. At
                                    ' j = 16 this writes IF(P17="","",L17*P17) into Q17, so the
                                    ' amount is blank only when P is empty.
                                    .SetFormula(j + 0, 16, "IF(P" & j + 1 & "="""","""",L" & j + 1 & "*P" & j + 1 & ")")
                                    .Cells(j + 0, 16).Locked = True

                                    ' Hidden copies of the item's columns 6, 10 and 2 go to
                                    ' columns R, S and T.
                                    .SetValue(j + 0, 17, l_Sheet1.GetValue(i, 6))
                                    .SetValue(j + 0, 18, l_Sheet1.GetValue(i, 10))
                                    .SetValue(j + 0, 19, l_Sheet1.GetValue(i, 2))


                                End With

                                anum = anum + 1

                                '行インクリメント
                                j = j + 5
                                ' sR counts used slots on the current page. Six slots from row 16
                                ' end at row 46 (16 + 6 * 5), leaving three rows before the next
                                ' page at 49.
                                sR = sR + 1
                                cnt = cnt + 1

                                ' When the page is full, i stays on the last item written, so case
                                ' 5 looks at the row right after it.
                                If sR >= 6 Then Exit Do
                            Else
                                'siv列が数値でなければ抜ける
                                Exit Do
                            End If
                        Loop

                    Else
                        '大項目行がなければエラー
                        log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod().Name)
                        Return False

                    End If

                    '項目が空になったら
                    k = 5

                    Continue Do

                ' Empty on purpose: with k = 4, control leaves the Select and runs the item loop
                ' below. Only case 1 sets k to 4.
                Case 4
                    'そのまま次の行へ以下ルーチンへ
                Case 5
                    ' 項目数終わったら小項目探し
                    i = i + 1

                    ' Another item follows, so i steps back one and the item loop's i + 1 reaches
                    ' it. A single non-item row between items is therefore passed over, and the
                    ' items after it start on a new page.
                    If l_Sheet1.Cells(i, 1).Value = 1 Then
                        i = i - 1 '一個戻す
                        Do While sR < 6
                            j = j + 5
                            sR = sR + 1
                        Loop
                        j = j + 3 'page切り替え
                        k = 1
                    Else
                        '次の行が小項目なら停止
                        k = 6
                    End If

                    Continue Do

                Case 6

                    ' Jumps over the item loop and its Continue Do to the finishing code at metc.
                    GoTo metc

                Case Else

                    ' Any other k just runs the Select again.
                    Continue Do

            End Select

            '商品項目数増加
            Do
                ' Runs after case 1 (k = 4). Each pass reads the next input row and writes it into
                ' the next slot, using the same layout as case 3.
                i = i + 1
                If l_Sheet1.Cells(i, 1).Value = 1 Then

                    '書き込み処理
                    With l_Sheet
                        '2015/08/04 テンプレートの項目to追加
                        .SetValue(j + 0, 0, anum)
                        .SetValue(j + 0, 1, l_Sheet1.GetValue(i, 7))
                        .SetValue(j + 1, 1, l_Sheet1.GetValue(i, 8))
                        .SetValue(j + 2, 1, l_Sheet1.GetValue(i, 31))

                        .SetValue(j + 0, 3, l_Sheet1.GetValue(i, 11))

                        .SetValue(j + 0, 6, l_Sheet1.GetValue(i, 13))
                        .SetValue(j + 1, 6, l_Sheet1.GetValue(i, 14))
                        .SetValue(j + 2, 6, l_Sheet1.GetValue(i, 12))

                        'SS行0615 有償・無償の空白追記
                        .SetValue(j + 0, 9, l_Sheet1.GetValue(i, 19))
                        .SetValue(j + 0, 10, l_Sheet1.GetValue(i, 23))
                        .SetValue(j + 0, 11, l_Sheet1.GetValue(i, 27))

                        If l_Sheet1.Cells(l, 17).Value Then
                            .SetValue(j + 0, 12, "Urgent")

                        Else
                            .SetValue(j + 0, 12, "")
                        End If
                        If l_Sheet1.Cells(l, 16).Value Then
                            .SetValue(j + 1, 12, "Dock Use")

                        Else
                            .SetValue(j + 1, 12, "")
                        End If

                        If l_InKind > 0 Then
                            .SetValue(j + 0, 15, l_Sheet1.GetValue(i, 35 + (l_InKind - 1) * 2))
                        Else
                            .SetValue(j + 0, 15, 0)
                        End If

                        .SetFormula(j + 0, 16, "IF(P" & j + 1 & "="""","""",L" & j + 1 & "*P" & j + 1 & ")")
                        .Cells(j + 0, 16).Locked = True

                        .SetValue(j + 0, 17, l_Sheet1.GetValue(i, 6))
                        .SetValue(j + 0, 18, l_Sheet1.GetValue(i, 10))
                        .SetValue(j + 0, 19, l_Sheet1.GetValue(i, 2))
                    End With

                    anum = anum + 1

                    j = j + 5 '1行と空白1行は不要
                    sR = sR + 1
                    cnt = cnt + 1

                    'siv列が数値である間は足す
                    If sR >= 6 Then
                        k = 5
                        Exit Do
                    End If
                Else
                    k = 5
                    Exit Do
                End If

            Loop

            ' Restarts the state machine; metc is reached only through the GoTo in case 6.
            Continue Do
' Finishes the current form's file. l_PageCnt counts the first page from case 2 plus one for each
' run of case 1.
metc:

            For pno As Short = 1 To l_PageCnt
                ' With three pages, rows 5, 54 and 103 in column P get "( 1 / 3 )", "( 2 / 3 )"
                ' and "( 3 / 3 )".
                l_Sheet.SetValue(5 + (pno - 1) * (MaxRcnt), 15, "( " + CStr(pno) + " / " + CStr(l_PageCnt) + " )")
            Next

            '最後にtotal書込んで終了
            j = (j / MaxRcnt + IIf(j Mod MaxRcnt <> 0, 1, 0)) * MaxRcnt

            With l_Sheet
                '　　シートプロテクト

                .Columns(17).Visible = False
                .Columns(18).Visible = False
                .Columns(19).Visible = False
                .Columns(20).Visible = False

                '印刷設定
                Dim pinfo As New FarPoint.Win.Spread.PrintInfo
                ' Prints columns A to Q of every row of the sheet in landscape at 85 percent,
                ' without headers or grid lines.
                With pinfo
                    .ShowRowHeader = FarPoint.Win.Spread.PrintHeader.Hide
                    .ShowColumnHeader = FarPoint.Win.Spread.PrintHeader.Hide
                    .ShowGrid = False
                    .ColStart = 0
                    .ColEnd = 16
                    .RowStart = 0
                    .RowEnd = l_Sheet.RowCount - 1
                    .UseMax = True
                    .PrintType = FarPoint.Win.Spread.PrintType.CellRange
                    .Orientation = FarPoint.Win.Spread.PrintOrientation.Landscape
                    .ZoomFactor = 0.85

                End With
                .PrintInfo = pinfo

                ' Turns on sheet protection, which applies to the cells marked Locked above: the
                ' mirrored header formulas and the amount formulas.
                .Protect = True

            End With

            'ファイルが存在していれば消す
            If File.Exists(l_FileName) Then
                File.Delete(l_FileName)
            End If

            'ファイル名IF 2015/08/04
            Dim fs As New FileStream(l_FileName, FileMode.CreateNew, FileAccess.Write)
            l_Book.SaveExcel(fs)
            fs.Close()
            fs.Dispose()

            ' An empty column 0 in row i+1 ends the export. Otherwise a new form file starts, and
            ' its case 2 requires an "L" at row i. When the last page was full, i is still on the
            ' blank row after the items, so it first steps to the next row.
            If l_Sheet1.Cells(i, 0).Value = "" Then i = i + 1
            If l_Sheet1.Cells(i + 1, 0).Value = "" Then
                Exit Do
            Else
                'テンプレート書き込み
                k = 0
                ' The next form goes to a new file with the next number. Case 0 resets j, anum and
                ' the page count, and case 2 then expects the new form's "L" at row i.
                l_Senban = l_Senban + 1
            End If

        Loop

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Return True
    End Function
    ''' <summary>
    ''' Builds engine forms. For each form, pass 1 (s_Kind 1) writes SP-2 pages for items whose
    ''' column 6 equals the kind cell (0,22). Pass 2 appends SP-3 pages to the same sheet for the
    ''' other items, and the file is saved. The k states match Export_Deck, except that case 6 ends
    ''' a pass instead of always saving. It returns False on a missing "L" or "H" row.
    ''' </summary>
    Private Function Export_Engine(ByVal p_Book As FarPoint.Win.Spread.FpSpread, _
                                   ByVal p_outFname As String, _
                                   ByVal p_DateFmt As String) As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim l_Sheet1 As FarPoint.Win.Spread.SheetView
        Dim l_Sheet2 As FarPoint.Win.Spread.SheetView
        l_Sheet1 = p_Book.Sheets(0)
        l_Sheet2 = p_Book.Sheets(1)

        Dim l_Book As New FarPoint.Win.Spread.FpSpread
        Dim l_Sheet As FarPoint.Win.Spread.SheetView = Nothing
        Dim l_FileName As String = ""

        '要求書枚数
        Dim l_Senban As Short
        'ページ数
        Dim l_PageCnt As Short
        Dim i As Integer
        Dim j As Integer
        Dim k As Byte
        Dim l_InKind As Short
        Dim l_String As String = ""
        Dim l_Forward As String
        Dim l As Integer    'ヘッダー行
        Dim cnt As Integer  '明細数
        Dim sR As Short
        Dim anum As Short
        ' Grow is the current page's start row + 3. Erow is the number of SP-2 pages in front of
        ' the SP-3 pages and offsets pass 2's page-number rows.
        Dim Grow As Integer, Erow As Integer
        Dim l_Top As Integer    '要求書の先頭行（"L" の行）

        Dim l_Formatter As New FarPoint.Win.Spread.CellType.GeneralCellType
        With l_Formatter
            .FormatString = p_DateFmt
        End With

        '初期値代入
        Dim l_Kind As String
        ' Pass 1 keeps items whose column 6 equals this value and pass 2 the rest. String
        ' comparisons are case-insensitive.
        l_Kind = l_Sheet1.Cells(0, 22).Value
        l_Senban = 1 '枚数
        k = 0
        j = 0
        ' l_Top is the row of the current form's "L"; it moves to the next form's "L" when a file
        ' is finished.
        l_Top = 3

        '種別（Main or Other）
        Dim s_Kind As Short
        '小計処理用
        Dim l_Subcnt As Integer


        ' Reset to 0 at the end of a form so that Next makes it 1 again and the next form begins
        ' with pass 1.
        For s_Kind = 1 To 2

            l_PageCnt = 0
            l_Subcnt = 0
            ' Item numbers restart at 1 in each pass, so SP-3 items are numbered on their own.
            anum = 1


            If s_Kind = 1 Then
                i = l_Top
            Else
                ' k is 2 here only when pass 1 wrote no SP-2 item, so pass 2 re-reads from the form's
                ' "L" row at l_Top. Otherwise k is 1: pass 2 pastes a new page, and i=l_Top+3 (the
                ' "H" row) makes its item loop start at the form's first item.
                If k = 2 Then
                    i = l_Top
                Else
                    i = l_Top + 3
                End If
            End If

            Do

                Select Case k
                    Case 0
                        ' Case 0 runs only in pass 1: at the start and after a form is saved, when
                        ' s_Kind has just been set back to 1. It writes the same first-page header
                        ' as Export_Deck.
                        l_FileName = Replace(p_outFname, ".xls", "-" + CStr(l_Senban) + ".xls")

                        '１ページ作成
                        '書込み用シート新規作成
                        l_Book.Sheets.Count = 1
                        l_Sheet = l_Book.Sheets(0)

                        'シートコピー
                        CopySheet(l_Sheet2, l_Sheet)

                        '保存する項目コピー
                        With l_Sheet
                            j = 3
                            .SheetName = "Requisition"          'シート名変更
                            .SetValue(0, 22, "")                'マクロシートの一番上 要求書枚数保持

                            '　上欄書き込み
                            '2015/08/12 要求NoをL列ベースへ変更（3 → j + 0 ）
                            .SetValue(j + 0, 17, l_Sheet1.GetValue(1, 3))    '要求NO

                            '　　レグNo
                            l_Forward = l_Sheet1.GetValue(1, 15)
                            .SetValue(j + 2, 17, l_Forward)


                            l_InKind = 0
                            If l_Forward <> "" Then
                                ' A non-empty value must end in two digits, as in Export_Deck; an
                                ' empty one leaves l_InKind at 0.
                                l_InKind = CShort(l_Forward.Substring(l_Forward.Length - 2, 2))
                            End If

                            .SetValue(j + 3, 17, l_Sheet1.GetValue(1, 17))

                            '2015/08/12 船名をL列ベースへ変更（4 → j + 0 ）
                            .SetValue(j + 0, 3, l_Sheet1.GetValue(1, 4))     '船名

                            '2015/08/12 納期をL列ベースへ変更（5 → j + 1 ）
                            .SetValue(j + 1, 3, l_Sheet1.GetValue(1, 11))    '納期

                        End With

                        k = 2
                        j = 3
                        l_PageCnt = 1

                        Continue Do

                    Case 1
                        'テンプレート書き込み
                        With l_Sheet

                            '全体コピー
                            l_Sheet2.ClipboardCopy(New FarPoint.Win.Spread.Model.CellRange(0, 0, MaxRcnt, 21))

                            .SetActiveCell(j, 0)             '貼付ポジション設定
                            .ClipboardPaste()                'ペースト

                            .ClearSelection()

                            For trow As Short = 0 To 48
                                .Rows(j + trow).Height = .Rows(trow).Height
                            Next

                            .SetRowPageBreak(j, True)

                            'タイトル部
                            j = j + 3

                            ' Grow marks this page for case 5 and case 6. With the page at 98,
                            ' Grow is 101, and Grow - 3 gets back to the page start.
                            Grow = j

                            ' The page title follows the pass: SP-2 main engine for pass 1, SP-3
                            ' other engine for pass 2.
                            If s_Kind = 1 Then
                                .SetValue(j + 4, 1, "FORM:SP-2")
                                .SetValue(j + 4, 4, "Spare parts for Main Engine only.")
                                .SetValue(j + 5, 4, "")
                                .SetValue(j + 6, 4, "")
                            Else
                                .SetValue(j + 4, 1, "FORM:SP-3")
                                .SetValue(j + 4, 4, "Spare parts for Other Engine.")
                                .SetValue(j + 5, 4, "Other spare parts than the Main Engine, such as Electric, D/G, Boiler,")
                                .SetValue(j + 6, 4, "Auxiliaries, Propeller, Steam Tubes, Valuves and Pipes in Engine Room.")
                            End If

                            j = j - 1 '1ぽへ下がる

                            '計算式書込み
                            .SetFormula(j + 1, 3, "T(D4)") : .Cells(j + 1, 3).Locked = True
                            .SetFormula(j + 2, 3, "T(D5)") : .Cells(j + 2, 3).Locked = True

                            .SetFormula(j + 3, 3, "If(D6="""","""",D6)") : .Cells(j + 3, 3).Locked = True

                            '2014/08/10（日）7月分ファイナル
                            .SetFormula(j + 1, 8, "I4") : .Cells(j + 1, 8).CellType = l_Formatter : .Cells(j + 1, 8).Locked = True
                            .SetFormula(j + 2, 8, "If(I5="""","""",I5)") : .Cells(j + 2, 8).Locked = True

                            '2014/08/10（日）7月分ファイナル
                            .SetFormula(j + 1, 15, "If(P4="""","""",P4)") : .Cells(j + 1, 15).Locked = True
                            .SetFormula(j + 2, 15, "If(P5="""","""",P5)") : .Cells(j + 2, 15).Locked = True
                            .SetFormula(j + 5, 15, "If(P8="""","""",P8)") : .Cells(j + 5, 15).Locked = True
                            .SetFormula(j + 7, 15, "P10") : .Cells(j + 7 + 0, 15).CellType = l_Formatter : .Cells(j + 7 + 0, 15).Locked = True

                            '2014/08/10（日）ヘッダーフッター再実装
                            .SetFormula(j + 45, 16, "Q48") : .Cells(j + 45, 16).Locked = True

                            'ヘッダー
                            .SetValue(2, 17, l_Sheet1.GetValue(l, 2))
                            If l_InKind > 0 Then
                                .SetValue(4, 17, l_Sheet1.GetValue(l, 18 + (l_InKind - 1) * 3))
                            End If

                        End With

                        sR = 0
                        ' k = 4 falls through to the item loop; j then moves to the page's first
                        ' item row, page start + 16.
                        k = 4

                        j = j + 14
                        l_PageCnt = l_PageCnt + 1

                        Continue Do
                    Case 2
                        '内容書込み
                        If (l_Sheet1.Cells(i, 0).Value = "L") And (l_Sheet1.Cells(i, 1).Value = 0) Then
                            ' On the first page j is 3, so Grow is again page start (0) + 3.
                            Grow = j

                            '行インクリメント
                            i = i + 1 : l = i

                            'テンプレート書き込み
                            With l_Sheet

                                'タイトル部
                                If s_Kind = 1 Then
                                    l_Sheet.SetValue(j + 4, 1, "FORM:SP-2")
                                    l_Sheet.SetValue(j + 4, 4, "Spare parts for Main Engine only.")
                                    l_Sheet.SetValue(j + 5, 4, "")
                                    l_Sheet.SetValue(j + 6, 4, "")
                                Else
                                    l_Sheet.SetValue(j + 4, 1, "FORM:SP-3")
                                    l_Sheet.SetValue(j + 4, 4, "Spare parts for Other Engine.")
                                    l_Sheet.SetValue(j + 5, 4, "Other spare parts than the Main Engine, such as Electric, D/G, Boiler,")
                                    l_Sheet.SetValue(j + 6, 4, "Auxiliaries, Propeller, Steam Tubes, Valuves and Pipes in Engine Room.")
                                End If

                                '内容書込み
                                l_Sheet.SetValue(j + 2, 3, l_Sheet1.GetValue(i, 4))
                                l_Sheet.SetValue(j + 0, 8, l_Sheet1.GetValue(i, 8))
                                l_Sheet.Cells(j + 0, 8).CellType = l_Formatter

                                l_Sheet.SetValue(j + 1, 15, l_Sheet1.GetValue(i, 9))
                                l_Sheet.SetValue(j + 4, 15, l_Sheet1.GetValue(i, 7))
                                l_Sheet.SetValue(j + 6, 15, l_Sheet1.GetValue(i, 6))
                                l_Sheet.Cells(j + 6, 15).CellType = l_Formatter

                            End With

                            '2015/08/11 ヘッダー部書込み（列を変更 2 → 17）
                            l_Sheet.SetValue(2, 17, l_Sheet1.GetValue(i, 2))

                            '2014/07/28（月）　最大２貴船名に対応
                            If l_InKind > 0 Then
                                l_Sheet.SetValue(4, 17, l_Sheet1.GetValue(i, 18 + (l_InKind - 1) * 3))
                                l_Sheet.SetValue(47, 16, l_Sheet1.GetValue(i, 19 + (l_InKind - 1) * 3))
                                l_Sheet.SetValue(47, 17, l_Sheet1.GetValue(i, 20 + (l_InKind - 1) * 3))

                            End If

                            '行インクリメント
                            i = i + 2

                            ' Same positions as Export_Deck: i moves to the "H" row and j to item
                            ' row 16.
                            j = j + 13
                            sR = 0
                            cnt = 0
                            k = 3
                            l_PageCnt = 1
                        Else
                            '見つからないときは最終いき
                            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
                            Return False
                        End If

                        Continue Do

                    Case 3
                        ' Exit code 2 means the "H" row expected two rows below the header data
                        ' row is missing.
                        If l_Sheet1.Cells(i, 0).Value = "H" And l_Sheet1.Cells(i, 1).Value = 0 Then

                            '見つかるまでインクリメント
                            Do
                                '2014/07/23（水）アップデート時にフラグを読んでないとゆう位置	メモ
                                '　已ルーチン内でフラグ読んだらまた面倒なことになるの繰返し
                                '行インクリメント
                                i = i + 1

                                If l_Sheet1.Cells(i, 1).Value = 1 Then

                                    ' Items of the other pass are skipped. Continue Do restarts
                                    ' this inner scan, so a skipped item uses no slot, number or
                                    ' count.
                                    If s_Kind = 1 Then
                                        If l_Sheet1.Cells(i, 6).Value <> l_Kind Then
                                            Continue Do

                                        End If

                                    Else
                                        If l_Sheet1.Cells(i, 6).Value = l_Kind Then
                                            Continue Do

                                        End If
                                    End If

                                    '書き込み処理
                                    With l_Sheet
                                        '2015/08/04 テンプレートの項目to追加
                                        .SetValue(j + 0, 0, anum)
                                        .SetValue(j + 0, 1, l_Sheet1.GetValue(i, 7))
                                        .SetValue(j + 1, 1, l_Sheet1.GetValue(i, 8))
                                        .SetValue(j + 2, 1, l_Sheet1.GetValue(i, 31))

                                        .SetValue(j + 0, 3, l_Sheet1.GetValue(i, 11))

                                        .SetValue(j + 0, 6, l_Sheet1.GetValue(i, 13))
                                        .SetValue(j + 1, 6, l_Sheet1.GetValue(i, 14))
                                        .SetValue(j + 2, 6, l_Sheet1.GetValue(i, 12))

                                        .SetValue(j + 0, 9, l_Sheet1.GetValue(i, 19))
                                        .SetValue(j + 0, 10, l_Sheet1.GetValue(i, 23))

                                        .SetValue(j + 0, 11, l_Sheet1.GetValue(i, 27))

                                        ' Urgent and Dock Use come from header row l and are the
                                        ' same for every item of the form.
                                        If l_Sheet1.Cells(l, 17).Value Then
                                            .SetValue(j + 0, 12, "Urgent")

                                        Else
                                            .SetValue(j + 0, 12, "")
                                        End If


                                        If l_Sheet1.Cells(l, 16).Value Then
                                            .SetValue(j + 1, 12, "Dock Use")

                                        Else
                                            .SetValue(j + 1, 12, "")
                                        End If


                                        If l_InKind > 0 Then
                                            .SetValue(j + 0, 15, l_Sheet1.GetValue(i, 35 + (l_InKind - 1) * 2))
                                        Else
                                            .SetValue(j + 0, 15, 0)
                                        End If

                                        ' Unlike Export_Deck, the amount is filled only when both
                                        ' L and P are numeric. At j = 16 this gives
                                        ' IF(AND(ISNUMBER(L17),ISNUMBER(P17)),L17*P17,"").
                                        .SetFormula(j + 0, 16, "IF(AND(ISNUMBER(L" & j + 1 & "),ISNUMBER(P" & j + 1 & ")),L" & j + 1 & "*P" & j + 1 & ","""")")

                                        .Cells(j + 0, 16).Locked = True

                                        .SetValue(j + 0, 17, l_Sheet1.GetValue(i, 6))
                                        .SetValue(j + 0, 18, l_Sheet1.GetValue(i, 10))
                                        .SetValue(j + 0, 19, l_Sheet1.GetValue(i, 2))

                                    End With
                                    '行目（現在明細数-１）増やす
                                    anum = anum + 1

                                    '行インクリメント
                                    j = j + 5
                                    sR = sR + 1
                                    cnt = cnt + 1
                                    ' Counts only this pass's items; case 6 reads it after pass 1.
                                    l_Subcnt = l_Subcnt + 1

                                    ' Six slots fill a page; i stays on the last item written.
                                    If sR >= 6 Then
                                        k = 5
                                        Exit Do

                                    End If
                                Else
                                    'W列が数値でなければ抜ける
                                    k = 5
                                    Exit Do
                                End If
                            Loop
                        Else
                            '大項目行がなければエラー
                            log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod().Name)
                            Return False

                        End If

                        Continue Do

                    Case 4
                        'そのまま次の行へ以下ルーチンへ
                    Case 5
                        ' 項目数終わったら小項目探し
                        i = i + 1

                        ' The next row is an item, but it may belong to the other pass. A new page
                        ' is pasted either way, and if nothing matching follows, the page stays
                        ' empty and is handled by the sR = 0 branch below.
                        If l_Sheet1.Cells(i, 1).Value = 1 Then
                            i = i - 1 '一個戻す
                            Do While sR < 6
                                j = j + 5
                                sR = sR + 1
                            Loop
                            j = j + 3 'page切り替え
                            k = 1


                        Else
                            'すでに先読みにて抜けているため項目が取れないときは次頁へGO
                            If sR = 0 Then
                                j = Grow - 3

                                If s_Kind = 1 Then l_PageCnt = l_PageCnt - 1

                                k = 6


                            Else
                                'すでに出力があり、ある程度項目がとれ、
                                If s_Kind = 2 Then
                                    k = 6
                                Else
                                    '他の要求書でありえない空白が残っている
                                    'エンジン用項目シートの行数を定数20とする
                                    Do While sR < 6
                                        j = j + 5
                                        sR = sR + 1
                                    Loop

                                    j = j + 3
                                    ' The form's items end here, so pass 1 ends with j at the next page,
                                    ' where pass 2 starts, and reads no row of a following form.
                                    k = 6

                                End If

                            End If

                        End If

                        Continue Do

                    ' Ends a pass. After pass 1 it prepares pass 2 and leaves the Do loop; after
                    ' pass 2 it numbers the SP-3 pages and saves the file.
                    Case 6

                        '項目数終わった後にSUB totaスタート
                        'SUBtotaの書込み
                        If s_Kind = 1 Then
                            ' No SP-2 item at all: j goes back to 3 and pass 2 restarts in case 2
                            ' on the first page. Erow 0 makes its page numbers start at row 5.
                            If l_Subcnt = 0 Then
                                j = 3
                                Erow = 0
                                k = 2
                                Exit Do
                            Else
                                '指定行削除
                                l_Sheet.RemoveRows(j, MaxRcnt)
                                ' Labels the SP-2 pages "( 1 / n )" to "( n / n )" before any SP-3
                                ' page exists.
                                For pno As Short = 1 To l_PageCnt
                                    l_Sheet.SetValue(5 + (pno - 1) * (MaxRcnt), 15, "( " + CStr(pno) + " / " + CStr(l_PageCnt) + " )")

                                Next

                                '大項目、小項目は後続処理を行わない
                                Erow = l_PageCnt
                                k = 1
                                Exit Do
                            End If
                        Else
                            ' The last SP-3 page received no item: Grow - 3 is its first row, so
                            ' its 49 rows are removed and it is not counted.
                            If sR = 0 Then
                                Grow = Grow - 3
                                l_Sheet.RemoveRows(Grow, MaxRcnt)
                                l_PageCnt = l_PageCnt - 1

                            End If
                            For pno As Short = 1 To l_PageCnt
                                ' SP-3 pages are numbered from 1 on their own. With two SP-2
                                ' pages, the first SP-3 label goes to row 5 + 2 * 49 = 103.
                                l_Sheet.SetValue(5 + (Erow + pno - 1) * (MaxRcnt), 15, "( " + CStr(pno) + " / " + CStr(l_PageCnt) + " )")

                            Next

                            '＊＊＊＊＊ 最終ルート
                            j = (j / MaxRcnt + IIf(j Mod MaxRcnt <> 0, 1, 0)) * MaxRcnt

                            With l_Sheet
                                '　　シートプロテクト

                                .Columns(17).Visible = False
                                .Columns(18).Visible = False
                                .Columns(19).Visible = False
                                .Columns(20).Visible = False

                                '印刷設定
                                Dim pinfo As New FarPoint.Win.Spread.PrintInfo
                                With pinfo
                                    .ShowRowHeader = FarPoint.Win.Spread.PrintHeader.Hide
                                    .ShowColumnHeader = FarPoint.Win.Spread.PrintHeader.Hide
                                    .ShowGrid = False
                                    .ColStart = 0
                                    .ColEnd = 16
                                    .RowStart = 0
                                    .RowEnd = l_Sheet.RowCount - 1
                                    .UseMax = True
                                    .PrintType = FarPoint.Win.Spread.PrintType.CellRange
                                    .Orientation = FarPoint.Win.Spread.PrintOrientation.Landscape

                                    '前回分的に印刷設定拡大率変
                                    .ZoomFactor = 0.85

                                End With
                                .PrintInfo = pinfo


                                '2008/02/10
                                .Protect = True

                            End With

                            'ファイルが存在していれば消す
                            If File.Exists(l_FileName) Then
                                File.Delete(l_FileName)
                            End If

                            'ファイル名IF 2015/08/04
                            Dim fs As New FileStream(l_FileName, FileMode.CreateNew, FileAccess.Write)
                            l_Book.SaveExcel(fs)
                            fs.Close()
                            fs.Dispose()

                            ' A further form starts at row i in a new file: s_Kind = 0 makes the
                            ' For run both passes again for it from l_Top. When the last page was
                            ' full, i is still on the blank row after the items, so it first steps
                            ' to the next row.
                            If l_Sheet1.Cells(i, 0).Value = "" Then i = i + 1
                            If l_Sheet1.Cells(i + 1, 0).Value = "" Then
                                Exit Do
                            Else
                                'テンプレート書き込み
                                k = 0
                                l_Senban = l_Senban + 1
                                ' The next form's "L" row becomes l_Top; case 2 of the coming pass
                                ' 1 starts reading there.
                                l_Top = i
                                s_Kind = 0
                                Exit Do

                            End If

                            Continue Do

                        End If

                    Case Else

                        Continue Do

                End Select

                '商品項目数増加
                Do
                    ' Continues a page after case 1, using the same pass filter as case 3. A
                    ' non-matching item is skipped without using a slot.
                    i = i + 1

                    If l_Sheet1.Cells(i, 1).Value = 1 Then

                        If s_Kind = 1 Then
                            If l_Sheet1.Cells(i, 6).Value <> l_Kind Then
                                Continue Do

                            End If

                        Else
                            If l_Sheet1.Cells(i, 6).Value = l_Kind Then
                                Continue Do

                            End If
                        End If

                        '書き込み処理
                        With l_Sheet
                            .SetValue(j + 0, 0, anum)
                            .SetValue(j + 0, 1, l_Sheet1.GetValue(i, 7))
                            .SetValue(j + 1, 1, l_Sheet1.GetValue(i, 8))
                            .SetValue(j + 2, 1, l_Sheet1.GetValue(i, 31))

                            .SetValue(j + 0, 3, l_Sheet1.GetValue(i, 11))

                            .SetValue(j + 0, 6, l_Sheet1.GetValue(i, 13))
                            .SetValue(j + 1, 6, l_Sheet1.GetValue(i, 14))
                            .SetValue(j + 2, 6, l_Sheet1.GetValue(i, 12))

                            .SetValue(j + 0, 9, l_Sheet1.GetValue(i, 19))
                            .SetValue(j + 0, 10, l_Sheet1.GetValue(i, 23))

                            .SetValue(j + 0, 11, l_Sheet1.GetValue(i, 27))

                            If l_Sheet1.Cells(l, 17).Value Then
                                .SetValue(j + 0, 12, "Urgent")

                            Else
                                .SetValue(j + 0, 12, "")
                            End If


                            If l_Sheet1.Cells(l, 16).Value Then
                                .SetValue(j + 1, 12, "Dock Use")

                            Else
                                .SetValue(j + 1, 12, "")
                            End If


                            If l_InKind > 0 Then
                                .SetValue(j + 0, 15, l_Sheet1.GetValue(i, 35 + (l_InKind - 1) * 2))
                            Else
                                .SetValue(j + 0, 15, 0)
                            End If

                            .SetFormula(j + 0, 16, "IF(AND(ISNUMBER(L" & j + 1 & "),ISNUMBER(P" & j + 1 & ")),L" & j + 1 & "*P" & j + 1 & ","""")")

                            .Cells(j + 0, 16).Locked = True

                            .SetValue(j + 0, 17, l_Sheet1.GetValue(i, 6))
                            .SetValue(j + 0, 18, l_Sheet1.GetValue(i, 10))
                            .SetValue(j + 0, 19, l_Sheet1.GetValue(i, 2))

                        End With
                        '行目（現在明細数-１）増やす
                        anum = anum + 1

                        '行インクリメント
                        j = j + 5
                        sR = sR + 1
                        cnt = cnt + 1
                        l_Subcnt = l_Subcnt + 1

                        ' A full page, or the first non-item row, hands over to case 5.
                        If sR >= 6 Then
                            k = 5
                            Exit Do

                        End If
                    Else
                        k = 5
                        Exit Do
                    End If
                Loop

            Loop

        Next

        ' Reached after the For loop, when the second pass of the last form exits the Do loop.
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Return True
    End Function
End Module
