Imports System.Reflection

''' <summary>
''' Runs code that shows message boxes (the library's ButtonTextCustomizableMessageBox or
''' MessageBox.Show): each box is read into a list and answered Yes (or OK), so a test does not wait.
''' </summary>
Friend Module Dialogs

    Public Function Answering(Of T)(ByVal messages As List(Of String), ByVal f As Func(Of T)) As T
        Dim closer As New Timer With {.Interval = 200}
        Dim answered As New HashSet(Of Form)
        AddHandler closer.Tick, Sub()
                                    For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        ' Only this thread's boxes: other tests may show theirs meanwhile; the backup
                                        ' dialog itself is BackupSite's to fill.
                                        If frm.Modal AndAlso Not frm.InvokeRequired AndAlso Not TypeOf frm Is BackupLib.dlgBackupRestore AndAlso answered.Add(frm) Then
                                            messages.Add(TextOf(frm))
                                            Dim buttons As List(Of Button) = ButtonsOf(frm)
                                            Dim yes As Button = buttons.FirstOrDefault(Function(b) b.Text = "Yes" OrElse b.Text = "OK")
                                            If yes IsNot Nothing Then yes.PerformClick() Else frm.Close()
                                        End If
                                    Next
                                End Sub
        closer.Start()
        Try
            Return f()
        Finally
            closer.Dispose()
        End Try
    End Function

    ' The message: a label of the form, or the text Mono's MessageBoxForm draws.
    Private Function TextOf(ByVal frm As Form) As String
        Dim field As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        If field IsNot Nothing Then Return CStr(field.GetValue(frm))
        Dim lbl As Control = ControlsOf(frm).FirstOrDefault(Function(c) TypeOf c Is Label)
        Return If(lbl Is Nothing, Nothing, lbl.Text)
    End Function

    Private Function ButtonsOf(ByVal frm As Form) As List(Of Button)
        Return ControlsOf(frm).OfType(Of Button).ToList()
    End Function

    Private Function ControlsOf(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(ControlsOf(c)))
    End Function

End Module
