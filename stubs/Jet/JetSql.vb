' Stand-in for the Jet engine (Access .mdb through OleDb): a .mdb file is an SQLite database (Mono.Data.Sqlite).
' This file turns the Jet SQL that SPICS sends into SQLite's: "..." and #date# literals, TOP n, True/False,
' & concatenation, IsNull/Now/CStr, @@IDENTITY, ? and @name parameters (bound in order), IN '' "MS Access;DATABASE=..." (ATTACH),
' and the Jet DDL of the patch modules (COUNTER, TEXT(n), MEMO, YESNO, DEFAULT, ALTER TABLE ADD/ALTER/DROP).
Imports System.Globalization
Imports System.Text
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend NotInheritable Class JetSql

        ' Dates are kept as text in this one form, so that comparisons and ORDER BY work on them.
        Friend Const DateFormat As String = "yyyy/MM/dd HH:mm:ss"
        Private Shared ReadOnly DateInputs As String() = {"yyyy/M/d H:m:s", "yyyy/M/d H:m", "yyyy/M/d", "yyyy-M-d H:m:s", "yyyy-M-d H:m",
            "yyyy-M-d", "yyyy-M-dTH:m:s", "M/d/yyyy H:m:s", "M/d/yyyy H:m", "M/d/yyyy", "yyyy/M/d H:m:s.FFFFFFF", "yyyy-M-d H:m:s.FFFFFFF"}

        Friend Shared Function DateText(ByVal d As DateTime) As String
            Return d.ToString(DateFormat, CultureInfo.InvariantCulture)
        End Function

        Friend Shared Function ParseDate(ByVal s As String, ByRef d As DateTime) As Boolean
            s = s.Trim()
            Return DateTime.TryParseExact(s, DateInputs, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, d)
        End Function

        ' ---- tokens ----
        Friend Class Tok
            Public Kind As Char      ' s=string, d=date, w=word, b=[name], n=number, ?=parameter, o=other, " "=space
            Public Text As String
            Public Sub New(ByVal k As Char, ByVal t As String)
                Kind = k : Text = t
            End Sub
            Public Function Upper() As String
                Return If(Kind = "w"c, Text.ToUpperInvariant(), "")
            End Function
        End Class

        Private Shared ReadOnly TwoCharOps As String() = {"<>", "<=", ">=", "!=", "@@", "||"}

        Friend Shared Function Tokenize(ByVal sql As String) As List(Of Tok)
            Dim r As New List(Of Tok)
            Dim i As Integer = 0
            Dim n As Integer = sql.Length
            While i < n
                Dim c As Char = sql(i)
                If Char.IsWhiteSpace(c) Then
                    Dim j = i
                    While j < n AndAlso Char.IsWhiteSpace(sql(j)) : j += 1 : End While
                    r.Add(New Tok(" "c, " ")) : i = j
                ElseIf c = "'"c OrElse c = """"c Then
                    Dim sb As New StringBuilder
                    Dim j = i + 1
                    While j < n
                        If sql(j) = c Then
                            If j + 1 < n AndAlso sql(j + 1) = c Then
                                sb.Append(c) : j += 2 : Continue While
                            End If
                            Exit While
                        End If
                        sb.Append(sql(j)) : j += 1
                    End While
                    r.Add(New Tok("s"c, sb.ToString())) : i = j + 1
                ElseIf c = "["c OrElse c = "`"c Then
                    Dim close As Char = If(c = "["c, "]"c, "`"c)
                    Dim j = sql.IndexOf(close, i + 1)
                    If j < 0 Then j = n
                    r.Add(New Tok("b"c, sql.Substring(i + 1, j - i - 1))) : i = j + 1
                ElseIf c = "#"c AndAlso sql.IndexOf("#"c, i + 1) > i Then
                    Dim j = sql.IndexOf("#"c, i + 1)
                    Dim d As DateTime
                    If ParseDate(sql.Substring(i + 1, j - i - 1), d) Then
                        r.Add(New Tok("d"c, DateText(d))) : i = j + 1
                    Else
                        r.Add(New Tok("o"c, "#")) : i += 1
                    End If
                ElseIf Char.IsLetter(c) OrElse c = "_"c Then
                    Dim j = i
                    While j < n AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c OrElse sql(j) = "$"c) : j += 1 : End While
                    r.Add(New Tok("w"c, sql.Substring(i, j - i))) : i = j
                ElseIf Char.IsDigit(c) Then
                    Dim j = i
                    While j < n AndAlso (Char.IsDigit(sql(j)) OrElse sql(j) = "."c) : j += 1 : End While
                    r.Add(New Tok("n"c, sql.Substring(i, j - i))) : i = j
                ElseIf c = "?"c Then
                    r.Add(New Tok("?"c, "?")) : i += 1
                ElseIf c = "@"c AndAlso i + 1 < n AndAlso (Char.IsLetter(sql(i + 1)) OrElse sql(i + 1) = "_"c) Then
                    ' Jet takes a name it does not know, such as @ReqNo, as one more parameter in order
                    Dim j = i + 1
                    While j < n AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c) : j += 1 : End While
                    r.Add(New Tok("?"c, sql.Substring(i, j - i))) : i = j
                ElseIf i + 1 < n AndAlso Array.IndexOf(TwoCharOps, sql.Substring(i, 2)) >= 0 Then
                    r.Add(New Tok("o"c, sql.Substring(i, 2))) : i += 2
                Else
                    r.Add(New Tok("o"c, c.ToString())) : i += 1
                End If
            End While
            Return r
        End Function

        Private Shared Function Quote(ByVal s As String) As String
            Return "'" & s.Replace("'", "''") & "'"
        End Function

        Private Shared Function NextSig(ByVal t As List(Of Tok), ByVal i As Integer) As Integer
            i += 1
            While i < t.Count AndAlso t(i).Kind = " "c : i += 1 : End While
            Return i
        End Function

        ' Jet functions that SQLite lacks, under the names they are registered with (JetFunctions).
        Private Shared ReadOnly FuncNames As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
            {"IsNull", "jet_isnull"}, {"Now", "jet_now"}, {"CStr", "jet_cstr"}}

        ''' <summary>What one Jet statement becomes.</summary>
        Friend Class Plan
            Public Sql As String = ""            ' SQLite text ("" = nothing to run)
            Public ParamCount As Integer         ' number of ? markers, bound as @jp0, @jp1 ...
            Public AttachPath As String = Nothing ' IN '' "MS Access;DATABASE=..." target, attached as jetin
            Public Rebuild As Action(Of SqliteConnection) = Nothing ' ALTER TABLE forms SQLite has no word for
        End Class

        Friend Shared Function Translate(ByVal sql As String) As Plan
            Dim t = Tokenize(sql)
            Dim p As New Plan
            Dim first = NextSig(t, -1)
            If first < t.Count Then
                Dim w1 = t(first).Upper()
                Dim i2 = NextSig(t, first)
                Dim w2 = If(i2 < t.Count, t(i2).Upper(), "")
                If w1 = "ALTER" AndAlso w2 = "DATABASE" Then
                    Return p ' ALTER DATABASE PASSWORD: a .mdb here carries no password
                ElseIf w1 = "ALTER" AndAlso w2 = "TABLE" Then
                    Return JetDdl.AlterTable(t, NextSig(t, i2))
                ElseIf w1 = "CREATE" AndAlso w2 = "TABLE" Then
                    p.Sql = JetDdl.CreateTable(t, NextSig(t, i2))
                    Return p
                End If
            End If
            p.Sql = Dml(t, 0, t.Count, p)
            Return p
        End Function

        ''' <summary>Turns tokens from..upto-1 of a Jet statement or expression into SQLite text.</summary>
        Friend Shared Function Dml(ByVal t As List(Of Tok), ByVal from As Integer, ByVal upto As Integer, ByVal p As Plan) As String
            Dim o As New List(Of String)
            Dim lastSig As Integer = -1      ' index in o of the last significant piece
            Dim depth As Integer = 0
            Dim inSet As Boolean = False
            Dim top As String = Nothing
            Dim i As Integer = from
            While i < upto
                Dim k = t(i)
                Select Case k.Kind
                    Case " "c
                        o.Add(" ") : i += 1 : Continue While
                    Case "s"c
                        o.Add(Quote(k.Text))
                    Case "d"c
                        o.Add(Quote(k.Text))
                    Case "b"c
                        o.Add("[" & k.Text & "]")
                    Case "?"c
                        If p IsNot Nothing Then
                            o.Add("@jp" & p.ParamCount) : p.ParamCount += 1
                        Else
                            o.Add("?")
                        End If
                    Case "o"c
                        Select Case k.Text
                            Case "(" : depth += 1 : o.Add(k.Text)
                            Case ")" : depth -= 1 : o.Add(k.Text)
                            Case "&" : o.Add("||")
                            Case "@@"
                                Dim j = NextSig(t, i)
                                If j < upto AndAlso t(j).Upper() = "IDENTITY" Then
                                    o.Add("last_insert_rowid()") : lastSig = o.Count - 1 : i = j + 1 : Continue While
                                End If
                                o.Add(k.Text)
                            Case Else : o.Add(k.Text)
                        End Select
                    Case "w"c
                        Dim u = k.Upper()
                        Dim j = NextSig(t, i)
                        If u = "TOP" AndAlso j < upto AndAlso t(j).Kind = "n"c AndAlso depth = 0 Then
                            top = t(j).Text : i = j + 1 : Continue While
                        ElseIf u = "SET" AndAlso depth = 0 Then
                            inSet = True : o.Add(k.Text)
                        ElseIf u = "WHERE" AndAlso depth = 0 Then
                            inSet = False : o.Add(k.Text)
                        ElseIf u = "TRUE" OrElse u = "FALSE" Then
                            ' Jet keeps True as -1. A comparison with True/False is made on "not 0" / "0",
                            ' so rows written as 1 by other writers compare as Jet's Yes/No fields would.
                            Dim prev = If(lastSig >= 0, o(lastSig), "")
                            If (prev = "=" OrElse prev = "<>") AndAlso Not (inSet AndAlso depth = 0) Then
                                o(lastSig) = If((prev = "=") = (u = "TRUE"), "<>", "=")
                                o.Add("0")
                            Else
                                o.Add(If(u = "TRUE", "-1", "0"))
                            End If
                        ElseIf u = "IN" AndAlso j < upto AndAlso t(j).Kind = "s"c AndAlso p IsNot Nothing Then
                            ' <table> IN 'file' or <table> IN '' "MS Access;DATABASE=file;PWD=..." / [MS Access;...]
                            Dim path = t(j).Text
                            Dim e = j
                            Dim j2 = NextSig(t, j)
                            If j2 < upto AndAlso (t(j2).Kind = "s"c OrElse t(j2).Kind = "b"c) AndAlso t(j2).Text.ToUpperInvariant().Contains("DATABASE=") Then
                                If path = "" Then path = ConnectPart(t(j2).Text, "DATABASE")
                                e = j2
                            End If
                            p.AttachPath = path
                            ' the table name before IN gets the attached schema
                            If lastSig >= 0 Then o(lastSig) = "jetin." & o(lastSig)
                            While o.Count > lastSig + 1 : o.RemoveAt(o.Count - 1) : End While
                            i = e + 1 : Continue While
                        ElseIf j < upto AndAlso t(j).Text = "(" AndAlso FuncNames.ContainsKey(k.Text) Then
                            o.Add(FuncNames(k.Text))
                        Else
                            o.Add(k.Text)
                        End If
                    Case Else
                        o.Add(k.Text)
                End Select
                lastSig = o.Count - 1
                i += 1
            End While
            Dim s = String.Concat(o)
            If top IsNot Nothing Then
                s = s.TrimEnd()
                Dim semi = s.EndsWith(";")
                s = s.TrimEnd(";"c).TrimEnd() & " LIMIT " & top & If(semi, ";", "")
            End If
            Return s
        End Function

        ''' <summary>One key of a connection text such as "MS Access;DATABASE=c:\a.mdb;PWD=x".</summary>
        Friend Shared Function ConnectPart(ByVal connect As String, ByVal key As String) As String
            For Each part In connect.Split(";"c)
                Dim eq = part.IndexOf("="c)
                If eq > 0 AndAlso part.Substring(0, eq).Trim().Equals(key, StringComparison.OrdinalIgnoreCase) Then
                    Return part.Substring(eq + 1).Trim()
                End If
            Next
            Return ""
        End Function

        ''' <summary>A Jet Data Source as a path of this machine: '/' for '\' on Unix, and the
        ''' file's real case (Jet opens C:\X\a.MDB as c:\x\A.mdb).</summary>
        Friend Shared Function LocalPath(ByVal source As String) As String
            Dim p = source.Trim().Trim(""""c)
            If IO.Path.DirectorySeparatorChar = "/"c Then p = p.Replace("\"c, "/"c)
            If IO.File.Exists(p) Then Return p
            Dim parts = p.Split("/"c)
            Dim cur = If(p.StartsWith("/"), "/", ".")
            For idx = 0 To parts.Length - 1
                Dim seg = parts(idx)
                If seg = "" Then Continue For
                Dim nextPath = IO.Path.Combine(cur, seg)
                If Not IO.File.Exists(nextPath) AndAlso Not IO.Directory.Exists(nextPath) AndAlso IO.Directory.Exists(cur) Then
                    For Each e In IO.Directory.GetFileSystemEntries(cur)
                        If String.Equals(IO.Path.GetFileName(e), seg, StringComparison.OrdinalIgnoreCase) Then nextPath = e : Exit For
                    Next
                End If
                cur = nextPath
            Next
            Return If(IO.File.Exists(cur), cur, p)
        End Function

    End Class

End Namespace
