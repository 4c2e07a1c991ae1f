' Moves requisition data between a FarPoint Spread workbook and Excel files. Import2 copies header
' cells and qualifying rows from the first sheet of an Excel file into sheet 0 of the caller's
' workbook, with detail rows starting at row 7. Export2 runs a state machine over that same sheet
' 0, uses sheet 1 as a page template, and writes one or more numbered .xls files made of 86-row
' page blocks. Each page holds up to 70 detail lines. Both methods turn the last two characters of
' cell (1,15) into a number that picks which column block of sheet 0 is read or written. Option
' Compare Text makes string = and <> comparisons in this module case-insensitive.
Option Compare Text

Imports System.IO
Imports System.Reflection

Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Excel

Module mdlTypeUnix

	''' <summary>
	''' Largest number of lines on one page before Export2 breaks to a new page; item lines, group
	''' titles and blank separator lines all count toward it.
	''' </summary>
	Private Const MaxPcnt As Integer = 70
	''' <summary>
	''' Height in rows of one page block: state 1 copies this many template rows, and the outRow
	''' arithmetic starts each new page this many rows after the last.
	''' </summary>
	Private Const MaxRcnt As Integer = 86
	Private ReadOnly log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

	''' <summary>
	''' Returns False if the file is missing or OpenExcel fails, and True otherwise; on success it
	''' overwrites header cells and writes detail rows from row 7 of p_Book's first sheet.
	''' </summary>
	Public Function Import2(ByVal p_Book As FarPoint.Win.Spread.FpSpread, ByVal p_Fname As String, ByVal p_DateFmt As String) As Boolean
		log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

		Dim rBook As New FarPoint.Win.Spread.FpSpread
		Dim inSht As FarPoint.Win.Spread.SheetView = Nothing
		Dim rSht As FarPoint.Win.Spread.SheetView = Nothing
		Dim Row As Integer
		Dim Rpos As Integer
		Dim dtFdate As String
		Dim inRowcnt As Short
		Dim intTlcnt As Short
		Dim strWork As String

		If (Not File.Exists(p_Fname)) Then
			log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
			Return False
		End If

		' The file's creation time, formatted with the caller's format, is later written to cell
		' (4,12).
		dtFdate = Format(File.GetCreationTime(p_Fname), p_DateFmt)			'file datetime

		Dim strm As New System.IO.FileStream(p_Fname, IO.FileMode.Open, IO.FileAccess.Read)
		' The stream is closed in Finally on both paths; cells are read only afterwards, from
		' rBook.
		Try
		If (Not rBook.OpenExcel(strm, FarPoint.Excel.ExcelOpenFlags.None)) Then
			strm.Close()
			strm.Dispose()
			log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod().Name)
			Return False
		End If
		Finally
		strm.Close()
		strm.Dispose()
		End Try

		'-- 1‚Â–Ú‚Ì“üÍƒV[ƒg‚ÌŽæž
		inSht = p_Book.Sheets(0)

		'-- ƒtƒ@ƒCƒ‹‚Ì“­ŽwƒVi[ƒg‚ÌŽæž
		rSht = rBook.Sheets(0)

		With inSht
			'--- ‹Æ–±‹@ŠÖ ºÌ×¸Ý–¼
			.SetValue(1, 3, rSht.GetValue(3, 13))
			'-- Œ³–üÒ¼Þ×¸ÀNAME
			.SetValue(1, 11, rSht.GetValue(4, 5))
			'-- ¼®Ý¸”NO.
			.SetValue(1, 14, rSht.GetValue(6, 13))
			'-- ¿ÉŽwNo.
			.SetValue(1, 15, rSht.GetValue(5, 13))
			' Two spaces are prepended so Substring also works on one-character values, e.g. "7"
			' becomes "  7", then " 7", then 7, and "12" gives 12; an empty cell leaves intTlcnt
			' at 0; the last two characters must convert with CShort.
			intTlcnt = 0
			strWork = .Cells(1, 15).Value
			If (strWork = "") Then
			Else
				strWork = "  " & strWork
				intTlcnt = CShort(strWork.Substring(strWork.Length - 2))
			End If
			'--- ±ÝÎÞÚ¸Ý¶Ý³¼ÝNO.
			.SetValue(4, 3, rSht.GetValue(3, 13))
			'--- ¶ÝÀÇÊÞÙÅÐ¾¯Ä
			.SetValue(4, 2, rSht.GetValue(2, 13))
			'--- ¼®Ýº³Ú
			.SetValue(4, 12, dtFdate)
			'--- ¸Û°À»²¸Þ×¸ÀÅÛ°ÄÞ
			.SetValue(4, 13, "Headquarters")

			' The number picks a three-column block: for intTlcnt = 2 the values go to columns 21,
			' 22 and 23, and for 1 they go to 18, 19 and 20.
			If (intTlcnt > 0) Then
				.SetValue(4, 18 + (intTlcnt - 1) * 3, rSht.GetValue(4, 13))
				.SetValue(4, 19 + (intTlcnt - 1) * 3, rSht.GetValue(6, 12))
				.SetValue(4, 20 + (intTlcnt - 1) * 3, rSht.GetValue(8, 10))
			End If

			'-- °ÝÄÞÃÞ°À
			Row = 10
			'-- ×¸Ý–¼¾¯Ä—ÌˆæÌ«ÄÞ‚ÌÝ¼Þ¬Ý¸
			Rpos = 7
			' Scans source rows from row 10 until the sheet ends or an "E" row is not followed
			' within five rows by an "S" row; Rpos is the next target row.
			Do
				If Row >= rSht.RowCount Then Exit Do
				' A row becomes a target line only when both columns 13 and 14 are non-empty; it
				' is tagged "H" and "1" in columns 0 and 1, which Export2 later tests.
				If DECODE_Str(rSht.Cells(Row, 13).Value) <> "" And DECODE_Str(rSht.Cells(Row, 14).Value) <> "" Then
					.SetValue(Rpos, 0, "H")
					.SetValue(Rpos, 1, "1")
					'-- ¼®Ýº³Ú
					.SetValue(Rpos, 3, rSht.GetValue(3, 13))
					'--- ¶ÝÀÇÊÞÙÅÐ¾¯Ä
					.SetValue(Rpos, 4, rSht.GetValue(2, 13))
					'-- F3(ÄÞÛÝÄÞ°ÌŒµ°À)
					.SetValue(Rpos, 2, rSht.GetValue(Row, 15))
					'-- F4(¾¯ÄºÎÞ)
					.SetValue(Rpos, 6, rSht.GetValue(Row, 13))
					'-- F5(ÀÒ¸â³ëÝ«ÄÞ)
					.SetValue(Rpos, 10, rSht.GetValue(Row, 14))
					'-- F10(Ï½Ä«Þ¸ºÄ«Þ)
					.SetValue(Rpos, 27, rSht.GetValue(Row, 8))
					' Quantity column follows the same selector in steps of two: intTlcnt = 2
					' gives column 37; with no selector, column 35 gets 0.
					If (intTlcnt > 0) Then
						.SetValue(Rpos, 35 + (intTlcnt - 1) * 2, rSht.GetValue(Row, 9))
					Else
						.SetValue(Rpos, 35, 0)
					End If
					Rpos = Rpos + 1
				ElseIf DECODE_Str(rSht.Cells(Row, 13).Value) = "E" Then
					' Rows between an "E" marker and the next "S" are skipped; at most five rows
					' are looked at.
					For inRowcnt = 1 To 5
						Row = Row + 1
						If DECODE_Str(rSht.Cells(Row, 13).Value) = "S" Then
							Exit For
						End If
					Next
					' If no "S" was found, the import stops here; otherwise Row rests on the "S"
					' row and the increment below steps past it.
					If DECODE_Str(rSht.Cells(Row, 13).Value) <> "S" Then
						Exit Do
					End If
				End If

				Row = Row + 1
			Loop

		End With

		log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
		Return True

	End Function

	''' <summary>
	''' Expects sheet 0 laid out by the import, with an "L" row at row 3 and an "H" row two rows
	''' later, and sheet 1 as the page template. Returns False as soon as either marker row is
	''' missing; files already saved stay on disk.
	''' </summary>
	Public Function Export2(ByVal p_Book As FarPoint.Win.Spread.FpSpread, ByVal p_outFname As String, ByVal p_DateFmt As String) As Boolean
		log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

		Dim inSht As FarPoint.Win.Spread.SheetView = p_Book.Sheets(0)
		Dim oSht As FarPoint.Win.Spread.SheetView = p_Book.Sheets(1)
		Dim oBook As New FarPoint.Win.Spread.FpSpread
		Dim outSht As FarPoint.Win.Spread.SheetView = Nothing


		Dim outFname As String = ""
		Dim intFn As Short
		Dim inRow As Integer
		Dim outRow As Integer
		Dim State As Byte

		Dim strPj As String = ""
		Dim intTlcnt As Short
		Dim strWork As String


		Dim inRptr As Integer	'RepeatÅÀÝ
		Dim intLfcnt As Short   '¶ÝÀÇÊÞÙ¶ÝÄÂ°¼ÝÄNo
		Dim outLfcnt As Short   '°ÝÄÞÃÞ°ÀÅ‰ÎÞ¸ÌÞÝ¶ÝÄÂ°¼ÝÄNo

		Dim inHpos As Integer

		Dim CellLfcnt As Short

		Dim fntTmp As System.Drawing.Font

		Dim inEdate As String
		Dim inCdate As String

		' Applied to the date cell on the first page and the cell that mirrors it on continuation
		' pages.
		Dim DateFmt As New GeneralCellType
		DateFmt.FormatString = p_DateFmt


		intFn = 1 '--- file number
		inRow = 3

		' States: 0 starts a file, 1 adds a continuation page, 2 fills the first page header, 3
		' and 4 write detail lines, 5 peeks at the next row, 6 saves the file.
		State = 0
		Do
			Select Case State
				Case 0
					'set file name
					outFname = Replace(p_outFname, ".xls", "-" & intFn & ".xls")
					'-- copy workfile to sheet
					oBook.Sheets.Count = 1
					' The output workbook is reduced to one sheet and refilled from the template
					' via CopySheet for each new file.
					outSht = oBook.Sheets(0)

					'-- set worksheet
					CopySheet(oSht, outSht)

					With outSht
						.SheetName = "Requisition"
						outRow = 3
						'== set Header infomation
						'-- æ‚¯ ¼®Ý¶Ý³¼Ý No.1  main page
						.SetValue(outRow + 0, 13, inSht.GetValue(1, 3))
						strWork = inSht.GetValue(1, 15)
						.SetValue(outRow + 2, 13, strWork)
						' Same selector parse as in Import2, e.g. "12" gives 12; an empty cell
						' gives 0.
						intTlcnt = 0
						If (strWork = "") Then
						Else
							strWork = "  " & strWork
							intTlcnt = CInt(strWork.Substring(strWork.Length - 2, 2))
						End If
						'--- ºÏÞÚ¸Ý¶Ý³¼Ý NO.

						.SetValue(outRow + 3, 13, inSht.GetValue(1, 14)) 'Ï¼Ž®³ NO.
						.SetValue(outRow + 0, 5, inSht.GetValue(1, 4))  'Ø°½ÀNO.(F2)
						.SetValue(outRow + 1, 5, inSht.GetValue(1, 11)) 'Œ³–üNo.(F2)
						'== °ÝÄÞÃÞ°À
						.SetValue(outRow + 79, 1, inSht.GetValue(1, 12))
						' Row outRow+79 is row 82, i.e. row 83 in A1 notation, the first page's
						' footer; continuation pages read it through the B83, F83 and J83 formulas
						' in state 1.
						.SetValue(outRow + 79, 5, inSht.GetValue(1, 13))
					End With

					'-- ÏÂ°ÑÏÝÄÞ°½Ø°Ä¸ÌÞÝÄÞÎ°Ä
					State = 2

					' Detail lines on every page start 10 rows below the page top; state 1 keeps
					' that offset on later pages.
					outRow = 10
				Case 1
					''-- 1¼Ý¼®ÝÌ«ÄÞø°Ä¸ÌÞÝÄÞÎ°Ä
					Dim wSht As SheetView = outSht

					' Copies template rows 0 to 85 and columns 0 to 13 through the clipboard, and
					' pastes them at outRow to open a new page block.
					oSht.ClipboardCopy(New FarPoint.Win.Spread.Model.CellRange(0, 0, MaxRcnt, 14), ClipboardCopyOptions.All)

					wSht.SetActiveCell(outRow, 0)
					wSht.ClipboardPaste(ClipboardPasteOptions.All)
					wSht.ClearSelection()

					' Row heights are copied row by row so each block matches the template's
					' height.
					For intLfcnt = 0 To MaxRcnt - 1
						wSht.Rows(outRow + intLfcnt).Height = wSht.Rows(intLfcnt).Height
					Next

					wSht.SetRowPageBreak(outRow, True)

					outRow = outRow + 2
					' These formulas point at first-page header cells, e.g. T(F4) reads zero-based
					' cell (3,5). Excel's T() passes text through and gives "" for a number, so
					' only text values are mirrored.
					wSht.SetFormula(outRow + 1, 5, "T(F4)")
					wSht.Cells(outRow + 1, 5).Locked = True
					wSht.SetFormula(outRow + 2, 5, "T(F5)")
					wSht.Cells(outRow + 2, 5).Locked = True
					wSht.SetFormula(outRow + 80, 1, "T(B83)")
					wSht.Cells(outRow + 80, 1).Locked = True
					wSht.SetFormula(outRow + 80, 2, "T(C83)")
					wSht.Cells(outRow + 80, 2).Locked = True
					wSht.SetFormula(outRow + 80, 5, "T(F83)")
					wSht.Cells(outRow + 80, 5).Locked = True
					wSht.SetFormula(outRow + 80, 9, "T(J83)")
					wSht.Cells(outRow + 80, 9).Locked = True
					wSht.SetFormula(outRow + 2, 2, "T(C5)")
					wSht.Cells(outRow + 2, 2).Locked = True
					' A plain reference rather than T(), so the date-range cell keeps any non-text
					' value, shown with DateFmt.
					wSht.SetFormula(outRow + 3, 2, "C6")
					wSht.Cells(outRow + 3, 2).CellType = DateFmt 'load cell format
					wSht.Cells(outRow + 3, 2).Locked = True
					wSht.SetFormula(outRow + 0, 5, "T(F3)")
					wSht.Cells(outRow + 0, 5).Locked = True
					' inHpos is the header data row found in state 2 for the current file.
					wSht.SetValue(outRow, 13, inSht.GetValue(inHpos, 2)) '¿Ù²ÐÞïÝÄ°¼Ý
					If (intTlcnt > 0) Then
						wSht.SetValue(outRow + 1, 13, inSht.GetValue(inHpos, 18 + (intTlcnt - 1) * 3)) '¶ÝÀÇÊÞÙ
					End If

					wSht.SetFormula(outRow + 6, 10, "T(K9)")
					wSht.Cells(outRow + 6, 10).Locked = True
					' Plain reference to the first page's M7, the value the column L formulas
					' multiply by.
					wSht.SetFormula(outRow + 4, 12, "M7")
					wSht.Cells(outRow + 4, 12).Locked = True



					wSht.SetFormula(outRow + 3, 5, "T(F6)")
					wSht.Cells(outRow + 3, 5).Locked = True

					wSht = Nothing
					' An empty strPj forces a group title before the first item on the new page;
					' outRow+8 places items at page top plus 10.
					outLfcnt = 0

					'--- ÖØ‚ÌÃÞ°À
					State = 4
					outRow = outRow + 8
					strPj = ""

				Case 2
					'== ¾¯Ä÷ÝÄÞÖÇÀÝÀÊÞÙÔÂ°ÄÞ°Á´Ý¼Þ¬±°À
					If (inSht.Cells(inRow, 0).Value = "L") And _
					    (inSht.Cells(inRow, 1).Value = 0) Then
						inRow = inRow + 1
						' The row after the "L" marker carries the header data for this file.
						inHpos = inRow

						'--- ƒwƒbƒ_[î•ñ‚Ìo—Í
						'-- ú„
						'-- Ë×²Ý¸Ì»²°Ñ¼Þ
						outSht.SetValue(4, 2, inSht.GetValue(inHpos, 7))
						'-- •ñï“úŠÔŠJŽnI—¹
						inEdate = IIf(IsDBNull(inSht.Cells(inHpos, 5).Value), "          ", Format(inSht.Cells(inHpos, 5).Value, p_DateFmt))
						inCdate = IIf(IsDBNull(inSht.Cells(inHpos, 6).Value), "          ", Format(inSht.Cells(inHpos, 6).Value, p_DateFmt))
						outSht.SetValue(5, 2, inEdate & " - " & inCdate)

						'--'---ð€¶³ÀÞ°À ºÞ¯¸¾¯ÄNO.(F2) 
						outSht.SetValue(2, 5, inSht.GetValue(inHpos, 4))
						'--- ¼®Ýº³Ú
						outSht.SetValue(2, 13, inSht.GetValue(inHpos, 2))
						'--- ¿Ù²ÐÞïÝÄ°¼Ý No.
						'-- Ü×»ÞÝÒ®ÝŒø•ñ
						'-- ¸Ç
						If (intTlcnt > 0) Then
							outSht.SetValue(4, 13, inSht.GetValue(inHpos, 18 + (intTlcnt - 1) * 3))
							'-- °¼Ý
							outSht.SetValue(6, 12, inSht.GetValue(inHpos, 19 + (intTlcnt - 1) * 3))
							'-- ¼ÀÄ
							outSht.SetValue(8, 10, inSht.GetValue(inHpos, 20 + (intTlcnt - 1) * 3))
						End If

						'-- ·®ª²¼ÀÞNO.
						outSht.SetValue(5, 5, inSht.Cells(inHpos, 8).Value)
						' Cell (5,5) is shown with the caller's date format; continuation pages
						' reach it through T(F6).
						outSht.Cells(5, 5).CellType = DateFmt

						' Skips to the row that must carry the "H" marker checked in state 3.
						inRow = inRow + 2
						outLfcnt = 0
						inRptr = 0
						State = 3
						strPj = ""

					Else
						log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
						Return False
					End If
				Case 3
					If (inSht.Cells(inRow, 0).Value = "H") And _
					   (inSht.Cells(inRow, 1).Value = 0) Then

						Do
							inRow = inRow + 1

							' Only rows with 1 in column 1 are item rows; anything else ends the
							' page through state 5.
							If inSht.Cells(inRow, 1).Value = 1 Then

								'-- ×¸Ý–¼¾¯Ä‚ªØÛ¸ÊÞ­¾¯Ä‚U‚Æˆá‚Á‚½‚çÀ²Ý½À²
								'-- ‚Ü‚½‚ÍCºÞ¯¸³Ü×¸ÀNo. ‚Æô’Ê‰ž‚ªˆá‚Á‚½‚çÁ°ÄÞÜ°ÄÞ
								'-- C‹¿²Ý¸“L(A14)

								If strPj <> inSht.Cells(inRow, 6).Value Then
									'Check Key break
									If outLfcnt <> 0 Then
										'--Tail Line
										'--- €¸ÍßÃÞ°À‚ª c < 3L ‚È‚çCHeader‚Ü‚Å§ŒÀ“ü‚Á‚½‚©‚çC
										'-- —]”’•ª‚ÍîÚ²¸Ý•K—vÊÞ°À
										'-- ¶ÝÀÇÊÞÙÔÂ°ÄÞ°Á‚ÌÀÒ²ÆØºÞÌÝ¼Þ¬±¶¯¸ºÜ°Ó¾¯Ä‚®‚é‚Ù‚ÇŠÔ‚ð’ê‚©‚ç‘Å‚¿Ø‚é
										'@@@ •K—v‚ç‚µ‚¢@@@

										If (MaxPcnt - outLfcnt) <= 2 Then
											' A new group is not started when two or fewer lines
											' remain. inRow steps back so state 5's peek sees this
											' item row and state 4 reads it again on the next
											' page.
											inRow = inRow - 1
											State = 5
											Exit Do
										Else
											' A blank separator line between groups counts toward
											' the page limit.
											outRow = outRow + 1
											outLfcnt = outLfcnt + 1
										End If
									End If

									' The group title is written in bold from column 7; CellLfcnt
									' restarts item numbering at 1 for each group.
									fntTmp = outSht.Cells(outRow, 1).Font
									outSht.Cells(outRow, 1).Font = New System.Drawing.Font( _
																		fntTmp.FontFamily, _
																	fntTmp.Size, System.Drawing.FontStyle.Bold)
									outSht.SetValue(outRow, 1, inSht.GetValue(inRow, 7))
									outSht.Cells(outRow, 9).Locked = True
									outRow = outRow + 1
									outLfcnt = outLfcnt + 1
									CellLfcnt = 1
								End If

								'-- Head
								strPj = inSht.Cells(inRow, 6).Value
								'-- ¿Ù²ÐÞïÝÄ

								outSht.SetValue(outRow, 0, CellLfcnt)
								outSht.SetValue(outRow, 1, inSht.GetValue(inRow, 11)) 'A:ƒŒ¼‰¿î•ñ(•iŽí)
								outSht.SetValue(outRow, 4, inSht.GetValue(inRow, 12)) '  B:ºÏÞÚ¸Ý¶Ý³¼Ý
								outSht.SetValue(outRow, 6, inSht.GetValue(inRow, 23)) '  G:”º¯¹ÀÝ
								outSht.SetValue(outRow, 7, inSht.GetValue(inRow, 26)) '  H:“ú•t”[“úŽw’è
								outSht.SetValue(outRow, 8, inSht.GetValue(inRow, 26)) '  H:ÊÞØ¸(‰Šú’l)
								If (intTlcnt > 0) Then
									outSht.SetValue(outRow, 9, inSht.GetValue(inRow, 35 + (intTlcnt - 1) * 2)) '  I:¿¾²½(ë”)
								Else
									outSht.SetValue(outRow, 9, 0)
								End If
								' outRow is zero-based and A1 rows are one-based, so for outRow =
								' 10 this gives IF(AND(ISNUMBER(J11),ISNUMBER(I11)),J11*I11,""),
								' and a non-number leaves the cell empty.
								outSht.SetFormula(outRow, 10, "IF(AND(ISNUMBER(J" & outRow + 1 & "),ISNUMBER(I" & outRow + 1 & ")),J" & outRow + 1 & "*I" & outRow + 1 & ","""")")
								outSht.Cells(outRow, 10).Locked = True '  K:“ú•tÀÒ»²°§ÏÝÄÞ¸Þ
								' Column L scales J by the single value in $M$7; column M then
								' multiplies L by I.
								outSht.SetFormula(outRow, 11, "IF(AND(ISNUMBER(J" & outRow + 1 & "),ISNUMBER($M$7)),J" & outRow + 1 & "*$M$7,"""")")

								outSht.Cells(outRow, 11).Locked = True '  L:¯Ì¨¿Î½Ø°Ä¸Þ
								outSht.SetFormula(outRow, 12, "IF(AND(ISNUMBER(L" & outRow + 1 & "),ISNUMBER(I" & outRow + 1 & ")),L" & outRow + 1 & "*I" & outRow + 1 & ","""")")

								outSht.Cells(outRow, 12).Locked = True '  M:°¼Ý¼À²½Ø°Ä¸Þ
								' Columns 13 to 15 hold lookup data and are hidden before saving
								' in state 6.
								outSht.SetValue(outRow, 13, inSht.GetValue(inRow, 6))  '  N:Ň½Äº³Ú
								outSht.SetValue(outRow, 14, inSht.GetValue(inRow, 10))  '  O:¼À²½
								outSht.SetValue(outRow, 15, inSht.GetValue(inRow, 2)) '  P:¾¯ÄºÎÞÃÞ°À

								CellLfcnt = CellLfcnt + 1

								outRow = outRow + 1
								outLfcnt = outLfcnt + 1
								inRptr = inRptr + 1

								' The page is full at 70 lines; state 5 decides between a new page
								' and the end of the file.
								If outLfcnt >= MaxPcnt Then
									State = 5
									Exit Do
								End If
							Else
								State = 5
								Exit Do
							End If
						Loop
					Else
						log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod().Name)
						Return False
					End If
				' Continuation pages repeat state 3's item loop without the "H" check, and a group
				' title here does not reset CellLfcnt.
				Case 4
					'== çýŒã°ÄÞÃÞ°À
					Do
						inRow = inRow + 1

						If inSht.Cells(inRow, 1).Value = 1 Then
							'---ÀÈÀÞ°ŠÔ‚É“ü¼Þø°ÏÌßžÝ¼Þ¬?

							'-- ×¸Ý–¼¾¯Ä‚ªØÛ¸ÊÞ­¾¯Ä‚U‚Æˆá‚Á‚½‚çÀ²Ý½À²
							'-- ‚Ü‚½‚ÍCºÞ¯¸³Ü×¸ÀNo. ‚Æô’Ê‰ž‚ªˆá‚Á‚½‚çÁ°ÄÞÜ°ÄÞ
							'-- C‹¿²Ý¸“L(A14)

							If strPj <> inSht.Cells(inRow, 6).Value Then
								'Check Key break
								If outLfcnt <> 0 Then
									'--Tail Line

									'--€¸Í‡°À‚ª c < 3L ‚È‚çCHeader‚Ü‚Å§ŒÀ“ü‚Á‚½‚©‚çC
									'-- —]”’•ª‚ÍîÚ²¸Ý•K—vÊÞ°À
									'-- ¶ÝÀÇÊÞÙÔÂ°ÄÞ°Á‚ÌÀÒ²ÆØºÞÌÝ¼Þ¬±¶¯¸ºÜ°Ó¾¯Ä‚®‚é‚Ù‚ÇŠÔ‚ð’ê‚©‚ç‘Å‚¿Ø‚é
									'@@@ •K—v‚ç‚µ‚¢@@@

									If (MaxPcnt - outLfcnt) <= 2 Then
										inRow = inRow - 1
										State = 5
										Exit Do
									Else
										outRow = outRow + 1
										outLfcnt = outLfcnt + 1
									End If
								End If

								fntTmp = outSht.Cells(outRow, 1).Font
								outSht.Cells(outRow, 1).Font = New System.Drawing.Font(fntTmp.FontFamily, _
															fntTmp.Size, System.Drawing.FontStyle.Bold)
								'-- ×¸Ý–¼æ“¾
								outSht.SetValue(outRow, 1, inSht.GetValue(inRow, 7))
								outSht.Cells(outRow, 9).Locked = True
								outRow = outRow + 1
								outLfcnt = outLfcnt + 1
							End If

							'-- Head
							strPj = inSht.Cells(inRow, 6).Value
							'-- ¿Ù²ÐÞïÝÄ
							outSht.SetValue(outRow, 0, CellLfcnt)
							outSht.SetValue(outRow, 1, inSht.GetValue(inRow, 11))
							outSht.SetValue(outRow, 4, inSht.GetValue(inRow, 12))
							outSht.SetValue(outRow, 6, inSht.GetValue(inRow, 23))
							outSht.SetValue(outRow, 7, inSht.GetValue(inRow, 26)) '  H:“ú•t”[“úŽw’è
							outSht.SetValue(outRow, 8, inSht.GetValue(inRow, 26))
							If (intTlcnt > 0) Then
								outSht.SetValue(outRow, 9, inSht.GetValue(inRow, 35 + (intTlcnt - 1) * 2))
							Else
								outSht.SetValue(outRow, 9, 0)
							End If
							outSht.SetFormula(outRow, 10, "IF(AND(ISNUMBER(J" & outRow + 1 & "),ISNUMBER(I" & outRow + 1 & ")),J" & outRow + 1 & "*I" & outRow + 1 & ","""")")

							outSht.Cells(outRow, 10).Locked = True '  K:“ú•tÀÒ»²°§ÏÝÄÞ¸Þ
							outSht.SetFormula(outRow, 11, "IF(AND(ISNUMBER(J" & outRow + 1 & "),ISNUMBER($M$7)),J" & outRow + 1 & "*$M$7,"""")")

							outSht.Cells(outRow, 11).Locked = True '  L:¯Ì¨¿Î½Ø°Ä¸Þ
							outSht.SetFormula(outRow, 12, "IF(AND(ISNUMBER(L" & outRow + 1 & "),ISNUMBER(I" & outRow + 1 & ")),L" & outRow + 1 & "*I" & outRow + 1 & ","""")")

							outSht.Cells(outRow, 12).Locked = True '  M:°¼Ý¼À²½Ø°Ä¸Þ
							outSht.SetValue(outRow, 13, inSht.GetValue(inRow, 6))  '  N:Ň½Äº³Ú
							outSht.SetValue(outRow, 14, inSht.GetValue(inRow, 10))  '  O:¼À²½
							outSht.SetValue(outRow, 15, inSht.GetValue(inRow, 2)) '  P:¾¯ÄºÎÞÃÞ°À

							CellLfcnt = CellLfcnt + 1

							outRow = outRow + 1
							outLfcnt = outLfcnt + 1
							inRptr = inRptr + 1

							If outLfcnt >= MaxPcnt Then
								State = 5
								Exit Do
							End If
						Else
							State = 5
							Exit Do
						End If
					Loop
				' Looks one row ahead: another item row means a new page, anything else finishes
				' the file.
				Case 5
					inRow = inRow + 1
					Select Case inSht.Cells(inRow, 1).Value
						Case 1
							inRow = inRow - 1
							' Moves outRow to the next block start: e.g. items began at 10, so
							' after 70 lines outRow is 80, and 80 + 0 + 6 = 86. A page ended at 68
							' lines gives 78 + 2 + 6 = 86.
							outRow = outRow + (MaxPcnt - outLfcnt) + 6
							State = 1
						Case Else
							State = 6
					End Select
				Case 6
					outRow = ((outRow \ MaxRcnt) + IIf(outRow Mod MaxRcnt <> 0, 1, 0)) * MaxRcnt
					'Íß²Ý¸ÂÊÞÙÏßÀÝ
					With outSht
						' Helper columns N to P are hidden, and printing covers columns 0 to 12 of
						' every row, portrait, at 66 percent.
						.Columns(13).Visible = False
						.Columns(14).Visible = False
						.Columns(15).Visible = False
						Dim _pi As New PrintInfo
						With _pi
							.ShowRowHeader = PrintHeader.Hide
							.ShowColumnHeader = PrintHeader.Hide
							.ShowGrid = False
							.ColStart = 0
							.ColEnd = 12
							.RowStart = 0
							.RowEnd = outSht.RowCount - 1
							.UseMax = True
							.PrintType = PrintType.CellRange
							.Orientation = PrintOrientation.Portrait
							.ZoomFactor = 0.66
						End With
						.PrintInfo = _pi
						' Protecting the sheet makes every cell marked Locked above read-only in
						' the saved file.
						.Protect = True
					End With

					' Any existing file is deleted first because FileMode.CreateNew fails when the
					' file exists.
					If System.IO.File.Exists(outFname) Then System.IO.File.Delete(outFname)

					Dim strm As New System.IO.FileStream(outFname, IO.FileMode.CreateNew, IO.FileAccess.Write)
					oBook.SaveExcel(strm, ExcelSaveFlags.None)
					strm.Close()
					strm.Dispose()

					'œÅÌÞ‰Â”ÛÃª¸Ä¼®ÝÁ°ÄÞÜ°ÄÞÏ°ÄÞOUTŽw‚è
					If (inSht.Cells(inRow + 1, 0).Value = "") Then
						' Stops when column 0 of the row after inRow is empty. Otherwise state 0
						' starts the next numbered file, and state 2 must find an "L" at inRow or
						' the method returns False.
						Exit Do
					Else
						State = 0
						intFn = intFn + 1
					End If
			End Select
		Loop

		log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
		Return True

	End Function


End Module
