Imports MySql.Data.MySqlClient
Imports System.Data.OleDb

''' <summary>
''' Database helpers of ShipsRequisLib. They branch on m_DBType (0 = Access/Jet through OleDb, any
''' other value = MySQL), which the caller sets through clsShipsRequisCtrl.p_DBTYPE, as BackupLib's
''' DatabaseControl branches on glbDBTYPE.
''' </summary>
Module DatabaseControl
  Private ReadOnly log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

  Private Const DB_ACCESS As Short = 0

  ''' <summary>
  ''' On failure the error is logged and Nothing is returned.
  ''' </summary>
  Public Function openDatabase(ByVal p_connStr As String) As Object
    openDatabase = Nothing
    Try
      If m_DBType = DB_ACCESS Then
        Dim Conn As New OleDbConnection(p_connStr)
        Conn.Open()
        openDatabase = Conn
      Else
        Dim mysqlConn As New MySqlConnection With {.ConnectionString = p_connStr}
        mysqlConn.Open()
        openDatabase = mysqlConn
      End If
    Catch ex As Exception
      log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
      log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
    End Try
  End Function

  ''' <summary>
  ''' Closed only while open, then disposed. Nothing is ignored.
  ''' </summary>
  Public Sub closeDatabase(ByVal p_conn As Object)
    If p_conn Is Nothing Then Exit Sub
    If p_conn.State = ConnectionState.Open Then
      p_conn.Close()
    End If
    p_conn.Dispose()
  End Sub

  ''' <summary>
  ''' An existing command is reused. A Nothing connection or empty text leaves that part
  ''' unchanged, so callers can swap only the SQL.
  ''' </summary>
  Public Sub setCommandObj(ByRef p_cmd As Object, ByVal p_conn As Object, ByVal p_cmdText As String)
    If p_cmd Is Nothing Then
      If m_DBType = DB_ACCESS Then
        p_cmd = New OleDbCommand
      Else
        p_cmd = New MySqlCommand
      End If
    End If
    If Not p_conn Is Nothing Then p_cmd.Connection = p_conn
    If p_cmdText <> "" Then p_cmd.CommandText = p_cmdText
  End Sub

  ''' <summary>
  ''' Returns Nothing after logging when the query fails.
  ''' </summary>
  Public Function setDataReader(ByRef p_cmd As Object) As Object
    setDataReader = Nothing
    Try
      setDataReader = p_cmd.ExecuteReader
    Catch ex As Exception
      log.ErrorFormat("[MESSAGE] Exception occurred. SQL :{0} Message :{1}", p_cmd.CommandText, ex.Message)
      log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
    End Try
  End Function

  ''' <summary>
  ''' Closes the reader if still open and clears the caller's reference.
  ''' </summary>
  Public Sub closeDataReader(ByRef p_dr As Object)
    If p_dr Is Nothing Then Exit Sub
    If p_dr.IsClosed = False Then
      p_dr.Close()
    End If
    p_dr = Nothing
  End Sub

  ''' <summary>
  ''' Makes Jet write its pending changes so that a new connection to the same MDB sees them. It
  ''' does nothing for MySQL.
  ''' </summary>
  Public Sub OLEDBRefreshCache(ByRef p_strconn As String)
    If m_DBType = DB_ACCESS Then
      Dim objJro As New JRO.JetEngine
      Dim objconn As New ADODB.Connection
      objconn.Open(p_strconn)
      objJro.RefreshCache(objconn)
      objconn.Close()
    End If
  End Sub

End Module
