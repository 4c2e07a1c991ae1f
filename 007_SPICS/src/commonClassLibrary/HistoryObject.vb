Namespace Global.commonClassLibrary

    ''' <summary>
    ''' 発注履歴の1件（未注文チェック getUnorders の結果）
    ''' One requisition of ORDER_List as getUnorders returns it: number, made-on date and list ID.
    ''' </summary>
    Public Class HistoryObject

        Public Property Requisition_No As String
        Public Property Made_On As Date
        Public Property ORDER_List_ID As Long

        Public Sub New(ByVal aRequisitionNo As String, ByVal aMadeOn As Date, ByVal aOrderListID As Long)
            Requisition_No = aRequisitionNo
            Made_On = aMadeOn
            ORDER_List_ID = aOrderListID
        End Sub

    End Class

End Namespace
