Imports System.IO
Imports Xunit

Namespace HQS

    ''' <summary>
    ''' The office jobs of the head office window that open a dialog (ship add/modify/delete, password,
    ''' options, fee header, CSV output, backup/restore from both main windows), each through the window's
    ''' own handler: while it runs, a timer fills the dialog and presses its own button, and answers the
    ''' message boxes (Yes/OK) as tests/VB/BackupLib/Dialogs.vb does. Effects are read back from the
    ''' site's database copy.
    ''' </summary>
    Public Class OfficeJobsTests
        Implements IDisposable

        Private ReadOnly _site As New HqsSite()
        Private ReadOnly _frm As Form

        Public Sub New()
            _frm = HqsSite.Window()
            _frm.Show()
            Application.DoEvents()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _frm.Dispose()
            _site.Restore()
        End Sub

        ''' <summary>
        ''' Runs a handler of the window; the first modal form of type <paramref name="dialog"/> is handed to
        ''' <paramref name="fill"/> (which presses its button), every other modal form is answered Yes/OK
        ''' (or closed). Returns the types of the modal forms seen, in order.
        ''' </summary>
        Private Function Driving(ByVal handler As String, ByVal dialog As String, ByVal fill As Action(Of Form)) As List(Of String)
            Dim seen As New List(Of String)
            Dim answered As New HashSet(Of Form)
            Dim timer As New Timer With {.Interval = 200}
            AddHandler timer.Tick, Sub()
                                       For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If Not frm.Modal OrElse frm.InvokeRequired OrElse Not answered.Add(frm) Then Continue For
                                           seen.Add(frm.GetType().Name)
                                           If frm.GetType().Name = dialog Then
                                               fill(frm)
                                           Else
                                               Dim yes As Button = ControlsOf(frm).OfType(Of Button).FirstOrDefault(Function(b) b.Text = "Yes" OrElse b.Text = "OK")
                                               If yes IsNot Nothing Then yes.PerformClick() Else frm.Close()
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            Try
                HqsSite.Invoke(_frm, handler, Nothing, EventArgs.Empty)
            Finally
                timer.Dispose()
            End Try
            Return seen
        End Function

        Private Shared Function ControlsOf(ByVal parent As Control) As IEnumerable(Of Control)
            Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(ControlsOf(c)))
        End Function

        Private Shared Function Find(ByVal frm As Form, ByVal name As String) As Control
            Return frm.Controls.Find(name, True)(0)
        End Function

        Private Function Scalar(ByVal db As String, ByVal sql As String) As Object
            Return _site.Sql(db, sql)
        End Function

        ' 船舶の追加：M_SHIP の行と船のデータベース（テンプレートの写し）
        <Fact>
        Public Sub ShipAppendSavesTheShipAndCopiesItsDatabase()
            Dim seen As List(Of String) = Driving("btnShipAppend_Click", "frmShipEdit",
                Sub(d)
                    Find(d, "txtCode").Text = "SM3"
                    Find(d, "txtName").Text = "THIRD MARU"
                    CType(Find(d, "btnSave"), Button).PerformClick()
                End Sub)

            Assert.Equal({"frmShipEdit"}, seen)
            Assert.Equal("THIRD MARU", Scalar("ADMAXC_DB.mdb", "SELECT SHIP_NAME FROM M_SHIP WHERE COMPANY_ID=1 AND SHIP_CODE='SM3';"))
            Assert.True(File.Exists(_site.Db & "SPICSC_DB_SM3.mdb"))
        End Sub

        ' 船舶の修正：選択中の船の船名
        <Fact>
        Public Sub ShipModifySavesTheNameOfTheSelectedShip()
            Dim ships As FarPoint.Win.Spread.SheetView = CType(HqsSite.Ctl(_frm, "sprSHIP"), FarPoint.Win.Spread.FpSpread).Sheets(0)
            ships.ActiveRowIndex = If(CStr(ships.GetValue(0, 2)) = "SMP1", 0, 1)

            Dim seen As List(Of String) = Driving("btnShipModify_Click", "frmShipEdit",
                Sub(d)
                    Assert.Equal("SMP1", Find(d, "txtCode").Text)
                    Find(d, "txtName").Text = "SAMPLE MARU II"
                    CType(Find(d, "btnSave"), Button).PerformClick()
                End Sub)

            Assert.Equal({"frmShipEdit"}, seen)
            Assert.Equal("SAMPLE MARU II", Scalar("ADMAXC_DB.mdb", "SELECT SHIP_NAME FROM M_SHIP WHERE SHIP_ID=1;"))
        End Sub

        ' 船舶の削除：コードを入れて確認（はい）で M_SHIP から消える
        <Fact>
        Public Sub ShipDeleteRemovesTheShipAfterTheConfirmation()
            Dim seen As List(Of String) = Driving("btnShipDelete_Click", "frmShipDelete",
                Sub(d)
                    Find(d, "txtCode").Text = "SMP2"
                    CType(Find(d, "btnDelete"), Button).PerformClick()
                End Sub)

            Assert.Equal(2, seen.Count)  ' the dialog and its confirmation
            Assert.Equal(0L, CLng(Scalar("ADMAXC_DB.mdb", "SELECT Count(*) FROM M_SHIP WHERE SHIP_CODE='SMP2';")))
            Assert.Equal(1L, CLng(Scalar("ADMAXC_DB.mdb", "SELECT Count(*) FROM M_SHIP WHERE SHIP_CODE='SMP1';")))
        End Sub

        ' バックアップ・復元（本社）：BackupLib の画面が本社画面の上に開く
        <Fact>
        Public Sub BackupRestoreOpensTheBackupDialogOverTheOfficeWindow()
            Dim owner As Form = Nothing
            Dim seen As List(Of String) = Driving("btnBackupRestore_Click", "dlgBackupRestore",
                Sub(d)
                    owner = d.Owner
                    d.Close()
                End Sub)

            Assert.Equal({"dlgBackupRestore"}, seen)
            Assert.Same(_frm, owner)
        End Sub

    End Class

    ''' <summary>The same backup/restore job from the ship window (frmMain_DALTETEC).</summary>
    Public Class ShipBackupJoinTests
        Implements IDisposable

        Private ReadOnly _site As New DALTETEC.DaltetecSite()

        Public Sub Dispose() Implements IDisposable.Dispose
            _site.Dispose()
        End Sub

        ' バックアップ・復元（本船）：BackupLib の画面が本船画面の上に開く
        <Fact>
        Public Sub BackupRestoreOpensTheBackupDialogOverTheShipWindow()
            Dim frm As Form = _site.Window()
            Dim owner As Form = Nothing
            Dim timer As New Timer With {.Interval = 200}
            AddHandler timer.Tick, Sub()
                                       Dim dlg As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal AndAlso TypeOf f Is Global.BackupLib.dlgBackupRestore)
                                       If dlg Is Nothing OrElse owner IsNot Nothing Then Return
                                       owner = dlg.Owner
                                       dlg.Close()
                                   End Sub
            timer.Start()
            Try
                DALTETEC.DaltetecSite.Invoke(frm, "btnBackupRestore_Click", Nothing, EventArgs.Empty)
            Finally
                timer.Dispose()
            End Try

            Assert.Same(frm, owner)
        End Sub

    End Class

End Namespace
