' Moves requisition data between an FpSpread grid and Excel requisition workbooks. Import9 reads
' one saved requisition sheet back into the grid's first sheet: an E header row, an L request row
' at row 4, and H item rows from row 7, one for each fixed 13-row item block. Export9 goes the
' other way. It chooses one of two layouts by m_Systype, copies a template sheet, fills up to 100
' item blocks and saves the result with FarPoint's Excel writer. setOtherInfo then reopens each
' saved file through Excel automation to embed the attachments recorded in m_attach, set date
' formats and page setup, and protect every sheet. m_attach, m_attachC and m_edPos are filled by
' the export routines and read by setOtherInfo, so they must be set before that call; getEDay,
' NextEDate, HappyMonday and chkSyukujitsu are weekday and holiday date helpers.
Option Compare Text
Option Strict Off
Option Explicit On


Imports System.IO
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Excel


Module mdlTypeIDE
  Private ReadOnly log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

  ''' <summary>
  ''' One attachment to embed as an icon: Sno is the zero-based sheet index, row is the zero-based
  ''' row of the block's attachment line, col is a code that setOtherInfo maps to a column letter
  ''' (2..5 to C..F, 7 to H), and fpath and fname are the folder and the file name.
  ''' </summary>
  Private Structure S_attach
    Dim Sno As Short
    Dim row As Integer
    Dim col As Integer
    Dim fpath As String
    Dim fname As String
  End Structure

  ''' <summary>
  ''' Filled with ReDim Preserve m_attach(m_attachC), so the array is always one slot longer than
  ''' the count; only entries 0 to m_attachC - 1 are valid.
  ''' </summary>
  Private m_attach() As S_attach
  ''' <summary>
  ''' Reset to 0 when each output workbook starts. The array itself is not cleared, so setOtherInfo
  ''' relies on this count to ignore entries left over from earlier runs.
  ''' </summary>
  Private m_attachC As Integer

  ''' <summary>
  ''' Zero-based row of the due-date and Fee line written by Export9_HQS; setOtherInfo adds 1 to
  ''' turn it into the Excel row whose C cell gets a date format.
  ''' </summary>
  Private m_edPos As Integer

  ''' <summary>
  ''' Password for the final protection applied in setOtherInfo. Its earlier steps unprotect with an
  ''' empty password, so a file already protected with this value cannot go through setOtherInfo
  ''' again.
  ''' </summary>
  Private Const m_pwd As String = "CHANGE_ME"
  Private Const m_MaxItem As Short = 100
  Private Const m_MaxItemL As Short = 13

  '------------------------------------------------------------------------------- 
  '   関 数 名   : Import9
  '   機能概要   : Requisition Sheetファイルを取り込んでスーレッド表示する
  '   パラメータ : 
  '   戻 り 値   : True=Success False=File Not Found / Format Error
  '   機能詳細   : 
  '   備考       : 
  '-------------------------------------------------------------------------------
  Public Function Import9(ByVal p_Book As FpSpread, _
                          ByVal p_Fname As String, _
                          ByVal p_DateFmt As String) As Boolean

    ' Returns False in three cases: the file is missing, FarPoint cannot open it as Excel, or the
    ' item scan runs past the source's last row. In the last case the rows already written to
    ' p_Book stay there.
    log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    If System.IO.File.Exists(p_Fname) = False Then
      log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
      Return False
    End If

    Dim Spd As FpSpread = New FpSpread
    Dim SheetD As SheetView = Nothing
    Dim SheetS As SheetView = Nothing
    Dim ri, si As Long
    Dim crntDate As String
    Dim barrNo As Short = 0

    ' The file's creation time, formatted with p_DateFmt, becomes the request date in the L row
    ' (row 4, column 12).
    crntDate = Format(IO.File.GetCreationTime(p_Fname), p_DateFmt)

    Using fs As System.IO.FileStream = New System.IO.FileStream(p_Fname, System.IO.FileMode.Open, System.IO.FileAccess.Read)
      ' The workbook is loaded into a temporary FpSpread that is disposed on every exit path; only
      ' its first sheet is read.
      If Spd.OpenExcel(fs, ExcelOpenFlags.NoFlagsSet) = False Then
        fs.Close()
        fs.Dispose()
        Spd.Dispose()

        log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return False
      Else
        fs.Close()
        fs.Dispose()
      End If
    End Using

    ' Source cells use zero-based indexes; for example, GetValue(0, 13) is Excel cell N1. These
    ' reads mirror the cells that Export9_HQS writes from the same grid columns, so an exported
    ' sheet imports back into the same places.
    SheetD = p_Book.Sheets(0)
    SheetS = Spd.Sheets(0)
    With SheetD
      ' Row 1 is the E header record: column 3 comes from N1, column 11 from O4, column 17 from N3
      ' and column 15 from N2.
      .SetValue(1, 0, "E") : .SetValue(1, 1, "1")
      .SetValue(1, 3, SheetS.GetValue(0, 13))
      .SetValue(1, 11, SheetS.GetValue(3, 14))
      .SetValue(1, 17, SheetS.GetValue(2, 13))
      .SetValue(1, 15, SheetS.GetValue(1, 13))

      ' Row 4 is the L request record: column 2 comes from O5, column 3 repeats N1, and columns 12
      ' and 13 hold the file date and a fixed site text.
      .SetValue(4, 0, "L") : .SetValue(4, 1, "1")
      .SetValue(4, 2, SheetS.GetValue(4, 14))
      .SetValue(4, 3, SheetS.GetValue(0, 13))
      .SetValue(4, 12, crntDate)
      .SetValue(4, 13, "Headquarters")
      barrNo = 0
      ' barrNo is the last two characters of N2, converted implicitly to Short, so a value ending
      ' in "03" gives 3. A non-numeric ending makes the conversion throw.
      If SheetS.Cells(1, 13).Value <> "" Then
        barrNo = Right(SheetS.Cells(1, 13).Value(), 2)
      End If
      ' Each barrNo owns three consecutive columns starting at 18. For example, barrNo 2 fills
      ' columns 21, 22 and 23 from N18, J18 and H18. With barrNo 0 nothing is written here.
      If barrNo > 0 Then
        .SetValue(4, 18 + (barrNo - 1) * 3, SheetS.GetValue(17, 13))
        .SetValue(4, 19 + (barrNo - 1) * 3, SheetS.GetValue(17, 9))
        .SetValue(4, 20 + (barrNo - 1) * 3, SheetS.GetValue(17, 7))
      End If
      'Feeを取得
      ri = 19
      ' Scans column M downward from zero-based row 19 for the "Fee" marker written by
      ' Export9_HQS, and stores the fee from column J of that row in column 49 + (barrNo - 1).
      Do
        If SheetS.Cells(ri, 12).Value = "Fee" Then
          .SetValue(4, 49 + (barrNo - 1), SheetS.GetValue(ri, 9))
          Exit Do
        Else
          ri = ri + 1
          ' Stops after row 65535 if no Fee marker is found, leaving the fee column empty.
          If ri > 65535 Then Exit Do
        End If
      Loop

      ' ri starts at the first item block (Excel row 20, the HQS layout) and moves 13 rows per
      ' item; si is the destination row, starting at 7.
      ri = 19
      si = 7
      Do
        .SetValue(si, 0, "H") : .SetValue(si, 1, "1")
        .SetValue(si, 3, SheetS.GetValue(0, 13))
        .SetValue(si, 4, SheetS.GetValue(4, 14))
        ' Item values are read from the block's fifth row (ri + 4). The hidden columns P, N and O
        ' go back to grid columns 2, 6 and 10, and F goes to column 27, matching what Export9_HQS
        ' wrote there.
        .SetValue(si, 2, SheetS.GetValue(ri + 4, 15))
        .SetValue(si, 6, SheetS.GetValue(ri + 4, 13))
        .SetValue(si, 10, SheetS.GetValue(ri + 4, 14))
        .SetValue(si, 27, SheetS.GetValue(ri + 4, 5))
        ' The unit price lands in the barrNo's own price column, 35 + (barrNo - 1) * 2; for
        ' example, barrNo 3 uses column 39. Without a barrNo, 0 is stored in column 35.
        If barrNo > 0 Then
          .SetValue(si, 35 + ((barrNo - 1) * 2), SheetS.GetValue(ri + 4, 8))
        Else
          .SetValue(si, 35, 0)
        End If

        si = si + 1
        ri = ri + 13
        ' The block is written before this check, so at least one H row is always produced. If the
        ' next block would start beyond the source's rows, the function gives up and returns
        ' False.
        If ri >= SheetS.RowCount Then
          Spd.Dispose()
          log.DebugFormat("[TRACE] Return {0} : {1}", 3, System.Reflection.MethodBase.GetCurrentMethod().Name)
          Return False
        End If
        ' The loop ends at the first block start whose column M, passed through DECODE_Str, reads
        ' "E"; Export9_HQS writes that end marker after the last item.
        If DECODE_Str(SheetS.Cells(ri, 12).Value) = "E" Then Exit Do
      Loop
    End With

    ' Reached only after an E marker was found; the temporary spread is released before returning
    ' True.
    Spd.Dispose()

    log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    Return True
  End Function

  '--------------------------------------------------------------------------------
  '   関 数 名   : mdlTypeIDE.Export9
  '   機能概要   : Requisition Sheetファイルを作成する
  '   パラメータ : 
  '   戻 り 値   : 
  '   機能詳細   : 
  '   備考       : 
  '--------------------------------------------------------------------------------
  Public Function Export9(ByVal p_Book As FpSpread, _
                          ByVal p_outFname As String, _
                          ByVal p_DateFmt As String, _
                          ByVal p_Request As Short) As Boolean


    log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    ' Removing a sheet leaves the chosen layout's template at index 1, where both export routines
    ' read it: m_Systype 0 drops sheet 1 (DALTETEC), any other value drops sheet 2 (HQS). The
    ' caller's book is changed, so a second call on the same book removes a further sheet. Both
    ' routines receive the fixed "yyyy/MM/dd" format, not p_DateFmt.
    If m_Systype = 0 Then
      p_Book.Sheets.RemoveAt(1)
      Export9 = Export9_DALTETEC(p_Book, p_outFname, "yyyy/MM/dd", p_Request)
    Else
      p_Book.Sheets.RemoveAt(2)
      Export9 = Export9_HQS(p_Book, p_outFname, "yyyy/MM/dd", p_Request)
    End If

    log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
  End Function

  ''' <summary>
  ''' A state machine driven by ws_flg: 0 opens a new workbook, 1 adds a sheet to the current one, 2
  ''' fills item blocks, and 3 decides what comes next. Each request (an L row at i, items from j =
  ''' i + 3) becomes one sheet, and consecutive requests sharing the same column-8 date share one
  ''' workbook. Files are numbered by replacing ".xls" in p_outFname, so "out.xls" gives
  ''' "out-1.xls", "out-2.xls" and so on. The loop ends only when column A at the next item row is
  ''' empty.
  ''' </summary>
  Private Function Export9_DALTETEC(ByVal p_Book As FpSpread, _
                              ByVal p_outFname As String, _
                              ByVal p_DateFmt As String, _
                              ByVal p_Request As Short) As Boolean

    log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    Dim SheetFrm As SheetView = p_Book.Sheets(0)
    Dim SheetOut As SheetView = p_Book.Sheets(1)
    Dim Spd As FpSpread = Nothing
    Dim Sheet As SheetView = Nothing
    Dim newBookName As String = ""
    Dim sheetCnt As Short = 0
    Dim shtNo As Short
    Dim i, j As Integer
    Dim barrR, suCnt As Integer
    Dim ws_flg As Byte = 0
    Dim crntBaseDate, crntBaseDateF As String
    Dim lastBaseDate As String = "1900/1/1"
    Dim r_flg As Short = 1
    Dim dummyStr As String = ""
    Dim gType As New GeneralCellType
    Dim gDockit As Boolean

    gType.FormatString = p_DateFmt

    i = 4   'First Request data row
    j = 7   'First data row
    Do
      Select Case ws_flg
        Case 0
          sheetCnt = sheetCnt + 1
          '出力ファイル名の作成
          newBookName = Replace(p_outFname, ".xls", "-" & sheetCnt & ".xls")
          ' This layout records no attachments, so setOtherInfo embeds nothing for these files and
          ' does only formatting and protection.
          m_attachC = 0
          shtNo = 1
          'シートの作成
          Spd = New FpSpread
          Spd.Sheets.Count = shtNo
          Sheet = Spd.Sheets(shtNo - 1)
          'テンプレートのコピー
          CopySheet(SheetOut, Sheet)
          'シートへの出力
          With Sheet
            barrR = 0
            ' The first sheet of a new workbook cannot collide with another name, so no retry is
            ' needed here, unlike in state 1.
            .SheetName = SheetFrm.GetValue(i, 4)
            Console.WriteLine(sheetCnt & " " & .SheetName)
            .SetValue(0, 3, "Requisition Sheet")
            .SetValue(barrR + 0, 5, IIf(SheetFrm.GetValue(i, 17), "URGENT", Nothing))
            ' $C$19 is the first item's description cell (block row 18 zero-based, column C), so
            ' the title follows the first item.
            .SetFormula(barrR + 5, 2, """Spare Parts for "" & $C$19")
            .SetValue(barrR + 8, 0, SheetFrm.GetValue(1, 23))
            .SetValue(barrR + 8, 2, SheetFrm.GetValue(1, 4))
            .SetValue(barrR + 9, 2, SheetFrm.GetValue(1, 24))
            .SetValue(barrR + 10, 2, SheetFrm.GetValue(1, 11))
            .SetValue(barrR + 10, 4, SheetFrm.GetValue(i, 4))
            .SetValue(barrR + 10, 6, SheetFrm.GetValue(i, 15))
            .SetValue(barrR + 10, 7, SheetFrm.GetValue(i, 48))
            crntBaseDate = IIf(IsDBNull(SheetFrm.GetValue(i, 5)), "", Format(SheetFrm.GetValue(i, 5), p_DateFmt))
            crntBaseDateF = IIf(IsDBNull(SheetFrm.GetValue(i, 6)), "", Format(SheetFrm.GetValue(i, 6), p_DateFmt))
            .SetValue(barrR + 13, 2, crntBaseDateF)
            .SetValue(barrR + 13, 4, SheetFrm.GetValue(i, 7))
            gDockit = SheetFrm.GetValue(i, 16)
            ' The request's column-8 date is kept as the grouping key that state 3 compares
            ' against the next request.
            lastBaseDate = CDate(SheetFrm.GetValue(i, 8)).ToString("yyyy/MM/dd")
          End With
          ws_flg = 2
          ' Item blocks start at zero-based row 18 (Excel row 19), which the $C$19 title formula
          ' depends on.
          barrR = 18 : suCnt = 1
        Case 1
          shtNo = shtNo + 1
          Spd.Sheets.Count = shtNo
          Sheet = Spd.Sheets(shtNo - 1)
          'テンプレートのコピー
          CopySheet(SheetOut, Sheet)
          'シートへの出力
          With Sheet
            barrR = 0 : r_flg = 0
            ' Setting a sheet name that already exists in the workbook throws; each failure is
            ' logged and retried with a counter suffix, so a second "ABC" becomes "ABC (1)", then
            ' "ABC (2)".
            Do
              Try
                If r_flg = 0 Then
                  .SheetName = SheetFrm.GetValue(i, 4)
                Else
                  .SheetName = SheetFrm.GetValue(i, 4) & " (" & r_flg.ToString & ")"
                End If
                Exit Do
              Catch ex As Exception
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message())
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace())
              End Try
              r_flg = r_flg + 1
            Loop
            .SetValue(0, 3, "Requisition Sheet")
            .SetValue(barrR + 0, 5, IIf(SheetFrm.GetValue(i, 17), "URGENT", Nothing))
            .SetFormula(barrR + 5, 2, """Spare Parts for "" & $C$19")
            .SetValue(barrR + 8, 0, SheetFrm.GetValue(1, 23))
            .SetValue(barrR + 8, 2, SheetFrm.GetValue(1, 4))
            .SetValue(barrR + 9, 2, SheetFrm.GetValue(1, 24))
            .SetValue(barrR + 10, 2, SheetFrm.GetValue(1, 11))
            .SetValue(barrR + 10, 4, SheetFrm.GetValue(i, 4))
            .SetValue(barrR + 10, 6, SheetFrm.GetValue(i, 15))
            .SetValue(barrR + 10, 7, SheetFrm.GetValue(i, 48))
            crntBaseDate = IIf(IsDBNull(SheetFrm.GetValue(i, 5)), "", Format(SheetFrm.GetValue(i, 5), p_DateFmt))
            crntBaseDateF = IIf(IsDBNull(SheetFrm.GetValue(i, 6)), "", Format(SheetFrm.GetValue(i, 6), p_DateFmt))
            .SetValue(barrR + 13, 2, crntBaseDateF)
            .SetValue(barrR + 13, 4, SheetFrm.GetValue(i, 7))
            gDockit = SheetFrm.GetValue(i, 16)
          End With
          ws_flg = 2
          barrR = 18 : suCnt = 1
        Case 2
          ' Column A holds "H" for every item row of the current request; the first non-H row ends
          ' the request.
          While SheetFrm.Cells(j, 0).Value = "H"
            With Sheet
              .SetValue(barrR + 0, 0, suCnt)
              .SetValue(barrR + 0, 2, SheetFrm.GetValue(j, 7))
              .SetValue(barrR + 1, 2, SheetFrm.GetValue(j, 8))
              .SetValue(barrR + 2, 2, SheetFrm.GetValue(j, 67) & " " & SheetFrm.GetValue(j, 68))
              .SetValue(barrR + 3, 2, SheetFrm.GetValue(j, 13) & " " & SheetFrm.GetValue(j, 14))
              .SetValue(barrR + 4, 0, IIf(gDockit, "Dock", Nothing))
              .SetValue(barrR + 4, 2, SheetFrm.GetValue(j, 11))
              .SetValue(barrR + 4, 5, SheetFrm.GetValue(j, 26))
              .SetValue(barrR + 4, 6, SheetFrm.GetValue(j, 23))
              .SetValue(barrR + 4, 7, SheetFrm.GetValue(j, 19))
              .SetValue(barrR + 4, 8, "JPY")
              .SetValue(barrR + 4, 9, SheetFrm.GetValue(j, 29))
              ' The formula uses Excel's one-based row number, barrR + 5, for zero-based row barrR
              ' + 4. For the first block (barrR 18) this gives "F23*J23", quantity times price.
              .SetFormula(barrR + 4, 10, "F" & barrR + 5 & "*J" & barrR + 5)
              .SetValue(barrR + 5, 2, SheetFrm.GetValue(j, 12))
              .SetValue(barrR + 6, 2, SheetFrm.GetValue(j, 18))
              .SetValue(barrR + 7, 2, SheetFrm.GetValue(j, 55))
              .SetValue(barrR + 8, 2, SheetFrm.GetValue(j, 28))

              Dim nn As Short = 0
              Dim sAttach As String = SheetFrm.GetValue(j, 70)
              ' An empty column gives a single empty name, which resolves to the folder itself and
              ' so is not counted as a file. At most five existing files are marked, one cell each
              ' from column C onward.
              Dim FF() As String = Split(sAttach, ",")
              Dim i2 As Short

              For i2 = 0 To FF.Length - 1
                If System.IO.File.Exists(m_Attachpath & "\" & FF(i2)) Then
                  If nn + 1 > 5 Then Exit For
                  .SetValue(barrR + 11, 2 + nn, "添付あり")
                  nn = nn + 1
                End If
              Next
            End With
            j = j + 1
            barrR = barrR + 13
            suCnt = suCnt + 1
            ' Only 100 blocks exist in the template, so item 101 and later are not written.
            If suCnt > 100 Then Exit While
          End While

          With Sheet
            .Columns(12).Visible = False
            .Columns(13).Visible = False

            ' Deletes the unused blocks below the last item. For example, with 3 items suCnt is 4
            ' and barrR is 57, so 97 × 13 = 1261 rows are removed from row 57.
            If suCnt <= 100 Then .RemoveRows(barrR, ((100 - (suCnt - 1)) * 13))
            .Protect = True
          End With
          ws_flg = 3
          ' The next request's L row sits two rows after the first non-H row, and its items start
          ' three rows below that.
          i = j + 2 : j = i + 3

        Case 3
          ' An empty column A at the next request's first item row means no more requests; the
          ' current workbook is saved and post-processed, and the loop ends.
          If SheetFrm.Cells(j, 0).Value = "" Then
            ' The file is deleted first because FileMode.CreateNew fails if it already exists.
            If System.IO.File.Exists(newBookName) Then System.IO.File.Delete(newBookName)
            Using fs As System.IO.FileStream = New System.IO.FileStream(newBookName, System.IO.FileMode.CreateNew, System.IO.FileAccess.Write)
              Spd.SaveExcel(fs, ExcelSaveFlags.NoFlagsSet)
              fs.Close()
              fs.Dispose()
            End Using
            Spd.Dispose()
            setOtherInfo(newBookName)
            Exit Do
          ElseIf lastBaseDate <> CDate(SheetFrm.GetValue(i, 8)).ToString("yyyy/MM/dd") Then
            If System.IO.File.Exists(newBookName) Then System.IO.File.Delete(newBookName)
            Using fs As System.IO.FileStream = New System.IO.FileStream(newBookName, System.IO.FileMode.CreateNew, System.IO.FileAccess.Write)
              Spd.SaveExcel(fs, ExcelSaveFlags.NoFlagsSet)
              fs.Close()
              fs.Dispose()
            End Using
            Spd.Dispose()
            setOtherInfo(newBookName)
            ws_flg = 0
            lastBaseDate = CDate(SheetFrm.GetValue(i, 8)).ToString("yyyy/MM/dd")
          Else
            ws_flg = 1
          End If
      End Select
    Loop


    log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    Return True
  End Function

  '--------------------------------------------------------------------------------
  '   関 数 名   : mdlTypeIDE.Export9_HQS
  '   機能概要   : Requisition Sheetファイルを作成する
  '   パラメータ : 
  '   戻 り 値   : 
  '   機能詳細   : 
  '   備考       : 
  '--------------------------------------------------------------------------------
  Private Function Export9_HQS(ByVal p_Book As FpSpread, _
                               ByVal p_outFname As String, _
                               ByVal p_DateFmt As String, _
                               ByVal p_Request As Short) As Boolean

    ' Produces exactly one workbook at p_outFname with one sheet, taken from the request at grid
    ' row 4 and its H rows from row 7; states go 0, 2, 3 and then the loop exits. It records every
    ' attachment in m_attach for setOtherInfo and writes the E, Fee and total rows that Import9
    ' later searches for. p_Request 2 selects the "Order Sheet" title.
    log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    Dim SheetFrm As SheetView = p_Book.Sheets(0)
    Dim SheetOut As SheetView = p_Book.Sheets(1)
    Dim Spd As FpSpread = New FpSpread
    Dim Sheet As SheetView = Nothing
    Dim newBookName As String = ""
    Dim sheetCnt As Short
    Dim i, j As Integer
    Dim barrR, suCnt As Integer
    Dim ws_flg As Byte = 0
    Dim crntBaseDate, crntBaseDateF As String
    Dim barrNo As Short
    Dim gDockit As Boolean
    Dim w_place As String = ""
    Dim gType As New GeneralCellType

    gType.FormatString = p_DateFmt

    While 1
      Select Case ws_flg
        Case 0
          i = 4   'First Request data row
          sheetCnt = 1
          '出力ファイル名の作成
          newBookName = p_outFname
          m_attachC = 0
          Spd.Sheets.Count = sheetCnt
          'テンプレートのコピー
          Sheet = Spd.Sheets(sheetCnt - 1)
          CopySheet(SheetOut, Sheet)
          'シートへの出力
          With Sheet
            barrR = 0
            If p_Request = 2 Then
              .SetValue(0, 3, "Order Sheet")
            Else
              .SetValue(0, 3, "Requisition Sheet")
            End If
            .SheetName = SheetFrm.GetValue(i, 4)
            .SetValue(barrR + 0, 5, IIf(SheetFrm.GetValue(i, 17), "URGENT", Nothing))
            ' The export date goes in K1; setOtherInfo later gives K1 a yyyy/mm/dd number format.
            .SetValue(barrR + 0, 10, Now.ToString(p_DateFmt))
            .SetValue(barrR + 0, 13, SheetFrm.GetValue(1, 3))
            .SetValue(barrR + 1, 13, SheetFrm.GetValue(1, 15))
            .SetFormula(barrR + 5, 2, """Spare Parts for "" & $C$20")

            barrNo = 0
            ' barrNo is read back from N2 just written from grid column 15, taking its last two
            ' characters as in Import9. It selects the barrNo's columns used in the L and H rows
            ' below.
            If .Cells(barrR + 1, 13).Value <> "" Then
              barrNo = Right(.Cells(barrR + 1, 13).Value(), 2)
            End If
            .SetValue(barrR + 2, 13, SheetFrm.GetValue(1, 17))
            .SetValue(barrR + 2, 14, SheetFrm.GetValue(1, 4))
            .SetValue(barrR + 3, 14, SheetFrm.GetValue(1, 11))
            .SetValue(barrR + 4, 14, SheetFrm.GetValue(4, 2))

            .SetValue(barrR + 1, 0, SheetFrm.GetValue(1, 17))

            .SetValue(barrR + 2, 0, SheetFrm.GetValue(1, 16))
            ' D3 shows the honorific only while A4 (the address or contact written below) is
            ' empty.
            .SetFormula(barrR + 2, 3, "IF(A4<>"""","""",""御中"")")

            'Sub-company か、Dockit の場合、住所欄に全件同じ Address が入るケースがある。
            'TemplateにてA列に住所を入力するよう訂正する.
            'でも、A列から取得するとNothingを返す(DBNullにならない)、気持ち悪い処方だが、下記のように改修
            w_place = IIf(IsDBNull(SheetFrm.GetValue(1, 25)), "", SheetFrm.GetValue(1, 25))
            w_place = Trim(w_place)
            .SetValue(barrR + 3, 0, w_place)

            .SetValue(barrR + 8, 0, SheetFrm.GetValue(1, 23))
            .SetValue(barrR + 8, 2, SheetFrm.GetValue(1, 4))
            .SetValue(barrR + 9, 2, SheetFrm.GetValue(1, 24))
            .SetValue(barrR + 10, 2, SheetFrm.GetValue(1, 11))
            .SetValue(barrR + 10, 4, SheetFrm.GetValue(i, 4))
            crntBaseDate = IIf(IsDBNull(SheetFrm.GetValue(i, 5)), "", Format(SheetFrm.GetValue(i, 5), p_DateFmt))
            crntBaseDateF = IIf(IsDBNull(SheetFrm.GetValue(i, 6)), "", Format(SheetFrm.GetValue(i, 6), p_DateFmt))
            .SetValue(barrR + 13, 2, crntBaseDateF)
            .SetValue(barrR + 13, 4, SheetFrm.GetValue(i, 7))
            ' H18 receives the barrNo's value from grid column 20 + (barrNo - 1) * 3 below, and
            ' several cells reference it through $H$18. J18 is taken from column 19 + ..., and the
            ' final total formula multiplies by it.
            .SetFormula(barrR + 16, 5, "$H$18")
            .SetValue(barrR + 17, 13, SheetFrm.GetValue(i, 18 + ((barrNo - 1) * 3)))
            .SetValue(barrR + 17, 9, SheetFrm.GetValue(i, 19 + ((barrNo - 1) * 3)))
            .SetValue(barrR + 17, 7, SheetFrm.GetValue(i, 20 + ((barrNo - 1) * 3)))
            gDockit = SheetFrm.GetValue(i, 16)
          End With
          ws_flg = 2
          ' Item blocks start at Excel row 20, one row lower than in the DALTETEC layout; $C$20 and the
          ' J20 total depend on this.
          barrR = 19
          j = 7
          suCnt = 1
        Case 2
          While SheetFrm.Cells(j, 0).Value = "H"
            With Sheet
              ' The S marker in hidden column M flags the first item block.
              If suCnt = 1 Then .SetValue(barrR + 0, 12, "S")
              .SetValue(barrR + 0, 0, suCnt)
              .SetValue(barrR + 0, 2, SheetFrm.GetValue(j, 7))
              .SetValue(barrR + 1, 2, SheetFrm.GetValue(j, 8))
              .SetValue(barrR + 2, 2, SheetFrm.GetValue(j, 67) & " " & SheetFrm.GetValue(j, 68))
              .SetValue(barrR + 3, 2, SheetFrm.GetValue(j, 13) & " " & SheetFrm.GetValue(j, 14))
              .SetValue(barrR + 4, 0, IIf(gDockit, "Dock", Nothing))
              .SetValue(barrR + 4, 2, SheetFrm.GetValue(j, 11))
              .SetValue(barrR + 4, 5, SheetFrm.GetValue(j, 27))
              .SetValue(barrR + 4, 6, SheetFrm.GetValue(j, 19))
              .SetFormula(barrR + 4, 7, "$H$18")
              ' The price comes from the barrNo's own column. For example, barrNo 2 reads grid
              ' column 37, the column Import9 fills for that barrNo.
              .SetValue(barrR + 4, 8, SheetFrm.GetValue(j, 35 + ((barrNo - 1) * 2)))
              ' The amount is quantity F times price I, rounded to 2 decimals, using the one-based
              ' row barrR + 5. For the first block (barrR 19) this gives "ROUND(F24*I24,2)".
              .SetFormula(barrR + 4, 9, "ROUND(F" & barrR + 5 & "*I" & barrR + 5 & ",2)")
              .SetValue(barrR + 5, 2, SheetFrm.GetValue(j, 12))
              .SetValue(barrR + 6, 2, SheetFrm.GetValue(j, 18))
              .SetValue(barrR + 7, 2, SheetFrm.GetValue(j, 55))
              .SetValue(barrR + 8, 2, SheetFrm.GetValue(j, 28))
              ' Hidden columns N, O and P keep grid columns 6, 10 and 2 so that Import9 can
              ' restore them.
              .SetValue(barrR + 4, 13, SheetFrm.GetValue(j, 6))
              .SetValue(barrR + 4, 14, SheetFrm.GetValue(j, 10))
              .SetValue(barrR + 4, 15, SheetFrm.GetValue(j, 2))
              .SetValue(barrR + 9, 1, "Code")
              .SetValue(barrR + 10, 1, SheetFrm.GetValue(j, 6) & "-" & SheetFrm.GetValue(j, 10))

              .SetValue(barrR + 11, 1, "Stores")
              .SetValue(barrR + 12, 1, SheetFrm.GetValue(j, 69))

              Dim nn As Short = 0
              Dim sAttach As String = SheetFrm.GetValue(j, 70)
              Dim FF() As String = Split(sAttach, ",")
              Dim i2 As Short

              For i2 = 0 To FF.Length - 1
                If System.IO.File.Exists(m_Attachpath & "\" & FF(i2)) Then
                  ' A sixth existing file ends the scan; at most five icons go into one block.
                  If nn + 1 > 5 Then Exit For
                  nn = nn + 1
                  m_attachC = m_attachC + 1 : ReDim Preserve m_attach(m_attachC)
                  m_attach(m_attachC - 1).Sno = sheetCnt - 1
                  ' The row is the block's attachment line, barrR + 10. For the first block that
                  ' is zero-based 29, which setOtherInfo turns into Excel row 30.
                  m_attach(m_attachC - 1).row = barrR + 10
                  ' The five icon slots map to columns C, D, E, F and H (codes 2, 3, 4, 5, 7);
                  ' column G is skipped.
                  Select Case nn
                    Case 1
                      m_attach(m_attachC - 1).col = 2
                    Case 2
                      m_attach(m_attachC - 1).col = 3
                    Case 3
                      m_attach(m_attachC - 1).col = 4
                    Case 4
                      m_attach(m_attachC - 1).col = 5
                    Case 5
                      m_attach(m_attachC - 1).col = 7
                  End Select
                  m_attach(m_attachC - 1).fpath = m_Attachpath
                  m_attach(m_attachC - 1).fname = FF(i2)
                End If
              Next

            End With
            j = j + 1
            barrR = barrR + 13
            suCnt = suCnt + 1
            Console.WriteLine(Now & " : " & suCnt)
            If suCnt > 100 Then Exit While
          End While

          With Sheet
            ' After the removal, the template rows that followed the 100 blocks move up to barrR,
            ' so the end rows below are written into the template's own end area.
            If suCnt <= 100 Then .RemoveRows(barrR, ((100 - (suCnt - 1)) * 13))

            .SetValue(barrR + 0, 12, "E")
            ' The due date is three weekdays after today, as computed by getEDay; m_edPos
            ' remembers its row for the date format in setOtherInfo.
            .SetValue(barrR + 1, 2, getEDay(Now(), 3))
            m_edPos = barrR + 1
            .SetValue(barrR + 1, 12, "Fee")
            .SetFormula(barrR + 1, 8, "$H$18")
            ' The fee value from grid column 49 + (barrNo - 1) is put into the formula as literal
            ' text, so a fee of 1500 becomes "ROUND(1500,2)".
            .SetFormula(barrR + 1, 9, "ROUND(" & CStr(SheetFrm.GetValue(i, 49 + (barrNo - 1))) & ",2)")
            .SetFormula(barrR + 3, 8, "$H$18")
            ' The sum covers every item amount and the fee row. For example, with 2 items barrR is
            ' 45, the fee sits in J47 and the total goes into J49 as ROUND(SUM(J20:J47),2).
            .SetFormula(barrR + 3, 9, "ROUND(SUM(J20:J" & barrR + 2 & "),2)")
            ' E17 converts the total by J18; with barrR 45 this reads ROUND(J49*J18,2), the total
            ' row written just above.
            .SetFormula(16, 4, "ROUND(J" & barrR + 4 & "*J18,2)")

            ' Columns M to P hold the S/E/Fee markers and the hidden keys that Import9 reads, so
            ' they are hidden rather than cleared.
            .Columns(12).Visible = False
            .Columns(13).Visible = False
            .Columns(14).Visible = False
            .Columns(15).Visible = False

            .Protect = True
          End With
          ws_flg = 3
          i = j + 2 : j = i + 2
        Case 3
          If System.IO.File.Exists(newBookName) Then System.IO.File.Delete(newBookName)
          Using fs As System.IO.FileStream = New System.IO.FileStream(newBookName, System.IO.FileMode.CreateNew, System.IO.FileAccess.Write)
            Spd.SaveExcel(fs, ExcelSaveFlags.NoFlagsSet)
            fs.Close()
            fs.Dispose()
          End Using
          Spd.Dispose()

          ' Excel works on a copy under a random name in the temp folder, and the result is copied
          ' over the output file afterwards. The copy-back also runs when setOtherInfo only logged
          ' an error.
          Dim nf As String = Path.GetRandomFileName & ".xls"
          Dim tf As String = Path.Combine(Path.GetTempPath(), nf)
          Dim [of] As String = Path.GetFileName(newBookName)
          File.Copy(newBookName, tf)
          setOtherInfo(tf)
          File.Copy(tf, newBookName, True)
          File.Delete(tf)

          Exit While
      End Select
    End While

    log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    Return True
  End Function

  '--------------------------------------------------------------------------------
  '--------------------------------------------------------------------------------
  Private Sub setOtherInfo(ByVal p_Fname As String)

    ' Opens p_Fname in Excel by late-bound automation, with alerts off. It first embeds every
    ' m_attach entry as an icon on its sheet, then gives every sheet date formats, print settings
    ' and the m_pwd protection, and saves. If Excel cannot be created, it shows the error and
    ' returns with the file unchanged. Errors after opening are logged and shown, and the finally
    ' block always closes the book, quits Excel and releases both objects through releaseComObj.
    log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    'UPGRADE_WARNING: オブジェクト exApp の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
    Dim exApp As Object = Nothing

    Try
      exApp = CreateObject("Excel.Application", "")
    Catch e As Exception
      log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", e.Message())
      log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", e.StackTrace())

      Console.WriteLine("mdlTypeIDE[setOtherInfo()]-1 : " & e.Message)
      log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
      MessageBox.Show(e.Message)
      Return
    End Try

    If exApp Is Nothing Then
      log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod().Name)
      Exit Sub
    End If
    exApp.DisplayAlerts = False
    'UPGRADE_WARNING: オブジェクト exBooks の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
    Dim exBooks As Object = exApp.Workbooks
    'UPGRADE_WARNING: オブジェクト exBook の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
    Dim exBook As Object = exBooks.Open(p_Fname)
    Try
      Dim i As Short = 0, ii As Short = 0
      Dim NmRange As String
      'UPGRADE_WARNING: オブジェクト exSheet の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
      Dim exSheet As Object
      Dim xx, yy As Double
      Dim picfpath As String
      Dim pic As Object
      For i2 As Integer = 0 To m_attachC - 1
        ' i and ii count icons per sheet; they do not affect where an icon is placed.
        If m_attach(i2).Sno <> ii Then
          ii = m_attach(i2).Sno : i = 0
        End If
        ' Sno is zero-based, while the Excel Sheets collection is one-based.
        exSheet = exBook.Sheets(m_attach(i2).Sno + 1)
        ' The sheet is still unprotected or protected with an empty password at this point, so an
        ' empty password unlocks it.
        exSheet.UnProtect("")
        NmRange = ""
        ' The stored row is zero-based, so 1 is added. For example, col 2 with row 29 gives "C30".
        Select Case m_attach(i2).col
          Case 2
            NmRange = "C" & m_attach(i2).row + 1
          Case 3
            NmRange = "D" & m_attach(i2).row + 1
          Case 4
            NmRange = "E" & m_attach(i2).row + 1
          Case 5
            NmRange = "F" & m_attach(i2).row + 1
          Case 6
          Case 7
            NmRange = "H" & m_attach(i2).row + 1
          Case 8
            NmRange = "I" & m_attach(i2).row + 1
        End Select
        ' The icon is placed 5 points below the top and 30 points right of that cell's top-left
        ' corner.
        xx = exSheet.Range(NmRange).Top()
        yy = exSheet.Range(NmRange).Left()
        ' The path that GetExtAppPath returns for the file name is used as the icon source.
        picfpath = GetExtAppPath(m_attach(i2).fname)
        Console.WriteLine(m_attach(i2).fpath & "\" & m_attach(i2).fname)
        ' The file is embedded rather than linked (Link False) and shown as an icon labelled with
        ' its file name.
        pic = exSheet.OLEObjects.Add(Filename:=m_attach(i2).fpath & "\" & m_attach(i2).fname, Link:=False, DisplayAsIcon:=True, IconFileName:=picfpath, IconIndex:=0, IconLabel:=m_attach(i2).fname, _
                            Top:=xx + 5, Left:=yy + 30)
        i = i + 1
        ' The shape is unlocked so it can still be selected once the sheet is protected, and it is
        ' resized to 1.2 times its width and half its height.
        With exSheet.Shapes(pic.Name)
          .Locked = False
          .ScaleWidth(1.2, False, 0)
          .ScaleHeight(0.5, False, 0)
        End With
        ' Reprotected with an empty password so the next entry, or the formatting loop below, can
        ' unprotect it again.
        exSheet.Protect("", True, True, True, True)

        releaseComObj(exSheet)
      Next

      Dim shtCnt As Integer = exBook.Sheets.Count
      ' Runs over every sheet in the workbook, including those without attachments.
      For exWS As Integer = 1 To shtCnt
        exSheet = exBook.Sheets(exWS)
        exSheet.UnProtect("")

        'UPGRADE_WARNING: オブジェクト exSheet.Range().NumberFormatLocal の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
        exSheet.Range("K1").NumberFormatLocal = "yyyy/mm/dd"
        'UPGRADE_WARNING: オブジェクト exSheet.Range().NumberFormatLocal の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
        exSheet.Range("C7").NumberFormatLocal = "yyyy/mm/dd"
        'UPGRADE_WARNING: オブジェクト exSheet.Range().NumberFormatLocal の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
        exSheet.Range("C14").NumberFormatLocal = "yyyy/mm/dd"
        ' Only the HQS layout has the contact text in A4 and the due-date row at m_edPos. A4 gets
        ' a text format that wraps the cell value in the fixed wording, and the due date in column
        ' C gets a date format.
        If m_Systype = 1 Then
          'UPGRADE_WARNING: オブジェクト exSheet.Range().NumberFormatLocal の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
          exSheet.Range("A4").NumberFormatLocal = Chr(34) & "　ご担当： " & Chr(34) & "@" & Chr(34) & " 様" & Chr(34)
          'UPGRADE_WARNING: オブジェクト exSheet.Range.NumberFormatLocal の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
          exSheet.Range("C" & (m_edPos + 1).ToString).NumberFormatLocal = "yyyy/mm/dd"
        End If
        With exSheet.PageSetup
          .LeftHeader = ""
          .CenterHeader = ""
          .RightHeader = ""
          .LeftFooter = ""
          ' The centre footer prints "page / total pages" on each page.
          .CenterFooter = "&P / &N"
          .RightFooter = ""
          .HeaderMargin = 0
          .FooterMargin = 0
          .PrintHeadings = False
          .PrintGridlines = False
          .PrintComments = -4142  'xlPrintNoComments
          .PrintQuality = 600
          .CenterHorizontally = True
          .CenterVertically = False
          .Orientation = 1        'xlPortrait
          .Draft = False
          .PaperSize = 9          ' xlPaperA4
          .FirstPageNumber = 1
          .Order = 1              ' xlDownThenOver
          .BlackAndWhite = False
          ' Zoom must be False for FitToPagesWide and FitToPagesTall to take effect. With
          ' FitToPagesTall False the sheet fits one page wide and runs to as many pages as it
          ' needs.
          .Zoom = False
          .FitToPagesWide = 1
          .FitToPagesTall = False
          .PrintErrors = 0        ' xlPrintErrorsDisplayed
          .OddAndEvenPagesHeaderFooter = False
          .DifferentFirstPageHeaderFooter = False
          .ScaleWithDocHeaderFooter = True
          .AlignMarginsHeaderFooter = False
          'UPGRADE_WARNING: オブジェクト exSheet.PageSetup.EvenPage.LeftHeader.Text の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
          .EvenPage.LeftHeader.Text = ""
          'UPGRADE_WARNING: オブジェクト exSheet.PageSetup.EvenPage.CenterHeader.Text の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
          .EvenPage.CenterHeader.Text = ""
          'UPGRADE_WARNING: オブジェクト exSheet.PageSetup.EvenPage.RightHeader.Text の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
          .EvenPage.RightHeader.Text = ""
          'UPGRADE_WARNING: オブジェクト exSheet.PageSetup.EvenPage.LeftFooter.Text の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
          .EvenPage.LeftFooter.Text = ""
          'UPGRADE_WARNING: オブジェクト exSheet.PageSetup.EvenPage.CenterFooter.Text の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
          .EvenPage.CenterFooter.Text = ""
          'UPGRADE_WARNING: オブジェクト exSheet.PageSetup.EvenPage.RightFooter.Text の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
          .EvenPage.RightFooter.Text = ""
          'UPGRADE_WARNING: オブジェクト exSheet.PageSetup.FirstPage.LeftHeader.Text の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
          .FirstPage.LeftHeader.Text = ""
          'UPGRADE_WARNING: オブジェクト exSheet.PageSetup.FirstPage.CenterHeader.Text の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
          .FirstPage.CenterHeader.Text = ""
          'UPGRADE_WARNING: オブジェクト exSheet.PageSetup.FirstPage.RightHeader.Text の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
          .FirstPage.RightHeader.Text = ""
          'UPGRADE_WARNING: オブジェクト exSheet.PageSetup.FirstPage.LeftFooter.Text の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
          .FirstPage.LeftFooter.Text = ""
          'UPGRADE_WARNING: オブジェクト exSheet.PageSetup.FirstPage.CenterFooter.Text の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
          .FirstPage.CenterFooter.Text = ""
          'UPGRADE_WARNING: オブジェクト exSheet.PageSetup.FirstPage.RightFooter.Text の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
          .FirstPage.RightFooter.Text = ""
        End With

        ' After this the sheet needs m_pwd to unprotect, so running setOtherInfo again on the same
        ' file fails at UnProtect("").
        exSheet.Protect(m_pwd, True, True, True, True)
        releaseComObj(exSheet)
      Next

      exBook.Save()
    Catch e As Exception
      log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", e.Message())
      log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", e.StackTrace())

      Console.WriteLine("mdlTypeIDE[setOtherInfo()]-2 : " & e.Message)
      MessageBox.Show(e.Message)
    Finally
      exBook.Close()
      exApp.Quit()

      releaseComObj(exBook)
      releaseComObj(exApp)

    End Try

    log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

  End Sub

  '再依頼の場合の営業日の計算（完全な計算ではない）
  Public Function getEDay(ByVal strBaseDate As String, _
                         ByVal intDiff As Integer) As String
    ' Returns the date intDiff weekdays after strBaseDate, formatted as yyyy/MM/dd; only Saturdays
    ' and Sundays are skipped. A weekend start is first moved to Monday, and that move counts as
    ' one step. For example, Friday plus 3 gives the next Wednesday. Saturday plus 3 also gives
    ' Wednesday: Monday counts as one step, then Tuesday and Wednesday.
    log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    Dim dayBuf As String

    dayBuf = strBaseDate
    ' strBaseDate may include a time of day; it carries through the comparison and arithmetic but
    ' is dropped by the final format.
    Dim bdt As Date = NextEDate(CDate(strBaseDate))
    If bdt <> CDate(strBaseDate) Then intDiff = intDiff - 1
    For cnt As Integer = 1 To intDiff
      bdt = bdt.AddDays(1)
      bdt = NextEDate(bdt)
    Next
    dayBuf = bdt.ToString("yyyy/MM/dd")

    log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    Return dayBuf
  End Function

  ''' <summary>
  ''' Moves a Saturday forward 2 days and a Sunday forward 1 day, so any weekend date becomes the
  ''' following Monday, keeping its time; weekdays come back unchanged.
  ''' </summary>
  Private Function NextEDate(ByVal base As Date) As Date
    log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    Dim res As Date = base

    While 1
      Select Case base.DayOfWeek
        Case DayOfWeek.Sunday, DayOfWeek.Saturday
        Case Else
          Exit While
      End Select
      If base.DayOfWeek = DayOfWeek.Saturday Then
        base = base.AddDays(2)
      ElseIf base.DayOfWeek = DayOfWeek.Sunday Then
        base = base.AddDays(1)
      End If
    End While

    res = base

    log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    Return res
  End Function

  ''' <summary>
  ''' Returns True when base falls on a holiday or substitute holiday under the month-by-month rules
  ''' below. ivCntSun becomes 2 when the date is the holiday itself and 3 for a substitute day.
  ''' ivCntPre1 to ivCntPre3 give the weekday of the three previous days, with Sunday as 1, so
  ''' ivCntPre1 = 1 means yesterday was Sunday. Months with no rule leave ivCntSun at 0, which gives
  ''' False.
  ''' </summary>
  Private Function chkSyukujitsu(ByVal base As Date) As Boolean
    chkSyukujitsu = False

    '１月
    '　　１日　元日                改正後　毎年１月１日
    '　　第２月曜日　成人の日      改正後　毎年１月第２月曜日
    '２月
    '　　１１日　建国記念の日      改正後　毎年２月１１日
    '３月
    '　　２０日 or ２１日　春分の日　制定時期　１９４８年
    '４月
    '　　２９日　昭和の日          2007年～
    '５月
    '　　３日　憲法記念日          制定時期　１９４８年
    '　　４日　みどりの日national holiday       制定時期　１９８９年
    '　　５日　こどもの日national holiday       制定時期　１９４８年
    '　　６日　振替休日             制定時期　１９７３年
    '７月
    '　　第３月曜日　海の日        改正後　毎年７月第３月曜日
    '８月
    '　　１１日　山の日　　　      改正後　毎年８月１１日　制定時期　２０１６年

    '９月
    '　　第３月曜日　敬老の日      改正後　毎年９月第３月曜日
    '　　２２日前後 国民の休日     正式な国民の休日ではない
    '                              （両隣が祝日である平日を国民の休日とする）
    '　　２３日　秋分の日          制定時期　１９４８年
    '１０月
    '　　第２月曜日　体育の日      改正後　毎年１０月第２月曜日
    '１１月
    '　　３日　文化の日            制定時期　１９４８年
    '　　４日　振替休日            制定時期　１９７３年
    '　　２３日　勤労感謝の日      制定時期　１９４８年
    '　　２４日　振替休日          制定時期　１９７３年
    '１２月
    '　　２３日　天皇誕生日        制定時期　１９４８年
    '　　２４日　振替休日            制定時期　１９７３年

    Dim chk As Integer

    Dim ivCntPre3 As Integer = Weekday(DateAdd(DateInterval.Day, -3, base), vbSunday)
    Dim ivCntPre2 As Integer = Weekday(DateAdd(DateInterval.Day, -2, base), vbSunday)
    Dim ivCntPre1 As Integer = Weekday(DateAdd(DateInterval.Day, -1, base), vbSunday)

    Dim ivCnt As Integer = Month(base)
    Dim ivCntSun As Integer
    Select Case ivCnt
      Case 1 '１月
        '　　１日　元日                改正後　毎年１月１日
        '　　第２月曜日　成人の日      改正後　毎年１月第２月曜日
        Dim ivCntDayP1 As Short = HappyMonday(base, 2)
        ' January 1 is a holiday; January 2 counts only when January 1 was a Sunday; the second
        ' Monday comes from HappyMonday.
        chk = DateAndTime.Day(base)
        If chk = 1 Then
          '日曜日対応確認
          ivCntSun = 2
        ElseIf chk = 2 Then
          '月曜対応確認（１日が日曜日出った場合）
          If ivCntPre1 = 1 Then ivCntSun = 3
        ElseIf chk = ivCntDayP1 Then
          '日曜日対応確認
          ivCntSun = 2
          '月曜対応確認
        End If
      Case 2 '２月
        '　　１１日　建国記念の日      改正後　毎年２月１１日
        chk = DateAndTime.Day(base)
        If chk = 11 Then
          '日曜日対応確認
          ivCntSun = 2
        ElseIf chk = 12 Then
          '月曜対応確認（１１日が日曜日出った場合）
          If ivCntPre1 = 1 Then ivCntSun = 3
        End If
      Case 3 '３月
        '　　２０日 or ２１日　春分の日　制定時期　１９４８年
        Dim ivCntDayP1 As Integer = Int(20.834 + 0.242194 * (Year(base) - 1980)) - Int((Year(base) - 1980) / 4)
        chk = DateAndTime.Day(base)
        If chk = ivCntDayP1 Then
          ivCntSun = 2
        ElseIf chk = ivCntDayP1 + 1 Then
          '月曜対応確認
          If ivCntPre1 = 1 Then ivCntSun = 3
        End If
      Case 4 '４月
        '　　２９日　昭和の日          2007年～
        chk = DateAndTime.Day(base)
        If chk = 29 Then
          ivCntSun = 2
        ElseIf chk = 30 Then
          If ivCntPre1 = 1 Then ivCntSun = 3
        End If
      Case 5 '５月
        '　　３日　憲法記念日          制定時期　１９４８年
        '　　４日　みどりの日national holiday       制定時期　１９８９年
        '　　５日　こどもの日national holiday       制定時期　１９４８年
        '　　６日　振替休日             制定時期　１９７３年
        chk = DateAndTime.Day(base)
        ' May 3 to 5 are always holidays. May 6 is a substitute if any of May 3, 4 or 5 fell on a
        ' Sunday; for example, May 3 on a Sunday shows up as ivCntPre3 = 1.
        If chk = 3 Or chk = 5 Then
          ivCntSun = 2
        ElseIf chk = 4 Then
          ivCntSun = 2
        ElseIf chk = 6 Then
          If ivCntPre1 = 1 Then ivCntSun = 3
          If ivCntPre2 = 1 Then ivCntSun = 3
          If ivCntPre3 = 1 Then ivCntSun = 3
        End If

      Case 6
      Case 7 '7月
        '第3月曜日　　海の日          改正後　毎年7月第3月曜日
        Dim ivCntDayP As Short = HappyMonday(base, 3)
        chk = DateAndTime.Day(base)
        If chk = ivCntDayP Then
          '日曜日対応確認
          ivCntSun = 2
        ElseIf chk = ivCntDayP + 1 Then
          '月曜対応確認
          If ivCntPre1 = 1 Then ivCntSun = 3
          '火曜対応確認
        End If
      Case 8 '8月
        '　　11日　山の日                      改正後　毎年8月11日　制定時期　2016年
        If Year(base) >= 2016 Then
          chk = DateAndTime.Day(base)
          If chk = 11 Then
            '日曜日対応確認
            ivCntSun = 2
          ElseIf chk = 12 Then
            '月曜対応確認（１１日が日曜日出った場合）
            If ivCntPre1 = 1 Then ivCntSun = 3
          End If
        End If

      Case 9 '9月
        ' Autumn equinox estimate with the same form. For 2024 it is Int(23.2488 + 10.6565) − 11 =
        ' 33 − 11 = 22, so September 22. The third Monday comes from HappyMonday.
        Dim ivCntDayP1 As Integer = Int(23.2488 + 0.242194 * (Year(base) - 1980)) - Int((Year(base) - 1980) / 4)
        Dim ivCntDayP As Short = HappyMonday(base, 3)
        chk = DateAndTime.Day(base)

        If chk = ivCntDayP Then
          ivCntSun = 2
        ElseIf chk = ivCntDayP1 Then
          ivCntSun = 2
        ElseIf chk = ivCntDayP1 + 1 Then
          '月曜対応確認
          If ivCntPre1 = 1 Then ivCntSun = 3
        ElseIf chk = 21 Then
          '第3月曜と秋分の日が２日違いなら、日曜働いている事を表す
          If ivCntDayP = 20 And ivCntDayP1 = 22 Then ivCntSun = 2
        ElseIf chk = 22 Then
          '第3月曜と秋分の日が１日違いなら、日曜働いている事を表す
          If ivCntDayP = 21 And ivCntDayP1 = 23 Then ivCntSun = 2
        End If
      Case 10 '10月
        '　　第2月曜日　体育の日      改正後　毎年10月第2月曜日
        Dim ivCntDayP As Short = HappyMonday(base, 2)
        chk = DateAndTime.Day(base)
        ' The October holiday is always a Monday, so no substitute-day check is made.
        If chk = ivCntDayP Then
          ivCntSun = 2
          '月曜対応あり
        End If

      Case 11
        '　　3日　文化の日            制定時期　1948年
        '　　4日　振替休日            制定時期　1973年
        '　　23日　勤労感謝の日      制定時期　1948年
        '　　24日　振替休日          制定時期　1973年
        chk = DateAndTime.Day(base)
        ' November 3 and 23 are holidays; the 4th or 24th counts only when the day before was a
        ' Sunday.
        If chk = 3 Then
          ivCntSun = 2
        ElseIf chk = 4 Then
          If ivCntPre1 = 1 Then ivCntSun = 3
        ElseIf chk = 23 Then
          ivCntSun = 2
        ElseIf chk = 24 Then
          If ivCntPre1 = 1 Then ivCntSun = 3
        End If
      Case 12
        '　　23日　天皇誕生日        制定時期　1948年
        '　　24日　振替休日            制定時期　1973年
        chk = DateAndTime.Day(base)
        If chk = 23 Then
          ivCntSun = 2
        ElseIf chk = 24 Then
          If ivCntPre1 = 1 Then ivCntSun = 3
        End If
    End Select

    If ivCntSun <> 0 Then chkSyukujitsu = True

  End Function

  ''' <summary>
  ''' Returns the day of the month of the ww-th Monday in base's month. ivCntBOW is the weekday of
  ''' the 1st minus 2, so it is 0 for Monday, −1 for Sunday and 1 to 5 for Tuesday to Saturday. When
  ''' the 1st is a Sunday or Monday, the comparison adds True (−1), which drops one week. Examples
  ''' for ww 2: a Monday 1st gives 1×7 − 0 + 1 = 8, a Sunday 1st gives 7 + 1 + 1 = 9, and a
  ''' Wednesday 1st gives 14 − 2 + 1 = 13. A result past the month's end is returned as 0.
  ''' </summary>
  Public Function HappyMonday(ByVal base As Date, ByVal ww As Integer) As Integer
    'ww=指定された月曜日
    log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    Dim ivCntBOW, res As Integer
    '月曜日まで何日ある？
    ivCntBOW = Weekday(CDate(base.ToString("yyyy/MM/1")), vbSunday) - 2 '"月曜日まで何日"
    'その月の祝日は同一週にあるのか？
    res = (ww + (ivCntBOW <= 0)) * 7 - (ivCntBOW) + 1
    '月を超えた場合に抑制
    If IsDate(base.ToString("yyyy/MM") & "/" & res) = False Then res = 0
    HappyMonday = res

    log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
  End Function

End Module
