' Holds the globals that the requisition form reads, plus small conversion and disposal helpers.
' The caller sets them before showing the form. The xclm enum turns column letters into zero-based
' indexes, A as 0 through Z as 25.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Module mdlCommon
  Private ReadOnly log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

  Public gclsMessageBox As ButtonTextCustomizableMessageBox

  Public Enum xclm
    A
    B
    C
    D
    E
    F
    G
    H
    I
    J
    K
    L
    M
    N
    O
    P
    Q
    R
    S
    T
    U
    V
    W
    X
    Y
    Z
  End Enum

  Public m_Company As String
  Public m_Ship As String
  Public m_MadeOn As Date
  Public m_MadeBy As String
  Public m_CAPName As String
  Public m_CEName As String
  Public m_LOGINName As String
  Public m_ReqsN As String
  Public m_ECODELEN As Short
  Public m_outFname As String
  Public m_TmpLFname As String
  Public m_DBType As Short

  Public m_Type As Short = 0

  Public m_REMARKSFLD As String = "Remarks"
  Public m_REMARKSLEN As Short = 128

  Public m_Book As FarPoint.Win.Spread.FpSpread = Nothing
  ''' <summary>
  ''' The three arrays below run in parallel by equipment index: code character, target sheet index,
  ''' and item row offset.
  ''' </summary>
  Public m_Ecnt As Short = 9
  Public m_EquipC() As String
  Public m_SheetN() As Short
  Public m_SitemC() As Short

  ''' <summary>
  ''' DBNull becomes an empty string; any other value is converted to String.
  ''' </summary>
  Public Function DECODE_Str(ByVal pStr) As String
    Dim retD As String = ""
    If IsDBNull(pStr) = False Then
      retD = pStr
    End If
    DECODE_Str = retD
  End Function

  ''' <summary>
  ''' DBNull and Nothing give 0, an empty string gives Nothing, and numeric or other values pass
  ''' through unchanged.
  ''' </summary>
  Public Function NULLToZERO(ByVal pNum) As Object
    Dim retNum As Object = 0
    If IsDBNull(pNum) = False Then
      If IsNumeric(pNum) = True Then
        retNum = pNum
      ElseIf TypeOf pNum Is String AndAlso pNum = "" Then
        retNum = Nothing
      ElseIf pNum Is Nothing Then
        retNum = 0
      Else
        retNum = pNum
      End If
    End If
    NULLToZERO = retNum
  End Function

  ''' <summary>
  ''' Because pObj is ByRef, the caller's variable is cleared even when Dispose throws; the
  ''' exception is logged, not rethrown.
  ''' </summary>
  Public Sub subDispose(ByRef pObj As Object)
    If pObj Is Nothing = False Then
      Try
        pObj.Dispose()
      Catch ex As Exception
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
            Finally
        pObj = Nothing
      End Try
    End If
  End Sub

End Module
