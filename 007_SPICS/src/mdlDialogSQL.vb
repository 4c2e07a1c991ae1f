''' <summary>
''' 画面(一覧・詳細ダイアログ)で作る SQL に値をパラメタで渡す
''' The lists and detail dialogs added to SPICS pass their values as parameters: {0},{1}... in the
''' SQL become the marks of the database in use (Access: ?, MySQL: @p0,@p1...).
''' </summary>
Friend Module mdlDialogSQL

    '   機能      : SQL を設定し、{0},{1}... の値をパラメタで渡すコマンドを作る
    '   パラメタ  : p_cmd (I/O) コマンド  p_conn (I) 接続（Nothing: p_cmd の接続のまま）
    '               p_SQL (I) SQL  p_Values (I) 値
    Friend Sub setParamCommand(ByRef p_cmd As Object, ByVal p_conn As Object, ByVal p_SQL As String, ByVal ParamArray p_Values() As Object)
        Dim marks(Math.Max(p_Values.Length, 1) - 1) As Object
        For i As Integer = 0 To p_Values.Length - 1
            marks(i) = If(glbAppInfo.DB_TYPE = 0, "?", "@p" & i)
        Next
        setCommandObj(p_cmd, p_conn, String.Format(p_SQL, marks))
        p_cmd.Parameters.Clear()
        For i As Integer = 0 To p_Values.Length - 1
            Dim prm As Object = p_cmd.CreateParameter()
            prm.ParameterName = "@p" & i
            prm.Value = If(p_Values(i), DBNull.Value)
            p_cmd.Parameters.Add(prm)
        Next
    End Sub

End Module
