Partial Class dlgFilter
    Inherits System.Windows.Forms.Form

    Friend WithEvents chkDrawingNo As System.Windows.Forms.CheckBox
    Friend WithEvents txtDrawingNo1 As TextBox
    Friend WithEvents txtDrawingNo2 As TextBox
    Friend WithEvents txtCRITICAL As TextBox
    Friend WithEvents chkItemCode As CheckBox
    Friend WithEvents txtItemCode As TextBox
    Friend WithEvents chkUnit As CheckBox
    Friend WithEvents txtUnit As TextBox
    Friend WithEvents txtSpareF As TextBox
    Friend WithEvents txtSpareT As TextBox
    Friend WithEvents txtWorkT As TextBox
    Friend WithEvents txtWorkF As TextBox
    Friend WithEvents lblWork As Label
    Friend WithEvents chkWork As CheckBox
    Friend WithEvents txtONHNDT As TextBox
    Friend WithEvents txtONHNDF As TextBox
    Friend WithEvents lblONHND As Label
    Friend WithEvents chkONHND As CheckBox
    Friend WithEvents txtONORDT As TextBox
    Friend WithEvents txtONORDF As TextBox
    Friend WithEvents lblONORD As Label
    Friend WithEvents chkONORD As CheckBox
    Friend WithEvents txtREQDT As TextBox
    Friend WithEvents txtREQDF As TextBox
    Friend WithEvents lblREQD As Label
    Friend WithEvents chkREQD As CheckBox
    Friend WithEvents txtRemarks As TextBox
    Friend WithEvents chkRemarks As CheckBox
    Friend WithEvents lblPeriod As Label
    Friend WithEvents txtStore As TextBox
    Friend WithEvents txtPriceT As TextBox
    Friend WithEvents txtPriceF As TextBox
    Friend WithEvents lblPrice As Label
    Friend WithEvents chkPrice As CheckBox
    Friend WithEvents txtMaintenanceCode As System.Windows.Forms.TextBox
    Friend WithEvents txtItem As System.Windows.Forms.TextBox
    Friend WithEvents chkItem As System.Windows.Forms.CheckBox
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents txtTMSA As TextBox
    Friend WithEvents cmbTMSA As ComboBox
    Friend WithEvents chkModified As System.Windows.Forms.CheckBox
End Class
