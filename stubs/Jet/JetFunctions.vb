' Stand-in for the Jet engine (Access .mdb through OleDb): a .mdb file is an SQLite database (Mono.Data.Sqlite).
' The Jet functions in the code's SQL that SQLite lacks, registered as SQLite functions (JetSql renames the calls):
' IsNull(x), Now(), CStr(x). IIf, Trim, Count, Min, Max and Sum are SQLite's own.
Imports System.Globalization
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend NotInheritable Class JetFunctions
        Private Shared _done As Boolean

        Friend Shared Sub Register()
            If _done Then Return
            SqliteFunction.RegisterFunction(GetType(JetIsNull))
            SqliteFunction.RegisterFunction(GetType(JetNow))
            SqliteFunction.RegisterFunction(GetType(JetCStr))
            _done = True
        End Sub
    End Class

    <SqliteFunction(Name:="jet_isnull", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend NotInheritable Class JetIsNull
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args As Object()) As Object
            Return If(args(0) Is Nothing OrElse TypeOf args(0) Is DBNull, -1L, 0L)
        End Function
    End Class

    <SqliteFunction(Name:="jet_now", Arguments:=0, FuncType:=FunctionType.Scalar)>
    Friend NotInheritable Class JetNow
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args As Object()) As Object
            Return JetSql.DateText(DateTime.Now)
        End Function
    End Class

    <SqliteFunction(Name:="jet_cstr", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend NotInheritable Class JetCStr
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args As Object()) As Object
            If args(0) Is Nothing OrElse TypeOf args(0) Is DBNull Then Return DBNull.Value
            Return Convert.ToString(args(0), CultureInfo.InvariantCulture)
        End Function
    End Class

End Namespace
