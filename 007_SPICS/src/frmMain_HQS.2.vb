Partial Public Class frmMain_HQS
    Inherits System.Windows.Forms.Form

    '''<summary>btnShipDelete(出荷のDeleteボタン)</summary>
    Public WithEvents btnShipDelete As System.Windows.Forms.Button
    '''<summary>btnShipModify(ShipDetail編集ボタン)</summary>
    Public WithEvents btnShipModify As System.Windows.Forms.Button
    '''<summary>btnShipAppend(ShipDetail編集ボタン)</summary>
    Public WithEvents btnShipAppend As System.Windows.Forms.Button
End Class
