Imports FarPoint.Win.Spread

''' <summary>
''' IHM部品一覧の Excel 出力（IHMタブ）
''' </summary>
Public Class clsExportIHMPartsList
    Inherits clsExportSpreadList

    ''' <summary>
    ''' Hands the IHM tab's spread and title unchanged to clsExportSpreadList, which does all the
    ''' exporting.
    ''' </summary>
    Public Sub New(ByVal aSpread As FpSpread, ByVal aTitleName As String)
        MyBase.New(aSpread, aTitleName)
    End Sub

End Class
