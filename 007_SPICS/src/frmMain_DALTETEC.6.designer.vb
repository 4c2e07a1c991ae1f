Partial Class frmMain_DALTETEC
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnIHMDPD As System.Windows.Forms.Button
    Friend WithEvents btnIHMFilter As System.Windows.Forms.Button
    Friend WithEvents sprSHIP As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprSHIP_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents sprAnnualRep As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprAnnualRep_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnREQSSheet As System.Windows.Forms.Button
    Friend WithEvents btnPMT As System.Windows.Forms.Button
End Class
