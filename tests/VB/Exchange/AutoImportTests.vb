Imports System.IO
Imports System.Reflection
Imports ExchangeDataAccessLib
Imports SPICS.Tests.DALTETEC
Imports SPICS.Tests.HQS
Imports Xunit

Namespace ExchangeTests

    ''' <summary>
    ''' The imports that open with no file dialog: with automatic import on (glbAutoImpFlg) the dialog takes the
    ''' newest file received in the exchange store and records its result there; Timer3 ([IMP] AUTO=1) opens the
    ''' ship's import dialog as an automatic import (m_AutoIMP) of a .cmx file in the [PATH] AUTOIMP folder.
    ''' </summary>
    Public Class AutoImportTests

        Private Const Ship As String = "SPICSC_DB_SMP1.mdb"
        Private Const Requisition As String = "INSERT INTO ORDER_List (COMPANY_ID,SHIP_ID,DEPT_CODE,ORDER_List_ID,Requisition_No,Made_On,Made_By,Status,Asses,Linking_ID) VALUES (1,1,'E',73,'R-73','2026-12-01','ship',-1,0,'');" &
            "INSERT INTO ORDER_History (COMPANY_ID,SHIP_ID,DEPT_CODE,ORDER_List_ID,ORDER_History_ID,Equip_Code,Parts_Master_ID,Parts_Code,REQD,ORDR,Asses) VALUES (1,1,'E',73,731,'ME000001',2,2,1,4,0);"

        ' 自動取込：本社のインポートは受信済みの最新ファイルを取り込み、その結果を登録する
        <Fact>
        Public Sub OfficeImportTakesTheNewestReceivedFileAndRecordsTheResult()
            Using site As New DaltetecSite()
                site.Sql(Ship, Requisition)
                Dim archive As String = RoundTripTests.ShipExports(site, "chkREQS")

                Dim office As New HqsSite()
                Dim mailDB As FieldInfo = HqsSite.FindField("m_MailDB")
                Dim kept As Object = mailDB.GetValue(Nothing)
                Try
                    Dim store As String = Path.Combine(office.Root, "Store")
                    Dim dao As New ExchangeDataAccessor
                    dao.Initialize(store)
                    ' what the mail service does on the office's side when the ship's mail arrives
                    Assert.True(dao.RegistExchangeData(archive, DataDirection.FromDALTETEC))
                    Dim id As String = dao.GetSpicsImportData("SMPL", "SMP1", "E")(0).ID
                    mailDB.SetValue(Nothing, store)   ' the office's [DB] SENDRECV, read once by the module
                    Global.SPICS.glbAutoImpFlg = True
                    Global.SPICS.mdlDBCtl.createAttacheFolder()   ' as the start does

                    Assert.True(RoundTripTests.Import(RoundTripTests.Tick(New Global.SPICS.dlgImport_HQS(), {"chkREQS"})))
                    Assert.Equal("R-73", office.Sql(Ship, "SELECT Requisition_No FROM ORDER_List WHERE ORDER_List_ID=73;"))
                    Assert.Equal(id, Global.SPICS.g_ImportTargetID)
                    Assert.Equal(DataStatus.Imported, dao.GetData(id).STATUS)
                Finally
                    mailDB.SetValue(Nothing, kept)
                    Global.SPICS.g_ImportTargetID = ""
                    office.Restore()
                End Try
            End Using
        End Sub

        ' 自動インポート(Timer3)：AUTOIMP フォルダの .cmx を展開して取込画面を開く（ファイル選択なし）
        <Fact>
        Public Sub TimerOpensTheShipsImportOfTheCmxFileAsAnAutomaticImport()
            Using site As New DaltetecSite()
                site.Sql(Ship, Requisition & "UPDATE ORDER_List SET Asses=-1, Assessed_On='2026-12-02' WHERE ORDER_List_ID=73;")
                Dim inbox As String = Path.Combine(site.Root, "AutoImp")
                Directory.CreateDirectory(inbox)
                File.Copy(RoundTripTests.ShipExports(site, "chkREQS"), Path.Combine(inbox, "SPICSC_HQS_SMP1_Engine.cmx"))
                Dim ini As String = Path.Combine(site.Root, "SPICSC.ini")
                File.WriteAllText(ini, File.ReadAllText(ini).Replace("AUTO=0", "AUTO=1") & "[PATH]" & vbLf & "AUTOIMP=" & inbox & vbLf)
                Dim frm As Global.SPICS.frmMain_DALTETEC = site.Window()
                Dim messages As New List(Of String)
                Try
                    Answering(messages, Function() DaltetecSite.Invoke(frm, "Timer3_Tick", frm, EventArgs.Empty))
                    Dim dlg As Form = Global.SPICS.My.MyProject.Forms.dlgImport_DALTETEC
                    Assert.True(dlg.Visible, String.Join(" / ", messages))
                    Assert.Empty(messages)
                    Assert.True(Global.SPICS.m_AutoIMP)
                    Assert.True(File.Exists(Global.SPICS.g_ImportMDBFileL.Replace("\", "/")))
                    dlg.Close()
                    Assert.False(Global.SPICS.m_AutoIMP)
                Finally
                    Global.SPICS.m_AutoIMP = False
                End Try
            End Using
        End Sub

    End Class

End Namespace
