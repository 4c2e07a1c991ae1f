Imports Xunit

Namespace Jet

    ''' <summary>
    ''' The head office's requisition history (007 mdlHistoryTab.setHistoryList, SYSMODE 1, [DB] TYPE=0) on the
    ''' ship database in the Jet stand-in. Its SELECT joins ORDER_History and ORDER_List, which share columns;
    ''' Jet names those "Table.Column" and the code reads ORDER_List.ORDER_List_ID, Order_History.Asses and
    ''' Order_History.Remarks so, and the shared GENUINE_TYPE by its bare name.
    ''' </summary>
    Public Class HistoryJoinTests

        ' 履歴：本社の要求履歴（価格・額・備考）
        <Fact>
        Public Sub RequisitionHistoryReadsTheSharedColumnsByTableName()
            Dim site As New HQS.HqsSite()
            Dim frm As Form = Nothing
            Try
                Dim day As String = Date.Today.AddDays(-10).ToString("yyyy-MM-dd")
                site.Sql("SPICSC_DB_SMP1.mdb",
                    "INSERT INTO ORDER_List (COMPANY_ID,SHIP_ID,DEPT_CODE,ORDER_List_ID,Requisition_No,Made_On,Made_By,Status,ORDER_STATUS,Asses,Remarks,Supplier_02_ID,Supplier_02_Rate) " &
                    "VALUES (1,1,'E',901,'H9-REQ','" & day & "','ship',-1,22,99,'list',5,1.5);" &
                    "INSERT INTO ORDER_History (COMPANY_ID,SHIP_ID,DEPT_CODE,ORDER_List_ID,ORDER_History_ID,Equip_Code,Equip_Name,Parts_Master_ID,Parts_Code,Parts_Name,ORDR,Asses,Remarks,ORDER_Supplier_No,ORDER_Supplier_Code,Unit_Price_02,Discount_Rate_02) " &
                    "VALUES (1,1,'E',901,9011,'GE000001','GENERATOR ENGINE',3,1,'Oil Filter Element',4,4,'part',5,'SUP5',200,10);")
                frm = HQS.HqsSite.Window()
                frm.Show()
                HQS.HqsSite.Invoke(frm, "btnReviewHistory_Click", Nothing, EventArgs.Empty)

                CType(HQS.HqsSite.Ctl(frm, "optHISTORYReqs"), RadioButton).Checked = True

                Dim hist As FarPoint.Win.Spread.SheetView = CType(HQS.HqsSite.Ctl(frm, "sprHISTORY"), FarPoint.Win.Spread.FpSpread).Sheets(0)
                Assert.Equal(1, hist.RowCount)
                Assert.Equal("H9-REQ", hist.GetValue(0, 18))
                ' supplier 5 is slot 02 of the list: 200 less 10 % at the list's rate 1.5, times the part's Asses (4, not the list's 99)
                Assert.Equal(270.0, CDbl(hist.GetValue(0, 20)))
                Assert.Equal(1080.0, CDbl(hist.GetValue(0, 21)))
                Assert.Equal("part", hist.GetValue(0, 27))
            Finally
                If frm IsNot Nothing Then frm.Dispose()
                site.Restore()
            End Try
        End Sub

    End Class

End Namespace
