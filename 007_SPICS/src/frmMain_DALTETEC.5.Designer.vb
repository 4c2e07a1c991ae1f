Partial Class frmMain_DALTETEC
    Inherits System.Windows.Forms.Form

    Friend WithEvents sprHISTORY As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprHISTORY_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnARPTComplete As System.Windows.Forms.Button
    Friend WithEvents lblARPTComment As System.Windows.Forms.Label
    Friend WithEvents btnARPTDelete As System.Windows.Forms.Button
    Friend WithEvents btnARPTAppend As System.Windows.Forms.Button
    Friend WithEvents btnARPTModify As System.Windows.Forms.Button
    Friend WithEvents btnARPTDetail As System.Windows.Forms.Button
    Friend WithEvents btnDetail As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblARPTArrow As System.Windows.Forms.Label
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents lblDELIVREQS As System.Windows.Forms.Label
    Friend WithEvents btnREQSShipsR_P As System.Windows.Forms.Button
    Friend WithEvents optREQSCSMD As System.Windows.Forms.RadioButton
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents btnREQSShipsR_E As System.Windows.Forms.Button
    Friend WithEvents lblSREQSARW As System.Windows.Forms.Label
    Friend WithEvents btnExcel As System.Windows.Forms.Button
    Friend WithEvents btnHISTORYExcel As System.Windows.Forms.Button
    Friend WithEvents tabIHM As System.Windows.Forms.TabPage
    Friend WithEvents sprIHM As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprIHM_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents pnlIHM As System.Windows.Forms.Panel
    Friend WithEvents optIHMPartⅢ_4 As System.Windows.Forms.RadioButton
    Friend WithEvents optIHMPartⅠ_3 As System.Windows.Forms.RadioButton
    Friend WithEvents optIHMPartⅡ_1 As System.Windows.Forms.RadioButton
    Friend WithEvents optIHMPartⅢ_1 As System.Windows.Forms.RadioButton
    Friend WithEvents optIHMPartⅢ_3 As System.Windows.Forms.RadioButton
    Friend WithEvents optIHMPartⅢ_2 As System.Windows.Forms.RadioButton
    Friend WithEvents lblIHMPartⅠ As System.Windows.Forms.Label
    Friend WithEvents lblIHMPartⅡ As System.Windows.Forms.Label
    Friend WithEvents lblIHMPartⅢ As System.Windows.Forms.Label
    Friend WithEvents btnIHMExcel As System.Windows.Forms.Button
    Friend WithEvents btnIHMDelete As System.Windows.Forms.Button
    Friend WithEvents btnIHMAppend As System.Windows.Forms.Button
    Friend WithEvents btnIHMModify As System.Windows.Forms.Button
    Friend WithEvents btnIHMMenu As System.Windows.Forms.Button
    Friend WithEvents btnIHMPreview As System.Windows.Forms.Button
    Friend WithEvents btnIHMPrint As System.Windows.Forms.Button
    Friend WithEvents optIHMPartⅠ_2 As System.Windows.Forms.RadioButton
    Friend WithEvents optIHMPartⅠ_1 As System.Windows.Forms.RadioButton
    Friend WithEvents lblIHMSHIP As System.Windows.Forms.Label
    Friend WithEvents lblIHMtitle As System.Windows.Forms.Label

End Class
