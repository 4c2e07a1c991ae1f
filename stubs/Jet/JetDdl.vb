' Stand-in for the Jet engine (Access .mdb through OleDb): a .mdb file is an SQLite database (Mono.Data.Sqlite).
' This file turns Jet DDL into SQLite's. CREATE TABLE keeps the Jet type names (the reader maps them back to
' .NET types); COUNTER/AUTOINCREMENT become INTEGER PRIMARY KEY AUTOINCREMENT, MEMO becomes LONGTEXT and text
' columns compare without case as in Jet. ALTER TABLE ... ALTER [COLUMN] (type or SET DEFAULT) and DROP CONSTRAINT,
' which SQLite has no word for, rebuild the table with its rows.
Imports Mono.Data.Sqlite
Imports Tok = System.Data.OleDb.JetSql.Tok

Namespace Global.System.Data.OleDb

    Friend NotInheritable Class JetDdl

        Friend Class ColumnDef
            Public Name As String
            Public Type As String = ""
            Public NotNull As Boolean
            Public Dflt As String = Nothing
            Public Pk As Integer
            Public AutoInc As Boolean
            Public Unique As Boolean
        End Class

        Friend Shared Function IsText(ByVal type As String) As Boolean
            Dim u = type.ToUpperInvariant()
            Return u.Contains("CHAR") OrElse u.Contains("TEXT") OrElse u.Contains("MEMO") OrElse u.Contains("STRING")
        End Function

        Friend Shared Function IsDate(ByVal type As String) As Boolean
            Dim u = type.ToUpperInvariant()
            Return u.StartsWith("DATE") OrElse u.StartsWith("TIME") OrElse u = "SMALLDATE"
        End Function

        Private Shared Function Sig(ByVal t As List(Of Tok), ByVal i As Integer) As Integer
            While i < t.Count AndAlso t(i).Kind = " "c : i += 1 : End While
            Return i
        End Function

        ''' <summary>Parses "name type[(n)] [NOT NULL] [DEFAULT x] [PRIMARY KEY] ..." from tokens i..upto-1.</summary>
        Friend Shared Function ParseColumn(ByVal t As List(Of Tok), ByVal i As Integer, ByVal upto As Integer, ByVal withName As Boolean) As ColumnDef
            Dim c As New ColumnDef
            i = Sig(t, i)
            If withName Then c.Name = t(i).Text : i = Sig(t, i + 1)
            If i < upto AndAlso t(i).Kind = "w"c AndAlso Not IsConstraintWord(t(i).Upper()) Then
                Dim tw = t(i).Upper()
                i = Sig(t, i + 1)
                Dim size = ""
                If i < upto AndAlso t(i).Text = "(" Then
                    Dim j = i
                    While j < upto AndAlso t(j).Text <> ")" : size &= t(j).Text : j += 1 : End While
                    size &= ")" : i = Sig(t, j + 1)
                End If
                Select Case tw
                    Case "COUNTER", "AUTOINCREMENT", "IDENTITY"
                        c.Type = "INTEGER" : c.AutoInc = True
                    Case "MEMO", "LONGTEXT", "LONGCHAR", "NOTE", "NTEXT"
                        c.Type = "LONGTEXT"
                    Case Else
                        c.Type = tw & size
                End Select
            End If
            While i < upto
                Dim u = t(i).Upper()
                Dim j = Sig(t, i + 1)
                If u = "NOT" AndAlso j < upto AndAlso t(j).Upper() = "NULL" Then
                    c.NotNull = True : i = Sig(t, j + 1)
                ElseIf u = "NULL" Then
                    c.NotNull = False : i = j
                ElseIf u = "PRIMARY" Then
                    c.Pk = 1 : i = Sig(t, j + 1)
                ElseIf u = "CONSTRAINT" Then
                    i = Sig(t, j + 1)
                ElseIf u = "UNIQUE" Then
                    c.Unique = True : i = j
                ElseIf u = "AUTO_INCREMENT" Then
                    c.AutoInc = True : i = j
                ElseIf u = "DEFAULT" Then
                    Dim e = j
                    Dim depth = 0
                    While e < upto
                        If t(e).Text = "(" Then depth += 1
                        If t(e).Text = ")" Then depth -= 1
                        If depth = 0 AndAlso t(e).Kind = "w"c AndAlso IsConstraintWord(t(e).Upper()) AndAlso e > j Then Exit While
                        e += 1
                    End While
                    c.Dflt = DefaultExpr(t, j, e, c.Type)
                    i = e
                Else
                    i = j
                End If
            End While
            Return c
        End Function

        Private Shared Function IsConstraintWord(ByVal u As String) As Boolean
            Select Case u
                Case "NOT", "NULL", "PRIMARY", "CONSTRAINT", "UNIQUE", "DEFAULT", "AUTO_INCREMENT", "REFERENCES", "CHECK", "COLLATE"
                    Return True
            End Select
            Return False
        End Function

        ''' <summary>A Jet DEFAULT value as SQLite's: Yes/No/True/False as -1/0, "text" as 'text',
        ''' #date# (or a date text on a date column) in the stored date form.</summary>
        Friend Shared Function DefaultExpr(ByVal t As List(Of Tok), ByVal i As Integer, ByVal upto As Integer, ByVal type As String) As String
            Dim s = Sig(t, i)
            Dim e = upto
            While e > s AndAlso (t(e - 1).Kind = " "c OrElse t(e - 1).Text = ";") : e -= 1 : End While
            If e = s + 1 Then
                Select Case t(s).Upper()
                    Case "YES", "TRUE", "ON" : Return "-1"
                    Case "NO", "FALSE", "OFF" : Return "0"
                End Select
                Dim d As DateTime
                If t(s).Kind = "s"c AndAlso IsDate(type) AndAlso JetSql.ParseDate(t(s).Text, d) Then
                    Return "'" & JetSql.DateText(d) & "'"
                End If
            End If
            Return JetSql.Dml(t, s, e, Nothing).Trim()
        End Function

        Friend Shared Function ColumnSql(ByVal c As ColumnDef, ByVal inlinePk As Boolean) As String
            Dim s = "[" & c.Name & "] " & c.Type
            If inlinePk Then s &= " PRIMARY KEY" & If(c.AutoInc, " AUTOINCREMENT", "")
            If c.NotNull Then s &= " NOT NULL"
            If c.Dflt IsNot Nothing Then s &= " DEFAULT " & If(c.Dflt.StartsWith("("), c.Dflt, "(" & c.Dflt & ")")
            If c.Unique Then s &= " UNIQUE"
            If IsText(c.Type) Then s &= " COLLATE NOCASE"
            Return s
        End Function

        Friend Shared Function TableSql(ByVal name As String, ByVal cols As List(Of ColumnDef), ByVal extra As List(Of String)) As String
            Dim pks = cols.Where(Function(c) c.Pk > 0).OrderBy(Function(c) c.Pk).ToList()
            ' A COUNTER that is no key still numbers itself when the table has no other key.
            If pks.Count = 0 AndAlso extra.Count = 0 Then
                Dim ai = cols.FirstOrDefault(Function(c) c.AutoInc)
                If ai IsNot Nothing Then ai.Pk = 1 : pks.Add(ai)
            End If
            ' Unlike Jet, where every COUNTER numbers itself, this stub writes AUTOINCREMENT only
            ' for a COUNTER that ends up as the single key column; next to another key column it
            ' becomes a plain INTEGER, and with no key at all it is made the primary key.
            Dim inline = pks.Count = 1 AndAlso pks(0).AutoInc
            Dim parts As New List(Of String)
            For Each c In cols
                parts.Add(ColumnSql(c, inline AndAlso c Is pks(0)))
            Next
            If pks.Count > 0 AndAlso Not inline Then
                parts.Add("PRIMARY KEY (" & String.Join(", ", pks.Select(Function(c) "[" & c.Name & "]")) & ")")
            End If
            parts.AddRange(extra)
            Return "CREATE TABLE [" & name & "] (" & String.Join(", ", parts) & ")"
        End Function

        ''' <summary>CREATE TABLE name (...): tokens from i (the name) on.</summary>
        Friend Shared Function CreateTable(ByVal t As List(Of Tok), ByVal i As Integer) As String
            Dim name = t(i).Text
            Dim open = i + 1
            While open < t.Count AndAlso t(open).Text <> "(" : open += 1 : End While
            Dim cols As New List(Of ColumnDef)
            Dim extra As New List(Of String)
            Dim depth = 0
            Dim start = open + 1
            For j = open + 1 To t.Count - 1
                Dim x = t(j).Text
                If x = "(" Then depth += 1
                If (x = "," AndAlso depth = 0) OrElse (x = ")" AndAlso depth = 0) Then
                    Dim f = Sig(t, start)
                    If f < j Then
                        Select Case t(f).Upper()
                            Case "CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK"
                                extra.Add(JetSql.Dml(t, f, j, Nothing).Trim())
                            Case "INDEX", "KEY"
                            Case Else
                                cols.Add(ParseColumn(t, f, j, True))
                        End Select
                    End If
                    start = j + 1
                    If x = ")" Then Exit For
                End If
                If x = ")" Then depth -= 1
            Next
            Return TableSql(name, cols, extra)
        End Function

        ''' <summary>ALTER TABLE name ...: tokens from i (the name) on.</summary>
        Friend Shared Function AlterTable(ByVal t As List(Of Tok), ByVal i As Integer) As JetSql.Plan
            Dim p As New JetSql.Plan
            Dim table = t(i).Text
            Dim a = Sig(t, i + 1)
            Dim act = t(a).Upper()
            Dim j = Sig(t, a + 1)
            If j < t.Count AndAlso t(j).Upper() = "COLUMN" Then j = Sig(t, j + 1)
            Select Case act
                Case "ADD"
                    Dim c = ParseColumn(t, j, t.Count, True)
                    ' SQLite adds no NOT NULL column without a default; Jet leaves the old rows Null.
                    If c.Dflt Is Nothing Then c.NotNull = False
                    p.Sql = "ALTER TABLE [" & table & "] ADD COLUMN " & ColumnSql(c, False)
                Case "ALTER"
                    Dim col = t(j).Text
                    Dim k = Sig(t, j + 1)
                    If t(k).Upper() = "SET" Then
                        Dim d = Sig(t, k + 1)
                        Dim e = d + 1
                        p.Rebuild = Sub(cn) Rebuild(cn, table, Sub(cols)
                                                                   Dim c = Find(cols, col)
                                                                   c.Dflt = DefaultExpr(t, e, t.Count, c.Type)
                                                               End Sub)
                    ElseIf t(k).Upper() = "DROP" Then
                        p.Rebuild = Sub(cn) Rebuild(cn, table, Sub(cols) Find(cols, col).Dflt = Nothing)
                    Else
                        Dim nc = ParseColumn(t, k, t.Count, False)
                        Dim explicitNull = t.Skip(k).Any(Function(x) x.Upper() = "NULL")
                        p.Rebuild = Sub(cn) Rebuild(cn, table, Sub(cols)
                                                                   Dim c = Find(cols, col)
                                                                   c.Type = nc.Type
                                                                   c.AutoInc = nc.AutoInc
                                                                   If explicitNull Then c.NotNull = nc.NotNull
                                                               End Sub)
                    End If
                Case "DROP"
                    Dim d1 = Sig(t, a + 1)
                    If t(d1).Upper() = "CONSTRAINT" Then
                        Dim cname = t(Sig(t, d1 + 1)).Text
                        p.Rebuild = Sub(cn)
                                        If Scalar(cn, "SELECT count(*) FROM sqlite_master WHERE type='index' AND name=@n COLLATE NOCASE", cname) > 0 Then
                                            Exec(cn, "DROP INDEX [" & cname & "]")
                                        Else
                                            ' Unlike Jet, which drops only the named constraint, a
                                            ' name that is not an SQLite index here clears the
                                            ' primary key and the auto numbering of every column,
                                            ' whichever constraint the name belonged to.
                                            Rebuild(cn, table, Sub(cols)
                                                                   For Each c In cols : c.Pk = 0 : c.AutoInc = False : Next
                                                               End Sub)
                                        End If
                                    End Sub
                    Else
                        p.Sql = "ALTER TABLE [" & table & "] DROP COLUMN [" & t(j).Text & "]"
                    End If
                Case Else
                    p.Sql = JetSql.Dml(t, 0, t.Count, p)
            End Select
            Return p
        End Function

        Private Shared Function Find(ByVal cols As List(Of ColumnDef), ByVal name As String) As ColumnDef
            Dim c = cols.FirstOrDefault(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase))
            If c Is Nothing Then Throw New OleDbException("Field '" & name & "' not found.")
            Return c
        End Function

        Friend Shared Sub Exec(ByVal cn As SqliteConnection, ByVal sql As String)
            Using cmd As New SqliteCommand(sql, cn)
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        Friend Shared Function Scalar(ByVal cn As SqliteConnection, ByVal sql As String, ByVal name As String) As Long
            Using cmd As New SqliteCommand(sql, cn)
                cmd.Parameters.Add(New SqliteParameter("@n", name))
                Return Convert.ToInt64(cmd.ExecuteScalar())
            End Using
        End Function

        ''' <summary>The columns of a table as SQLite holds them.</summary>
        Friend Shared Function ReadColumns(ByVal cn As SqliteConnection, ByVal table As String) As List(Of ColumnDef)
            Dim cols As New List(Of ColumnDef)
            Using cmd As New SqliteCommand("PRAGMA table_info([" & table & "])", cn)
                Using r = cmd.ExecuteReader()
                    While r.Read()
                        cols.Add(New ColumnDef With {.Name = Convert.ToString(r.GetValue(1)), .Type = Convert.ToString(r.GetValue(2)),
                            .NotNull = Convert.ToInt64(r.GetValue(3)) <> 0,
                            .Dflt = If(r.IsDBNull(4), Nothing, Convert.ToString(r.GetValue(4))), .Pk = Convert.ToInt32(r.GetValue(5))})
                    End While
                End Using
            End Using
            Return cols
        End Function

        ''' <summary>Builds the table anew with changed columns, keeping its rows and indexes.</summary>
        Friend Shared Sub Rebuild(ByVal cn As SqliteConnection, ByVal table As String, ByVal change As Action(Of List(Of ColumnDef)))
            Dim cols = ReadColumns(cn, table)
            If cols.Count = 0 Then Throw New OleDbException("Cannot find table '" & table & "'.")
            Dim realName As String = table
            Dim createSql As String = ""
            Dim indexes As New List(Of String)
            Using cmd As New SqliteCommand("SELECT type, name, sql FROM sqlite_master WHERE tbl_name=@n COLLATE NOCASE AND sql IS NOT NULL", cn)
                cmd.Parameters.Add(New SqliteParameter("@n", table))
                Using r = cmd.ExecuteReader()
                    While r.Read()
                        If r.GetString(0) = "table" Then
                            realName = r.GetString(1) : createSql = r.GetString(2)
                        Else
                            indexes.Add(r.GetString(2))
                        End If
                    End While
                End Using
            End Using
            If createSql.ToUpperInvariant().Contains("AUTOINCREMENT") Then
                For Each c In cols
                    If c.Pk > 0 AndAlso c.Type.ToUpperInvariant() = "INTEGER" Then c.AutoInc = True
                Next
            End If
            Dim names = String.Join(", ", cols.Select(Function(c) "[" & c.Name & "]"))
            Dim before = TableSql("jet_rebuild", cols, New List(Of String))
            change(cols)
            ' the patches set the same defaults again at every start: nothing to do then
            If TableSql("jet_rebuild", cols, New List(Of String)) = before Then Return
            Exec(cn, "SAVEPOINT jet_rebuild")
            Try
                Exec(cn, TableSql("jet_rebuild", cols, New List(Of String)))
                Exec(cn, "INSERT INTO [jet_rebuild] (" & names & ") SELECT " & names & " FROM [" & realName & "]")
                Exec(cn, "DROP TABLE [" & realName & "]")
                Exec(cn, "ALTER TABLE [jet_rebuild] RENAME TO [" & realName & "]")
                For Each ix In indexes
                    Exec(cn, ix)
                Next
                Exec(cn, "RELEASE jet_rebuild")
            Catch
                Exec(cn, "ROLLBACK TO jet_rebuild")
                Exec(cn, "RELEASE jet_rebuild")
                Throw
            End Try
        End Sub

    End Class

End Namespace
