Imports FarPoint.Win.Spread

''' <summary>
''' 業者マスタ一覧の Excel 出力（本社 マスタタブの業者一覧 sprMasterSupplier）
''' </summary>
Public Class clsExportSuppliersList
    Inherits clsExportSpreadList

    Public Sub New()
        MyBase.New(frmMain_HQS.sprMasterSupplier, "SuppliersList")
    End Sub

End Class
