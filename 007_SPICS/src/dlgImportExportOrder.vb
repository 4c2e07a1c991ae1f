''' <summary>
''' Lets the caller pick automatic or manual order exchange with a supplier, for either export or
''' import. The caller sets OrderType, ExportImportType and DataStatus before showing the form. The
''' Shown handler then labels the title, group and buttons for that direction. The radio handlers
''' record the choice in SelectOrderMethod and enable or disable OK. The caller reads DialogResult
''' and SelectOrderMethod after the form closes.
''' </summary>
Public Class dlgImportExportOrder
    Public Enum OrderMethod
        Auto
        Manual
    End Enum
    ''' <summary>
    ''' Stays Auto until a radio button becomes checked, because the handlers ignore unchecking
    ''' events.
    ''' </summary>
    Public Property SelectOrderMethod As OrderMethod = OrderMethod.[Auto]
    Public Property OrderType As String = "Quotation"
    ''' <summary>
    ''' True means export and False means import; set it before showing the form, since the Shown
    ''' handler reads it only once.
    ''' </summary>
    Public Property ExportImportType As Boolean = True
    Public Property DataStatus As ExchangeDataAccessLib.DataStatus

    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub radioAutoExport_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radioAutoExpImp.CheckedChanged
        If radioAutoExpImp.Checked Then
            SelectOrderMethod = OrderMethod.[Auto]
            If ExportImportType Then
                OK_Button.Enabled = True
            Else
                ' In import mode, auto is allowed only when DataStatus is Ready; otherwise OK is
                ' disabled. At Ready, OK keeps whatever enabled state it had.
                If DataStatus <> ExchangeDataAccessLib.DataStatus.Ready Then OK_Button.Enabled = False
            End If
        End If
    End Sub

    Private Sub radioManualExport_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radioManualImpExp.CheckedChanged
        If radioManualImpExp.Checked Then
            SelectOrderMethod = OrderMethod.Manual
            ' Manual is allowed in both directions, so this turns OK back on even after the auto
            ' import check turned it off.
            OK_Button.Enabled = True
        End If
    End Sub

    Private Sub dlgExportOrder_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Dim lbl As String = "Export"
        If ExportImportType Then
            lbl = "Export"
        Else
            lbl = "Import"
        End If

        ' For example, import with the default OrderType gives the title "Import Quotation".
        Me.Text = lbl + " " + OrderType
        If ExportImportType Then
            grpExpImp.Text = "Export to supplier"
            OK_Button.Text = "Export"
        Else
            grpExpImp.Text = "Import from supplier"
            OK_Button.Text = "Import"
        End If
        radioAutoExpImp.Text = "Auto " + lbl
        radioManualImpExp.Text = "Manual " + lbl
    End Sub

    Private Sub dlgImportExportOrder_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
