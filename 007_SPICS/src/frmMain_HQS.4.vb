' Event handlers for the main form's grids and tab buttons. The Search, Filter and sort handlers
' pick their grid or list by the selected tab's name, and the double-click, sort and column-width
' code picks its behaviour by the grid's own name. Double-click opens a detail dialog after
' setting a global open mode to 0. The custom sort handler calls the after-sort handler directly,
' so the grey marking of repeated rows also runs on the custom two-key sort. saveSprClmSize writes
' each grid's column widths as one comma-joined string under the SPRSIZE group, keyed per grid.
Imports log4net
Imports Newtonsoft.Json
Imports FarPoint.Win.Spread
Imports System.Drawing


Partial Public Class frmMain_HQS
	Inherits System.Windows.Forms.Form

	Private Shared ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

	''' <summary>
	''' Shared by the Parts, History and Annual Report Search buttons. The sheet is chosen from the
	''' active tab, and the code search dialog opens only when that sheet has at least one row.
	''' </summary>
	Private Sub btnSerch_Click(sender As Object, e As EventArgs) Handles btnPartsSerch.Click, btnHISTORYSearch.Click, btnARPTSearch.Click
		Dim objSheet As FarPoint.Win.Spread.SheetView = Nothing
		Dim sSelectedTab As String = tabMain.SelectedTab.Name
		Select Case sSelectedTab

			Case mdlCommonTable.S_Tab.Parts
				objSheet = sprParts.Sheets(0)

			Case mdlCommonTable.S_Tab.History
				objSheet = sprHISTORY.Sheets(0)

			Case mdlCommonTable.S_Tab.ARPT
				objSheet = sprAnnualRep.Sheets(0)

		End Select

		If objSheet.RowCount > 0 Then

			dlgCodeSearch.ShowDialog(Me)

		End If

	End Sub

	Private Sub btnFilter_Click(sender As Object, e As EventArgs) Handles btnPartsFilter.Click, btnIHMFilter.Click, btnHISTORYFilter.Click, btnARPTFilter.Click

		Dim sSelectedTab As String

		' The filter button only changes colour and reloads after OK; Cancel leaves the button
		' colour and the list as they were.
		If dlgFilter.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

			' Green on the current tab's button marks a filter that is enabled, or an IHMStatus of
			' 0. Otherwise the button goes back to the normal text colour. Or evaluates both
			' sides.
			If glbFilter.Enable = True Or glbFilter.IHMStatus = 0 Then

				sSelectedTab = tabMain.SelectedTab.Name
				Select Case sSelectedTab

					Case mdlCommonTable.S_Tab.Parts
						btnPartsFilter.ForeColor = Color.Green

					Case mdlCommonTable.S_Tab.History
						btnHISTORYFilter.ForeColor = Color.Green

					Case mdlCommonTable.S_Tab.ARPT
						btnARPTFilter.ForeColor = Color.Green

					Case mdlCommonTable.S_Tab.IHM
						btnIHMFilter.ForeColor = Color.Green

				End Select

			Else

				sSelectedTab = tabMain.SelectedTab.Name
				Select Case sSelectedTab

					Case mdlCommonTable.S_Tab.Parts
						btnPartsFilter.ForeColor = Color.FromKnownColor(KnownColor.ControlText)

					Case mdlCommonTable.S_Tab.History
						btnHISTORYFilter.ForeColor = Color.FromKnownColor(KnownColor.ControlText)

					Case mdlCommonTable.S_Tab.ARPT
						btnARPTFilter.ForeColor = Color.FromKnownColor(KnownColor.ControlText)

					Case mdlCommonTable.S_Tab.IHM
						btnIHMFilter.ForeColor = Color.FromKnownColor(KnownColor.ControlText)

				End Select

			End If

			' The active tab's list is rebuilt after the dialog closes with OK, so the new filter
			' settings take effect at once.
			Select Case tabMain.SelectedTab.Name

				Case mdlCommonTable.S_Tab.Parts
					Call mdlPartsTab.setPartsList()

				Case mdlCommonTable.S_Tab.History
					Call mdlHistoryTab.setHistoryList()

				Case mdlCommonTable.S_Tab.ARPT
					Call mdlAnnualReport.setAnnualRepList(0)

				Case mdlCommonTable.S_Tab.IHM
					Call mdlIHMTab.setIHMList()

			End Select

		End If

	End Sub

	Private Sub spr_TextTipFetch(sender As Object, e As TextTipFetchEventArgs) Handles sprParts.TextTipFetch, sprDELIV.TextTipFetch, sprORDERAssess.TextTipFetch

		' The tip is 200 wide, navy and bold at 10 points, in the form's own font family.
		e.TipWidth = 200
		e.View.TextTipAppearance.ForeColor = Color.Navy
		e.View.TextTipAppearance.Font = New Font(Font.Name, 10.0!, FontStyle.Bold)

	End Sub

	Private Sub spr_MouseEnter(sender As Object, e As EventArgs) Handles sprORDERAssess.MouseEnter, sprParts.MouseEnter, _
																		 sprMasterEquip.MouseEnter, sprMasterStore.MouseEnter, _
																		 sprMasterSupplier.MouseEnter, sprORDERQuotation.MouseEnter, _
																		 sprDELIV.MouseEnter, sprIMPEXPH.MouseEnter

		' Gives the grid under the pointer keyboard focus without a click.
		CType(sender, FarPoint.Win.Spread.FpSpread).Focus()

	End Sub

	Private Sub spr_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles sprParts.CellDoubleClick, _
																										  sprMasterEquip.CellDoubleClick, sprMasterStore.CellDoubleClick, sprIHM.CellDoubleClick, _
																										  sprMasterSupplier.CellDoubleClick, sprORDERQuotation.CellDoubleClick, _
																										  sprORDERAssess.CellDoubleClick, sprDELIV.CellDoubleClick

		' Stays 0 unless a grid case allows a dialog; 0 falls through the final Select and opens
		' nothing.
		Dim sl_idx As Short = 0 '1=Parts/2=Master/3=IHM
		' Column holding the part code that is compared with the temporary-part code; -1 skips
		' that check.
		Dim sl_checkColIndex As Short = -1
		Dim spr As FpSpread = DirectCast(sender, FpSpread)

		' Double-clicks on column headers never open a detail screen.
		If e.ColumnHeader = True Then Exit Sub

		Select Case spr.Name

			Case "sprParts"
				' Only data columns 1 to 4 respond, and only while the tab's Detail button is
				' visible. The same gate is used for the order, delivery, history and IHM grids.
				If e.Column = 0 Or e.Column > 4 Then Exit Sub
				If Not btnPartsDetail.Visible Then Exit Sub
				sl_idx = 1
				sl_checkColIndex = 1 'VPART
			Case "sprORDERAssess", "sprORDERQuotation", "sprORDEROrder"
				If e.Column = 0 Or e.Column > 4 Then Exit Sub
				If Not btnREQSDetail.Visible Then Exit Sub
				sl_idx = 1
				sl_checkColIndex = 1   'VPART
			Case "sprDELIV"
				If e.Column = 0 Or e.Column > 4 Then Exit Sub
				If Not btnDELIVDetail.Visible Then Exit Sub
				sl_idx = 1
				sl_checkColIndex = 1 'VPART
			Case "sprHISTORY"
				If e.Column = 0 Or e.Column > 4 Then Exit Sub
				If Not btnHistoryDetail.Visible Then Exit Sub
				sl_idx = 1
				sl_checkColIndex = 0   'VPART
			' The annual report grid has no column limit and no temporary-part check.
			Case "sprAnnualRep"
				If Not btnARPTDetail.Visible Then Exit Sub
				sl_idx = 1
			' Master grids open their editor with no column or visibility checks.
			Case "sprMasterEquip", "sprMasterStore", "sprMasterSupplier"
				sl_idx = 2
			Case "sprIHM"
				If e.Column = 0 Or e.Column > 4 Then Exit Sub
				' IHM opens its detail dialog only while btnIHMDPD is visible; otherwise sl_idx
				' stays 0 and nothing opens.
				If btnIHMDPD.Visible Then
					sl_idx = 3
					sl_checkColIndex = 1
				End If

		End Select

		If (sl_checkColIndex <> -1) Then
			' A row whose part cell equals glbTempEquipCode is refused with a bilingual message
			' before any dialog opens.
			If spr.Sheets(0).Cells(e.Row, sl_checkColIndex).Value = glbTempEquipCode Then
				glbMSG = setIfLangText("Detailed screen is not available because it is a temporary part.", "一時パーツのため詳細画面は表示できません。")
				log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
				gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information, CType(-1, Windows.Forms.MessageBoxDefaultButton))
				Exit Sub
			End If
		End If

		Select Case sl_idx

			Case 1
				' Each dialog reads its open or edit mode from a global, so the mode is set to 0
				' right before ShowDialog.
				glbPartsOpenMode = 0
				frmPartsDetail.ShowDialog(Me)

			Case 2
				glbMasterEditMode = 0
				frmMasterDetail.ShowDialog(Me)

			Case 3
				glbIHMOpenMode = 0
				frmIHMPartsDetail.ShowDialog(Me)

		End Select

	End Sub

	Private Sub spr_LeaveCell(sender As Object, e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles sprParts.LeaveCell, _
																									 sprMasterEquip.LeaveCell, sprMasterStore.LeaveCell, sprMasterSupplier.LeaveCell, _
																									 sprDELIV.LeaveCell

		Dim spr As FpSpread = DirectCast(sender, FpSpread)

		' Guards against a target row outside the sheet, such as -1 when leaving the grid. Moving
		' to row index 4 of 20 shows "5 / 20".
		If Not (e.NewRow < 0 Or e.NewRow >= spr.Sheets(0).RowCount) Then
			stsDBSIZE.Text = (e.NewRow + 1).ToString() & " / " & spr.Sheets(0).RowCount.ToString()
			StatusStrip1.Refresh()
		End If

	End Sub

	Private Sub spr_AutoSortingColumn(sender As Object, e As FarPoint.Win.Spread.AutoSortingColumnEventArgs) Handles sprORDERAssess.AutoSortingColumn, _
																																	 sprORDERQuotation.AutoSortingColumn, sprParts.AutoSortingColumn, sprDELIV.AutoSortingColumn

		' Two-key sort: element 0 is the primary column whose header triggers it, and element 1 is
		' the tie-breaker.
		Dim sortInfos(1) As SortInfo
		Dim clmIndex(1) As Short
		Dim spr As FpSpread = DirectCast(sender, FpSpread)
		Dim sortMark As FarPoint.Win.Spread.Model.SortIndicator
		' The indicator is read before any change, so the toggle below uses the state shown before
		' the click.
		sortMark = spr.ActiveSheet.Columns(e.Column).SortIndicator

		Select Case spr.Name

			Case "sprORDERAssess"
				clmIndex(0) = 1 'VPART
				clmIndex(1) = 2 'SER/NO.

			Case "sprORDERQuotation"
				clmIndex(0) = 1 'VPART
				clmIndex(1) = 2  'SER/NO.

			Case "SprORDEROrder"
				clmIndex(0) = 1 'VPART
				clmIndex(1) = 2  'SER/NO.

			Case "sprDELIV"
				clmIndex(0) = 1 'VPART
				clmIndex(1) = 2  'SER/NO.

			Case "sprParts"
				clmIndex(0) = 1 'VPART
				clmIndex(1) = 2  'SER/NO.

			Case "sprHISTORY"
				clmIndex(0) = 0 'ISSU/APP NO.
				clmIndex(1) = 1  'VPART

			Case "sprAnnualRep"
				clmIndex(0) = 0 'ISSU/APP NO.
				clmIndex(1) = 1  'VPART

			' Grids not listed keep the control's default sorting untouched.
			Case Else
				Exit Sub

		End Select

		If e.Column = clmIndex(0) Then

			' Only the primary column's header takes over sorting. Cancelling stops the built-in
			' single-column sort, and indicators on other sortable columns are cleared so only one
			' arrow shows.
			e.Cancel = True

			For i As Integer = 0 To spr.Sheets(0).ColumnCount - 1
				If i <> clmIndex(0) Then
					If spr.Sheets(0).Columns(i).ShowSortIndicator = True Then
						spr.Sheets(0).Columns(i).SortIndicator = FarPoint.Win.Spread.Model.SortIndicator.None
					End If
				End If
			Next

			' Toggle: None or Descending becomes Ascending, and Ascending becomes Descending. Both
			' keys always sort in the same direction.
			If sortMark = FarPoint.Win.Spread.Model.SortIndicator.None Or sortMark = FarPoint.Win.Spread.Model.SortIndicator.Descending Then
				spr.ActiveSheet.Columns(e.Column).SortIndicator = FarPoint.Win.Spread.Model.SortIndicator.Ascending
				sortInfos(0) = New SortInfo(CInt(clmIndex(0)), True)
				sortInfos(1) = New SortInfo(CInt(clmIndex(1)), True)
			Else
				spr.ActiveSheet.Columns(e.Column).SortIndicator = FarPoint.Win.Spread.Model.SortIndicator.Descending
				sortInfos(0) = New SortInfo(CInt(clmIndex(0)), False)
				sortInfos(1) = New SortInfo(CInt(clmIndex(1)), False)
			End If

			spr.ActiveSheet.SortRows(0, spr.ActiveSheet.RowCount, sortInfos)

			Dim sortedEventArgs As FarPoint.Win.Spread.AutoSortedColumnEventArgs
			' With the built-in sort cancelled, the after-sort handler would not otherwise run, so
			' it is called here with matching arguments to redo the grey marking.
			sortedEventArgs = New FarPoint.Win.Spread.AutoSortedColumnEventArgs(spr.ActiveSheet, CInt(clmIndex(0)), sortInfos(0).Ascending, True)
			spr_AutoSortedColumn(sender, sortedEventArgs)

		Else

			' A header click on any other column keeps the default sort, and the primary column's
			' arrow is reset because its order no longer holds.
			spr.Sheets(0).ColumnHeader.Columns(clmIndex(0)).SortIndicator = FarPoint.Win.Spread.Model.SortIndicator.None

		End If

	End Sub

	Private Sub spr_AutoSortedColumn(sender As Object, e As FarPoint.Win.Spread.AutoSortedColumnEventArgs) Handles sprORDERAssess.AutoSortedColumn, _
																																 sprParts.AutoSortedColumn, sprDELIV.AutoSortedColumn

		Dim spr As FpSpread = DirectCast(sender, FpSpread)
		' Element 0 is the grouping key, element 1 the column greyed with it, and element 2 the
		' column made active after sorting in permanent edit mode (-1 for none).
		Dim gridColumn(2) As Short
		Dim sPrevKey As String

		Select Case spr.Name

			Case "sprORDERAssess"
				gridColumn(0) = 1    'VPART
				gridColumn(1) = 2    'SER/NO.
				gridColumn(2) = 16   'REQ Q'TY

			Case "sprORDERQuotation"
				gridColumn(0) = 1    'VPART
				gridColumn(1) = 2    'SER/NO.
				gridColumn(2) = 10

			Case "SprORDEROrder"
				gridColumn(0) = 1    'VPART
				gridColumn(1) = 2    'SER/NO.
				gridColumn(2) = 10

			Case "sprDELIV"
				gridColumn(0) = 1    'VPART
				gridColumn(1) = 2    'SER/NO.
				gridColumn(2) = -1

			Case "sprParts"
				gridColumn(0) = 1    'VPART
				gridColumn(1) = 2    'SER/NO.
				gridColumn(2) = -1

			Case "sprHISTORY"
				gridColumn(0) = 0    'ISSU/APP NO.
				gridColumn(1) = 1    'VPART
				gridColumn(2) = -1

			Case "sprAnnualRep"
				gridColumn(0) = 0    'ISSU/APP NO.
				gridColumn(1) = 1    'VPART
				gridColumn(2) = -1

			Case Else
				Exit Sub

		End Select

		sPrevKey = ""

		' Layout is suspended over the per-cell colour loop and resumed at the end.
		spr.SuspendLayout()

		' Rows that repeat the previous row's key have both key columns greyed, so only the first
		' row of each group reads in full colour. For keys A, A, B, row 1 is grey and rows 0 and 2
		' are normal.
		For iRow As Integer = 0 To spr.Sheets(0).RowCount - 1

			If sPrevKey = spr.Sheets(0).Cells(iRow, gridColumn(0)).Value Then
				spr.Sheets(0).Cells(iRow, gridColumn(0)).ForeColor = Color.Gray
				spr.Sheets(0).Cells(iRow, gridColumn(1)).ForeColor = Color.Gray
			Else
				spr.Sheets(0).Cells(iRow, gridColumn(0)).ForeColor = SystemColors.ControlText
				spr.Sheets(0).Cells(iRow, gridColumn(1)).ForeColor = SystemColors.ControlText
				sPrevKey = CStr(spr.Sheets(0).Cells(iRow, gridColumn(0)).Value)
			End If

		Next

		' In permanent edit mode the active column moves to the editable column, such as REQ Q'TY
		' on the assessment grid, unless that column was the one sorted.
		If spr.EditModePermanent = True Then
			If gridColumn(2) <> -1 Then
				If e.Column <> gridColumn(2) Then
					spr.Sheets(0).ActiveColumnIndex = gridColumn(2)
				End If
			End If
		End If

		spr.ResumeLayout(True)

	End Sub

	Private Sub saveSprClmSize(ByVal p_TabName As String)

		log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodInfo.GetCurrentMethod.Name)

		Dim sKey As String = ""
		Dim sValue As String = ""
		Dim spr As FarPoint.Win.Spread.FpSpread = Nothing

		Dim sPlace As String
		Dim sSection As String
		Dim sINI As String

		' The Order and Master tabs each save three grids and return early. Single-grid tabs only
		' set spr and the section key, then share the save code at the end.
		Select Case p_TabName

			Case S_Tab.ORDR

				sValue = ""
				For index As Short = 0 To CShort(sprORDERAssess.Sheets(0).ColumnCount - 1)
					' Each width is followed by a comma, so widths 40, 120, 60 become
					' "40,120,60,".
					sValue = sValue & sprORDERAssess.Sheets(0).Columns(index).Width & ","
				Next
				sPlace = "SPRSIZE"
				sSection = "ORDERA"
				sINI = ""
				Call SetINIValue(sPlace, sSection, sValue, sINI)

				sValue = ""
				For index As Short = 0 To CShort(sprORDERQuotation.Sheets(0).ColumnCount - 1)
					sValue = sValue & sprORDERQuotation.Sheets(0).Columns(index).Width & ","
				Next
				' The variable names are swapped, but the arguments passed are the same as in the
				' other calls: "SPRSIZE", the section, the widths, then an empty string.
				sINI = "SPRSIZE"
				sSection = "ORDERQ"
				sPlace = ""
				Call SetINIValue(sINI, sSection, sValue, sPlace)

				sValue = ""
				For index As Short = 0 To CShort(sprORDEROrder.Sheets(0).ColumnCount - 1)
					sValue = sValue & sprORDEROrder.Sheets(0).Columns(index).Width & ","
				Next
				sPlace = "SPRSIZE"
				sSection = "ORDERO"
				sINI = ""
				Call SetINIValue(sPlace, sSection, sValue, sINI)

				log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodInfo.GetCurrentMethod.Name)
				Exit Sub

			Case S_Tab.DELIV
				spr = sprDELIV
				sKey = "DELIV"

			Case S_Tab.Parts
				spr = sprParts
				sKey = "PARTS"

			Case S_Tab.History
				spr = sprHISTORY
				sKey = "HIST"

			Case S_Tab.IHM
				spr = sprIHM
				sKey = "IHM"

			Case S_Tab.ARPT
				spr = sprAnnualRep
				sKey = "ANNUAL"

			Case S_Tab.Master

				sValue = ""
				For index As Short = 0 To CShort(sprMasterEquip.Sheets(0).ColumnCount - 1)
					sValue = sValue & sprMasterEquip.Sheets(0).Columns(index).Width & ","
				Next
				sINI = "SPRSIZE"
				sSection = "EQUIP"
				sPlace = ""
				Call SetINIValue(sINI, sSection, sValue, sPlace)

				sValue = ""
				For index As Short = 0 To CShort(sprMasterStore.Sheets(0).ColumnCount - 1)
					sValue = sValue & sprMasterStore.Sheets(0).Columns(index).Width & ","
				Next
				sPlace = "SPRSIZE"
				sSection = "STORE"
				sINI = ""
				Call SetINIValue(sPlace, sSection, sValue, sINI)

				sValue = ""
				For index As Short = 0 To CShort(sprMasterSupplier.Sheets(0).ColumnCount - 1)
					sValue = sValue & sprMasterSupplier.Sheets(0).Columns(index).Width & ","
				Next
				sINI = "SPRSIZE"
				sSection = "SUPPL"
				sPlace = ""
				Call SetINIValue(sINI, sSection, sValue, sPlace)

				log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodInfo.GetCurrentMethod.Name)
				Exit Sub

			' A tab with no grid writes nothing and returns.
			Case Else

				log.DebugFormat("[TRACE] Return {0} : {1}", 3, System.Reflection.MethodInfo.GetCurrentMethod.Name)
				Exit Sub

		End Select

		sValue = ""
		' spr is always assigned here, because every case that leaves it Nothing has already
		' returned.
		For index As Short = 0 To CShort(spr.Sheets(0).ColumnCount - 1)
			sValue = sValue & spr.Sheets(0).Columns(index).Width & ","
		Next

		sINI = "SPRSIZE"
		sPlace = ""
		Call SetINIValue(sINI, sKey, sValue, sPlace)

		log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodInfo.GetCurrentMethod.Name)

	End Sub

End Class
