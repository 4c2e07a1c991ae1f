Imports FarPoint.Win.Spread

''' <summary>
''' 履歴一覧の Excel 出力（履歴タブ）
''' </summary>
Public Class clsExportHistoryList
    Inherits clsExportSpreadList

    ''' <summary>
    ''' Hands the history tab's spread and title unchanged to clsExportSpreadList, which does all
    ''' the exporting.
    ''' </summary>
    Public Sub New(ByVal aSpread As FpSpread, ByVal aTitleName As String)
        MyBase.New(aSpread, aTitleName)
    End Sub

End Class
