Imports Xunit
Imports SPICS.Tests.HQS

Namespace DialogTests

    ''' <summary>
    ''' The list filter (dlgFilter) of the ship window: the boxes filled in become the WHERE text the
    ''' lists add to their SQL. Needs Xvfb.
    ''' </summary>
    <Collection("SPICS globals")>
    Public Class FilterTests
        Implements IDisposable

        Private ReadOnly _site As New HqsSite()
        Private _window As Form

        Public Sub Dispose() Implements IDisposable.Dispose
            Global.SPICS.glbFilter = New Global.SPICS.S_FLT()
            If _window IsNot Nothing Then _window.Dispose()
            IO.Directory.Delete(_site.Root, True)
        End Sub

        <Fact>
        Public Sub FilledBoxesBecomeTheWhereTextWithQuotesDoubled()
            ' the filter of the ship window's history list
            HqsSite.SetAppInfo("SYSMODE", 0)
            Dim myForms As Object = HqsSite.Asm.GetType("SPICS.My.MyProject", True).GetProperty("Forms", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing)
            Dim frm As Form = CType(myForms.GetType().GetProperty("frmMain_DALTETEC").GetValue(myForms), Form)
            _window = frm
            frm.Show()
            Dim tab As TabControl = CType(HqsSite.Ctl(frm, "tabMain"), TabControl)
            Try
                tab.SelectedTab = CType(HqsSite.Ctl(frm, "tabHistory"), TabPage)
            Catch ex As Exception
                ' the history list's own set-up (tab modules) is not this test's job: the tab is chosen
            End Try
            Assert.Equal("tabHistory", tab.SelectedTab.Name)
            Dim dlg As New Global.SPICS.dlgFilter
            dlg.Show()
            dlg.txtMaker.Text = "O'Hara"
            dlg.txtRemarks.Text = "spare"
            dlg.btnOK.PerformClick()

            Assert.True(Global.SPICS.glbFilter.Enable)
            Assert.Equal("Maker_Name Like '%O''Hara%' AND Remarks Like '%spare%'", Global.SPICS.glbFilter.StrWhere)
            Assert.Equal("%.Maker_Name Like '%O''Hara%' AND %.Remarks Like '%spare%'", Global.SPICS.glbFilter.StrWhere2)
        End Sub

        <Fact>
        Public Sub LeavingARangeWhoseOtherBoundIsEmptyKeepsTheTypedValue()
            Using dlg As New Global.SPICS.dlgFilter
                dlg.txtWorkT.Text = ""
                dlg.txtWorkF.Text = "5"
                ' the user tabs from From to the still empty To box
                HqsSite.Invoke(dlg, "txtWork_Leave", dlg.txtWorkF, EventArgs.Empty)
                Assert.Equal("5", dlg.txtWorkF.Text)
            End Using
        End Sub

    End Class

End Namespace
