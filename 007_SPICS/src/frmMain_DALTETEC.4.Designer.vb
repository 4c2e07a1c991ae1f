Partial Class frmMain_DALTETEC
    Inherits System.Windows.Forms.Form

    Friend WithEvents stsDBSIZE As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txtlCSMDMadeBy As System.Windows.Forms.Label
    Friend WithEvents txtlCSMDMadeOn As System.Windows.Forms.Label
    Friend WithEvents lblCSMDMadeBy As System.Windows.Forms.Label
    Friend WithEvents lblCSMDMadeOn As System.Windows.Forms.Label
    Friend WithEvents sprCSMD As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprCSMD_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnCSMDFilter As System.Windows.Forms.Button
    Friend WithEvents btnCSMDDelete As System.Windows.Forms.Button
    Friend WithEvents btnCSMDAppend As System.Windows.Forms.Button
    Friend WithEvents btnCSMDModify As System.Windows.Forms.Button
    Friend WithEvents btnCSMDDetail As System.Windows.Forms.Button
    Friend WithEvents btnREQSFilter As System.Windows.Forms.Button
    Friend WithEvents btnREQSDelete As System.Windows.Forms.Button
    Friend WithEvents btnREQSAppend As System.Windows.Forms.Button
    Friend WithEvents btnREQSModify As System.Windows.Forms.Button
    Friend WithEvents btnREQSDetail As System.Windows.Forms.Button
    Friend WithEvents btnREQSSearch As System.Windows.Forms.Button
    Friend WithEvents grpREQSView As System.Windows.Forms.GroupBox
    Friend WithEvents optREQSST As System.Windows.Forms.RadioButton
    Friend WithEvents optREQSAll As System.Windows.Forms.RadioButton
    Friend WithEvents sprREQS As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprREQS_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents dtpREQSDelvDateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtptCSMDDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents dtptREQSDelvDateTo As System.Windows.Forms.MaskedTextBox
    Friend WithEvents dtptREQSDelvDateFrom As System.Windows.Forms.MaskedTextBox
    Friend WithEvents sprDELIV As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprDELIV_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents txtDELIVREQSNo As System.Windows.Forms.TextBox
    Friend WithEvents btnDELIVREQSNo As System.Windows.Forms.Button
    Friend WithEvents dtptDELIVDate As System.Windows.Forms.MaskedTextBox

End Class
