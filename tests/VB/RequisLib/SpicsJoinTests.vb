Imports System.IO
Imports FarPoint.Win.Spread
Imports Xunit

Namespace RequisLib

    ''' <summary>
    ''' The requisition workbooks as SPICS joins them, each through the window's own
    ''' handler on the sample company (M_OPTION: OPTION_STR1 ExportTemplate1.xls, OPTION_STR2
    ''' ShipsRequisition.xls, OPTION_STR3 "M,G/0,1"). A requisition is made on the ship as the REQS tab
    ''' does (menu, shortage parts, one part selected, its order quantity set in the database), numbered
    ''' (the number box's Validating) and completed by the tab's Complete button. The save dialog is
    ''' answered with a path in the site's folder, message boxes with OK. The ship's requisition buttons
    ''' are hidden in every display mode (setREQSDispMode): their handlers are called.
    ''' </summary>
    Public Class SpicsJoinTests
        Implements IDisposable

        Private ReadOnly _site As New Global.SPICS.Tests.DALTETEC.DaltetecSite()
        Private ReadOnly _frm As Global.SPICS.frmMain_DALTETEC
        Private ReadOnly _messages As New List(Of String)

        Public Sub New()
            _frm = _site.Window()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _site.Dispose()
        End Sub

        ''' <summary>A completed requisition R-0001 of the engine department with one part; its parts code.</summary>
        Private Function MakeRequisition() As String
            Global.SPICS.Tests.DALTETEC.DaltetecSite.Invoke(_frm, "btnMakeRequisition_Click", Nothing, EventArgs.Empty)
            Global.SPICS.Tests.DALTETEC.DaltetecSite.Invoke(_frm, "btnREQSSelREQD_Click", Nothing, EventArgs.Empty)
            Global.SPICS.mdlREQSTab.selectREQS(0)
            Dim lid As Long = Global.SPICS.glbORDERListId
            _site.Sql("SPICSC_DB_SMP1.mdb", "UPDATE ORDER_History SET ORDR=4 WHERE ORDER_List_ID=" & lid)
            _frm.txtREQSNo.Text = "R-0001"
            Global.SPICS.Tests.DALTETEC.DaltetecSite.Invoke(_frm, "txtREQSNo_Validating", _frm.txtREQSNo, New ComponentModel.CancelEventArgs())
            Answering(_messages, Nothing, Nothing, Sub() Global.SPICS.Tests.DALTETEC.DaltetecSite.Invoke(_frm, "btnREQSComplete_Click", _frm.btnREQSComplete, EventArgs.Empty))
            Assert.Equal("R-0001", CStr(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT Requisition_No FROM ORDER_List WHERE Status<>0 AND ORDER_List_ID=" & lid)))
            _messages.Clear()
            Return CStr(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT Parts_Code FROM ORDER_History WHERE ORDER_List_ID=" & lid))
        End Function

        ' 発注シート：仕入先の書式（OPTION_STR1）で発注ファイルを書き出す
        <Fact>
        Public Sub RequisitionSheetWritesTheSuppliersFileWithTheRequisition()
            Dim partsCode As String = MakeRequisition()
            Dim file As String = Path.Combine(_site.Root, "R-0001.xls")

            Answering(_messages, file, Nothing, Sub() Global.SPICS.Tests.DALTETEC.DaltetecSite.Invoke(_frm, "btnREQSSheet_Click", _frm.btnREQSSheet, EventArgs.Empty))

            Assert.Contains("Data export has been completed.", _messages)
            Assert.True(System.IO.File.Exists(file), String.Join(",", Directory.GetFiles(_site.Root)))
            ' the supplier's layout 1, read back as SPICS reads a returned file: the E/L/H work rows
            Dim ctrl As New Global.RequisLib.clsRequisCtrl
            ctrl.setType("ExportTemplate1.xls")
            Dim back As New FpSpread
            Using fs As New FileStream(Path.Combine(Application.StartupPath, "Template", "ExportTemplate1.xls"), FileMode.Open, FileAccess.Read)
                Assert.True(back.OpenExcel(fs, FarPoint.Excel.ExcelOpenFlags.NoFlagsSet))
            End Using
            Assert.True(ctrl.Import(back, file, "yyyy/MM/dd"))
            Dim sheet As SheetView = back.Sheets(0)
            Dim hRows As New List(Of Integer)
            For r As Integer = 0 To sheet.RowCount - 1
                If CStr(sheet.GetValue(r, 0)) = "H" AndAlso CStr(sheet.GetValue(r, 1)) = "1" Then hRows.Add(r)
            Next
            Assert.Single(hRows)
            Assert.Equal(partsCode, CStr(sheet.GetValue(hRows(0), 10)))
        End Sub

        ' 船用発注書：プレビュー（frmSREQS に発注の行）
        <Fact>
        Public Sub ShipsRequisitionPreviewShowsTheRequisition()
            MakeRequisition()
            Dim shown As String = Nothing
            Answering(_messages, Nothing, Sub(f As Form)
                                   Dim spr As FpSpread = CType(f.GetType().GetProperty("sprSREQS", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), FpSpread)
                                   shown = CStr(spr.Sheets(0).GetValue(3, 8)) & "|" & CStr(spr.Sheets(0).GetValue(11, 2))
                               End Sub,
                      Sub() Global.SPICS.Tests.DALTETEC.DaltetecSite.Invoke(_frm, "btnREQSExport_Click", _frm.btnREQSShipsR_P, EventArgs.Empty))
            Assert.Equal("R-0001|" & PartsName(), shown)
        End Sub

        ' 船用発注書：Excel への書出し（セルに発注の値）
        <Fact>
        Public Sub ShipsRequisitionExportWritesTheWorkbook()
            MakeRequisition()
            Dim file As String = Path.Combine(_site.Root, "ships.xls")

            Answering(_messages, file, Nothing, Sub() Global.SPICS.Tests.DALTETEC.DaltetecSite.Invoke(_frm, "btnREQSShipsR_E_Click", _frm.btnREQSShipsR_E, EventArgs.Empty))

            Assert.Contains("Data export has been completed.", _messages)
            Dim book As New FpSpread
            Using fs As New FileStream(file, FileMode.Open, FileAccess.Read)
                Assert.True(book.OpenExcel(fs, FarPoint.Excel.ExcelOpenFlags.NoFlagsSet))
            End Using
            Dim sheet As SheetView = book.Sheets(0)
            Assert.Equal("R-0001", CStr(sheet.GetValue(3, 8)))
            Assert.Equal("SAMPLE MARU", CStr(sheet.GetValue(3, 1)))
            Assert.Equal(PartsName(), CStr(sheet.GetValue(11, 2)))
            Assert.Equal("4", CStr(sheet.GetValue(11, 5)))
        End Sub

        Private Function PartsName() As String
            Return CStr(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT Parts_Name FROM ORDER_History WHERE ORDER_List_ID=" & Global.SPICS.glbORDERListId))
        End Function

    End Class

    ''' <summary>
    ''' The office's supplier workbook (frmMain_HQS btnExportXls / btnImportXls through ExpImpOrderExcel,
    ''' OPTION_FLAG5 1 = ModuleID.RS) on a requisition received from SMP1: a quotation request to supplier 2
    ''' for both parts is written in the supplier's layout (OPTION_STR1), and the file coming back is
    ''' imported into that requisition (its list ID must match; the quotation is then marked received, 31).
    ''' </summary>
    Public Class SpicsHqsJoinTests
        Implements IDisposable

        Private ReadOnly _site As New Global.SPICS.Tests.HQS.HqsSite()
        Private ReadOnly _frm As Form
        Private ReadOnly _messages As New List(Of String)

        Public Sub New()
            _site.Sql("SPICSC_DB_SMP1.mdb",
                "INSERT INTO ORDER_List (COMPANY_ID,SHIP_ID,DEPT_CODE,ORDER_List_ID,Requisition_No,Made_On,Made_By,Status,ORDER_STATUS,Asses,Port,Urgent,Dock_Use,Delivered_Date_From,Delivered_Date_To) " &
                "VALUES (1,1,'E',901,'H9-REQ','2026-12-01','ship',-1,11,0,'KOBE',0,0,'2026-12-20','2026-12-24');" &
                "INSERT INTO ORDER_History (COMPANY_ID,SHIP_ID,DEPT_CODE,ORDER_List_ID,ORDER_History_ID,Equip_Code,Equip_Name,Parts_Master_ID,Parts_Code,Parts_Name,Unit,STD,ONHND,ONODR,REQD,ORDR,Asses) VALUES " &
                "(1,1,'E',901,9011,'ME000001','MAIN ENGINE',2,2,'Piston Ring Set','SET',2,1,0,1,1,0)," &
                "(1,1,'E',901,9012,'GE000001','GENERATOR ENGINE',3,1,'Oil Filter Element','PC',10,8,0,2,2,0);")
            _frm = Global.SPICS.Tests.HQS.HqsSite.Window()
            _frm.Show()
            Application.DoEvents()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _frm.Dispose()
            _site.Restore()
        End Sub

        ''' <summary>Quotation tab of requisition 901: supplier 2 chosen in the header and made the current
        ''' one (header mark 1, the others 2), both parts ticked for it; the export written as the user saves it.</summary>
        Private Function ExportQuotation() As String
            Global.SPICS.Tests.HQS.HqsSite.Invoke(_frm, "btnRqstQuot_Click", Nothing, EventArgs.Empty)
            Dim quot As SheetView = CType(Global.SPICS.Tests.HQS.HqsSite.Ctl(_frm, "sprORDERQuotation"), FpSpread).Sheets(0)
            quot.ColumnHeader.Cells(0, 13).Value = 2
            Global.SPICS.Tests.HQS.HqsSite.Call("mdlOrderTab", "inputORDERPartsListHeader", 13, CShort(0))
            quot.ColumnHeader.Cells(0, 10).Text = "2"
            quot.ColumnHeader.Cells(0, 12).Text = "1"
            For r As Integer = 0 To 1
                Global.SPICS.Tests.HQS.HqsSite.ClickCell(CType(Global.SPICS.Tests.HQS.HqsSite.Ctl(_frm, "sprORDERQuotation"), FpSpread), r, 12)
            Next
            Answering(_messages, Path.Combine(_site.Root, "quot.xls"), Nothing,
                      Sub() Global.SPICS.Tests.HQS.HqsSite.Invoke(_frm, "btnExportXls_Click", Nothing, EventArgs.Empty))
            ' layout 1 writes its pages numbered (the office keeps the numbered file, the ship renames it)
            Return Path.Combine(_site.Root, "quot-1.xls")
        End Function

        ' 見積依頼：仕入先の書式（OPTION_STR1）で書き出し
        <Fact>
        Public Sub QuotationRequestIsWrittenForTheChosenSupplier()
            Dim file As String = ExportQuotation()

            Assert.Contains("Data export has been completed.", _messages)
            Assert.Equal(30L, CLng(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT ORDER_STATUS FROM ORDER_List WHERE ORDER_List_ID=901;")))
            Dim ctrl As New Global.RequisLib.clsRequisCtrl
            ctrl.setType("ExportTemplate1.xls")
            Dim back As New FpSpread
            Using fs As New FileStream(Path.Combine(Application.StartupPath, "Template", "ExportTemplate1.xls"), FileMode.Open, FileAccess.Read)
                Assert.True(back.OpenExcel(fs, FarPoint.Excel.ExcelOpenFlags.NoFlagsSet))
            End Using
            Assert.True(ctrl.Import(back, file, "yyyy/MM/dd"))
            Dim sheet As SheetView = back.Sheets(0)
            Assert.Equal("SUP002", CStr(sheet.GetValue(1, 17)))
            Assert.Equal("901", CStr(sheet.GetValue(4, 2)))
            Dim ids As New List(Of String)
            For r As Integer = 0 To sheet.RowCount - 1
                If CStr(sheet.GetValue(r, 0)) = "H" AndAlso CStr(sheet.GetValue(r, 1)) = "1" Then ids.Add(CStr(sheet.GetValue(r, 2)))
            Next
            ids.Sort()
            Assert.Equal({"9011", "9012"}, ids.ToArray())
        End Sub

        ' 見積の取込：返送されたファイルを発注に読み込む
        <Fact>
        Public Sub ReturnedQuotationIsImportedIntoTheRequisition()
            Dim file As String = ExportQuotation()
            _messages.Clear()

            Answering(_messages, file, Nothing, Sub() Global.SPICS.Tests.HQS.HqsSite.Invoke(_frm, "btnImportXls_Click", Nothing, EventArgs.Empty))

            Assert.Contains("Data import has been completed.", _messages)
            Assert.Equal(31L, CLng(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT ORDER_STATUS FROM ORDER_List WHERE ORDER_List_ID=901;")))
        End Sub

    End Class

    Friend Module JoinDialogs

        ''' <summary>
        ''' Runs a handler while a timer answers its modal windows: a save or open dialog gets <paramref name="file"/>,
        ''' another window of the program goes to <paramref name="onForm"/> and is closed, a message box is
        ''' read into <paramref name="messages"/> and answered OK (or Yes).
        ''' </summary>
        Public Sub Answering(ByVal messages As List(Of String), ByVal file As String, ByVal onForm As Action(Of Form), ByVal run As Action)
            Dim closer As New Timer With {.Interval = 200}
            Dim answered As New HashSet(Of Form)
            AddHandler closer.Tick,
                Sub()
                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                        If Not f.Modal OrElse answered.Contains(f) Then Continue For
                        answered.Add(f)
                        Dim all As List(Of Control) = ControlsOf(f).ToList()
                        Dim save As Button = all.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Save" OrElse b.Text.Replace("&", "") = "Open")
                        If save IsNot Nothing Then
                            all.OfType(Of ComboBox).First(Function(c) c.Visible AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                            save.PerformClick()
                        ElseIf TypeOf f Is Global.SPICS.dlgImportExportOrder Then
                            ' the supplier workbook's Auto/Manual choice: Manual, today's file path
                            CType(f, Global.SPICS.dlgImportExportOrder).radioManualImpExp.Checked = True
                            CType(f, Global.SPICS.dlgImportExportOrder).OK_Button.PerformClick()
                        ElseIf f.GetType().Assembly Is GetType(Global.ShipsRequisLib.clsShipsRequisCtrl).Assembly Then
                            onForm(f)
                            f.Close()
                        Else
                            Dim text As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                            Dim lbl As Control = all.FirstOrDefault(Function(c) TypeOf c Is Label)
                            messages.Add(If(text IsNot Nothing, CStr(text.GetValue(f)), If(lbl Is Nothing, f.Text, lbl.Text)))
                            Dim ok As Button = all.OfType(Of Button).FirstOrDefault(Function(b) b.Text = "OK" OrElse b.Text = "Yes")
                            If ok IsNot Nothing Then ok.PerformClick() Else f.Close()
                        End If
                    Next
                End Sub
            closer.Start()
            Try
                run()
            Finally
                closer.Dispose()
            End Try
        End Sub

        Private Function ControlsOf(ByVal parent As Control) As IEnumerable(Of Control)
            Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(ControlsOf(c)))
        End Function

    End Module

End Namespace
