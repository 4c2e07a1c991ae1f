Partial Class frmPartsDetail
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtPartsName As System.Windows.Forms.TextBox
    Friend WithEvents txtMaker As System.Windows.Forms.TextBox
    Friend WithEvents lblMaker As System.Windows.Forms.Label
    Friend WithEvents txtCost As System.Windows.Forms.TextBox
    Friend WithEvents lbltEquipment As System.Windows.Forms.Label
    Friend WithEvents lblEquipment As System.Windows.Forms.Label
    Friend WithEvents txtPartsCode As System.Windows.Forms.TextBox
    Friend WithEvents cmbEquipCode As System.Windows.Forms.ComboBox
    Friend WithEvents lblPartCode As System.Windows.Forms.Label
    Friend WithEvents lblPartsName As System.Windows.Forms.Label
    Friend WithEvents lblCost As System.Windows.Forms.Label
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents pnlHist As System.Windows.Forms.Panel
    Friend WithEvents lblHist As System.Windows.Forms.Label
    Friend WithEvents cmbUNIT As System.Windows.Forms.ComboBox
    Friend WithEvents btnAttachDel As System.Windows.Forms.Button
    Friend WithEvents btnAttachAdd As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents clbAttachFile As System.Windows.Forms.ListView
    Friend WithEvents pictPartsImage As System.Windows.Forms.PictureBox
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtFinishedPlan As System.Windows.Forms.TextBox
    Friend WithEvents lblFinishedPlan As System.Windows.Forms.Label
    Friend WithEvents lblAttachment As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkSDoc As CheckBox
    Friend WithEvents chkMD As CheckBox
    Friend WithEvents chkSMD As CheckBox
    Friend WithEvents cmbIHMTable As ComboBox
    Friend WithEvents lblIHMTable As Label
    Friend WithEvents cmbIHMPart As ComboBox
    Friend WithEvents lblIHMPart As Label
    Friend WithEvents txtPWU As TextBox
    Friend WithEvents txtMaterials As TextBox
    Friend WithEvents lblPWU As Label
    Friend WithEvents lblMaterials As Label
End Class
