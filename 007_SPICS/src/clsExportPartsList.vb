Imports FarPoint.Win.Spread

''' <summary>
''' 部品一覧の Excel 出力（部品タブ）
''' </summary>
Public Class clsExportPartsList
    Inherits clsExportSpreadList

    ''' <summary>
    ''' Hands the parts tab's spread and title unchanged to clsExportSpreadList, which does all the
    ''' exporting.
    ''' </summary>
    Public Sub New(ByVal aSpread As FpSpread, ByVal aTitleName As String)
        MyBase.New(aSpread, aTitleName)
    End Sub

End Class
