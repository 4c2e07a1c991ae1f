Imports System.IO
Imports SPICS.Tests.DALTETEC
Imports SPICS.Tests.HQS
Imports Xunit

Namespace ExchangeTests

    ''' <summary>
    ''' The office's three Import buttons (frmMain_HQS btnImportREQS, btnImportDELIV, btnImportARPT), each with a
    ''' ship's export of its own kind: the button opens dlgImport_HQS, whose Import is pressed with the boxes as the
    ''' button ticked them; message boxes are answered OK. The archive is unpacked as selectImpFile does and the
    ''' dialog brings it as an automatic import (m_AutoIMP: no file dialog).
    ''' </summary>
    Public Class OfficeImportTests

        Private Const Ship As String = "SPICSC_DB_SMP1.mdb"

        ''' <summary>Presses the office window's button with the ship's archive; the texts of the forms shown on the way (the dialog's, then the boxes).</summary>
        Private Shared Function Pressing(ByVal office As HqsSite, ByVal frm As Form, ByVal button As String, ByVal archive As String) As List(Of String)
            Dim dir As String = Path.Combine(office.Root, "Import") & "/"
            Assert.True(Global.SPICS.mdlZIP.GetZip(archive, dir))
            Global.SPICS.g_ImportMDBFileL = dir & Ship
            Global.SPICS.m_AutoIMP = True
            Global.SPICS.mdlDBCtl.createAttacheFolder()   ' as the start does
            Dim dlg As Global.SPICS.dlgImport_HQS = Global.SPICS.My.MyProject.Forms.dlgImport_HQS
            AddHandler dlg.Shown, Sub()
                                      dlg.btnOK.PerformClick()
                                      ' a failed import leaves the dialog open and disabled: close it, so that the test ends
                                      If dlg.DialogResult <> DialogResult.OK Then dlg.Enabled = True : dlg.Close()
                                  End Sub
            Dim messages As New List(Of String)
            Try
                Answering(messages, Function() HqsSite.Invoke(frm, "btnImportREQS_Click", HqsSite.Ctl(frm, button), EventArgs.Empty))
            Finally
                Global.SPICS.m_AutoIMP = False
                dlg.Dispose()
            End Try
            Return messages
        End Function

        ''' <summary>The ship's export of the ticked kind, imported by the office through the button; checks run on the office's window.</summary>
        Private Shared Sub ShipToOffice(ByVal shipSql As String, ByVal shipBox As String, ByVal button As String, ByVal check As Action(Of HqsSite, Form))
            Using site As New DaltetecSite()
                site.Sql(Ship, shipSql)
                Dim archive As String = RoundTripTests.ShipExports(site, shipBox)
                Dim office As New HqsSite()
                Dim frm As Form = HqsSite.Window()
                Try
                    frm.Show()
                    Dim messages As List(Of String) = Pressing(office, frm, button, archive)
                    Assert.True(messages.Last() = "Data import has been completed.", String.Join(" / ", messages))
                    check(office, frm)
                Finally
                    frm.Dispose()
                    office.Restore()
                End Try
            End Using
        End Sub

        Private Shared Function History(ByVal frm As Form, ByVal column As Integer) As Object
            Return CType(HqsSite.Ctl(frm, "sprIMPEXPH"), FarPoint.Win.Spread.FpSpread).Sheets(0).GetValue(0, column)
        End Function

        ' 要求データのインポート：発注の要求が発注管理の表に入り、入出力履歴に要求期間が出る
        <Fact>
        Public Sub RequisitionImportButtonTakesInTheShipsRequisition()
            ShipToOffice("INSERT INTO ORDER_List (COMPANY_ID,SHIP_ID,DEPT_CODE,ORDER_List_ID,Requisition_No,Made_On,Made_By,Status,Asses,Linking_ID) VALUES (1,1,'E',74,'R-74','2026-12-01','ship',-1,0,'');" &
                "INSERT INTO ORDER_History (COMPANY_ID,SHIP_ID,DEPT_CODE,ORDER_List_ID,ORDER_History_ID,Equip_Code,Parts_Master_ID,Parts_Code,REQD,ORDR,Asses) VALUES (1,1,'E',74,741,'ME000001',2,2,1,2,0),(1,1,'E',74,742,'GE000001',3,1,2,3,0);",
                "chkREQS", "btnImportREQS",
                Sub(office, frm)
                    Assert.Equal("R-74", office.Sql(Ship, "SELECT Requisition_No FROM ORDER_List WHERE ORDER_List_ID=74;"))
                    Assert.Equal(2L, CLng(office.Sql(Ship, "SELECT COUNT(*) FROM ORDER_History WHERE ORDER_List_ID=74;")))
                    Assert.Equal("2026/12/01", History(frm, 2))
                End Sub)
        End Sub

        ' 明細のない要求も取り込まれる（進捗バーが最大値を超えない）
        <Fact>
        Public Sub RequisitionWithoutLinesIsTakenIn()
            ShipToOffice("INSERT INTO ORDER_List (COMPANY_ID,SHIP_ID,DEPT_CODE,ORDER_List_ID,Requisition_No,Made_On,Made_By,Status,Asses,Linking_ID) VALUES (1,1,'E',75,'R-75','2026-12-01','ship',-1,0,'');",
                "chkREQS", "btnImportREQS",
                Sub(office, frm) Assert.Equal("R-75", office.Sql(Ship, "SELECT Requisition_No FROM ORDER_List WHERE ORDER_List_ID=75;")))
        End Sub

        ' 受領データのインポート：受領リストが入り、納入リストの確認でヘッダー（受領日・受領港・作成日・作成者）が出る
        <Fact>
        Public Sub DeliveryImportButtonTakesInTheShipsDeliveryShownWithItsHeader()
            ShipToOffice("INSERT INTO DELIV_List (COMPANY_ID,SHIP_ID,DEPT_CODE,DELIV_List_ID,Delivered_Date,Port,Made_On,Made_By,Status,Requisition_No) VALUES (1,1,'E',84,'2026-12-05','KOBE','2026-12-06','ship',-1,'R-74');" &
                "INSERT INTO DELIV_History (COMPANY_ID,SHIP_ID,DEPT_CODE,DELIV_List_ID,DELIV_History_ID,Equip_Code,Parts_Master_ID,Parts_Code) VALUES (1,1,'E',84,841,'ME000001',2,2),(1,1,'E',84,842,'GE000001',3,1);",
                "chkDELIV", "btnImportDELIV",
                Sub(office, frm)
                    Assert.Equal(2L, CLng(office.Sql(Ship, "SELECT COUNT(*) FROM DELIV_History WHERE DELIV_List_ID=84;")))
                    Assert.Equal("2026/12/06", History(frm, 4))   ' the period of the lists made (Made_On)

                    HqsSite.Invoke(frm, "btnReviewDELIV_Click", Nothing, EventArgs.Empty)
                    Assert.Equal("R-74", CType(HqsSite.Ctl(frm, "cmbDELIVREQSNo"), ComboBox).Text)
                    Assert.Equal("KOBE", CType(HqsSite.Ctl(frm, "txtDELIVPort"), TextBox).Text)
                    Assert.Equal("2026/12/06", CType(HqsSite.Ctl(frm, "txtlDELIVMadeOn"), Label).Text)
                    Assert.Equal("ship", CType(HqsSite.Ctl(frm, "txtlDELIVMadeBy"), Label).Text)
                    Assert.Equal(New Date(2026, 12, 5), CType(HqsSite.Ctl(frm, "dtpDELIVDate"), DateTimePicker).Value.Date)
                End Sub)
        End Sub

        ' 年次報告書のインポート：年次報告がマスタデータと共に入り、入出力履歴にマスタデータの印が付く
        <Fact>
        Public Sub AnnualReportImportButtonTakesInTheShipsAnnualReport()
            ShipToOffice("INSERT INTO Annual_List (COMPANY_ID,SHIP_ID,DEPT_CODE,Annual_List_ID,Annual_List_No,Period_Last,Period_Current,Made_On,Made_By) VALUES (1,1,'E',94,1,'2025-12-31','2026-12-31','2026-12-31','ship');",
                "chkARPT", "btnImportARPT",
                Sub(office, frm)
                    Assert.Equal("ship", office.Sql(Ship, "SELECT Made_By FROM Annual_List WHERE Annual_List_ID=94;"))
                    Assert.True(CBool(History(frm, 6)))
                End Sub)
        End Sub

    End Class

End Namespace
