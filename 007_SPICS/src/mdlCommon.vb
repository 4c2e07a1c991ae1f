Option Explicit On

Imports System.IO
Imports System.Text
Imports System.Runtime.Serialization.Formatters.Binary
Imports log4net

' ******************************************************************
' * SPICS 共通関数                                                 *
' *   INI 読書き、DB 値の変換、言語、オプション(M_OPTION)、        *
' *   日付・通貨・コードの書式、コンボボックスの複数列表示など     *
' ******************************************************************
Module mdlCommon

    Private ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    ' ******************************************************************
    ' * 定数                                                           *
    ' ******************************************************************
    Public Const EMPTY As String = ""
    ''' <summary>
    ''' File name joined to glbINIPATH by GetINIValue and SetINIValue when no path is passed.
    ''' </summary>
    Public Const glbINIFILE As String = "SPICSC.ini"       '設定ファイル名
    ''' <summary>
    ''' Every M_OPTION query and insert in this module filters on this number, so only the rows for
    ''' this system are read or changed.
    ''' </summary>
    Public Const glbSYSTEM_NO As Integer = 2                'M_OPTION.SYSTEM_NO (2:SPICS)

    ' ******************************************************************
    ' * 変数                                                           *
    ' ******************************************************************
    Public cmnAttachment(4) As String           '発注コメントの添付ファイル（最大 5 件、dlgAttachment と共用）
    ''' <summary>
    ''' Index 0 is the start and 1 the end; the array is declared with upper bound 1, so it holds
    ''' two dates.
    ''' </summary>
    Public g_csmdDT(1) As Date                  '消費部品の期間（0:開始 1:終了、dlgCSMDPeriod で確定）
    Public m_AutoIMP As Boolean                 'True: 自動インポート中（進捗バー・メッセージを出さない）

    ' ******************************************************************
    ' * INI                                                            *
    ' ******************************************************************
    '   機能      : INI ファイルから値を読む
    '   パラメタ  : Section (I/-) セクション
    '               KEY     (I/-) キー
    '               pINIPath(I/-) INI ファイルのパス（"" のとき glbINIPATH\SPICSC.ini）
    '   戻り値    : 値（キーが無いときは ""）
    Public Function GetINIValue(ByVal Section As String, ByVal KEY As String, Optional ByVal pINIPath As String = "") As String
        ' The buffer holds up to 1024 characters; a longer value is cut to the buffer capacity,
        ' and a missing key or section returns the "" default passed to GetPrivateProfileString.
        Dim ReturnStringBuffer As New StringBuilder(1024)

        ' An empty path means the application's own INI file; other callers such as
        ' readPmsToSpicsIni pass another file.
        If pINIPath = EMPTY Then pINIPath = glbINIPATH & "\" & glbINIFILE

        GetPrivateProfileString(Section, KEY, "", ReturnStringBuffer, Convert.ToUInt32(ReturnStringBuffer.Capacity), pINIPath)

        Return ReturnStringBuffer.ToString
    End Function

    '   機能      : INI ファイルに値を書く
    '   パラメタ  : Section (I/-) セクション
    '               KEY     (I/-) キー
    '               VAL     (I/-) 値
    '               pINIPath(I/-) INI ファイルのパス（"" のとき glbINIPATH\SPICSC.ini）
    Public Sub SetINIValue(ByVal Section As String, ByVal KEY As String, ByVal VAL As String, Optional ByVal pINIPath As String = "")
        If pINIPath = EMPTY Then pINIPath = glbINIPATH & "\" & glbINIFILE

        WritePrivateProfileString(Section, KEY, VAL, pINIPath)
    End Sub

#Region "オブジェクト・ファイル"
    '   機能      : OBJの開放
    '   パラメタ  : pObj (I/O)  開放するオブジェクト
    Public Sub subDispose(ByRef pObj As Object)
        ' pObj is ByRef so the caller's variable becomes Nothing; a second call on the same
        ' variable returns here at once, as frmREQSList does with da before reusing it.
        If pObj Is Nothing Then Exit Sub
        Try
            ' Late-bound Dispose; any exception it throws is swallowed so cleanup sequences
            ' continue.
            pObj.Dispose()
        Catch ex As Exception

        Finally
            pObj = Nothing
        End Try
    End Sub

    '   機能      : フォルダ内のファイルを削除する
    '   パラメタ  : pPath (I/-) ディレクトリ
    '               pFile (I/-) ファイル（ワイルドカード可）
    Public Sub subDeleteFile(ByVal pPath As String, ByVal pFile As String)
        ' A missing folder is a no-op; pFile may hold wildcards such as "*.tmp".
        If Not Directory.Exists(pPath) Then Exit Sub

        Dim fi As FileInfo() = New DirectoryInfo(pPath).GetFiles(pFile)
        For i As Integer = 0 To fi.Length - 1
            Try
                ' A failed delete, such as a locked file, is ignored so the remaining files are
                ' still tried.
                File.Delete(fi(i).FullName)
            Catch ex As Exception

            End Try
        Next i
    End Sub

    '   機能      : ハッシュテーブルをファイル（JSON）から読む（添付ファイル一覧など）
    '   パラメタ  : pPath (I/-) ファイルのパス
    '   戻り値    : ハッシュテーブル（ファイルが無いときは空）
    Public Function ReadHashTable(ByVal pPath As String) As Hashtable
        ' Values come back as String even if they were numbers before writing; a missing file
        ' gives an empty table.
        Dim ht As New Hashtable
        If File.Exists(pPath) Then
            Dim dic As Dictionary(Of String, String) = _
                Newtonsoft.Json.JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(File.ReadAllText(pPath, Encoding.UTF8))
            ' A file holding JSON null deserializes to Nothing and also yields an empty table.
            If dic IsNot Nothing Then
                For Each kv As KeyValuePair(Of String, String) In dic
                    ht(kv.Key) = kv.Value
                Next
            End If
        End If
        Return ht
    End Function

    '   機能      : ハッシュテーブルをファイル（JSON）に書く
    '   パラメタ  : pPath (I/-) ファイルのパス
    '               pHash (I/-) ハッシュテーブル
    Public Sub WriteHashTable(ByVal pPath As String, ByVal pHash As Hashtable)
        Dim dic As New Dictionary(Of String, String)
        For Each de As DictionaryEntry In pHash
            ' Keys go through CStr and values through DECODE_Str, so Nothing or DBNull values are
            ' stored as "" and read back as "".
            dic(CStr(de.Key)) = DECODE_Str(de.Value)
        Next
        ' The target folder is created first; CreateDirectory does nothing when it already exists.
        Directory.CreateDirectory(Path.GetDirectoryName(pPath))
        File.WriteAllText(pPath, Newtonsoft.Json.JsonConvert.SerializeObject(dic), Encoding.UTF8)
    End Sub

    '   機能      : オブジェクトをバイト列にする（複製用、Deserialize と組で使う）
    Public Function Serialize(ByVal pObj As Object) As Byte()
        ' Serialize and Deserialize make a deep copy: every object in the graph must be marked
        ' serializable or BinaryFormatter throws.
        Using ms As New MemoryStream
            Dim bf As New BinaryFormatter
            bf.Serialize(ms, pObj)
            Return ms.ToArray
        End Using
    End Function

    '   機能      : Serialize したバイト列からオブジェクトを戻す
    Public Function Deserialize(Of T)(ByVal pBytes As Byte()) As T
        Using ms As New MemoryStream(pBytes)
            Dim bf As New BinaryFormatter
            ' DirectCast needs T to match the stored object's type exactly or be one of its base
            ' types, otherwise it throws InvalidCastException.
            Return DirectCast(bf.Deserialize(ms), T)
        End Using
    End Function
#End Region


#Region "値の変換"
    '   機能      : nullをzeroに,blankをnullに
    '   パラメタ  : pNum (I/-)  変換する値
    '   戻り値    : 変換後の値（NULL・Nothing は 0、空文字は Nothing、数値でないものはそのまま）
    Public Function NULLToZERO(ByVal pNum As Object) As Object
        Dim rtn As Object

        ' Traced cases: DBNull gives 0, Nothing gives 0, "" gives Nothing, "ABC" stays "ABC", 5
        ' stays 5 and the numeric string "12" is returned as the String "12", so callers still
        ' wrap the result in CLng, CInt or CBool.
        If IsDBNull(pNum) = False Then
            If IsNumeric(pNum) = False Then
                ' 数値以外（コード等）はそのまま、Nothing（該当行なし）は 0、空文字は Nothing（005/006 の NULLToZERO と同じ）
                rtn = If(pNum Is Nothing, 0, If(TypeOf pNum Is String AndAlso pNum = "", Nothing, pNum))
            Else
                If TypeOf pNum Is String Then
                    If pNum = "" Then
                        rtn = Nothing
                    Else
                        rtn = pNum
                    End If
                Else
                    rtn = pNum
                End If
            End If
        Else
            '   NULLだったら 0
            rtn = 0
        End If

        NULLToZERO = rtn
    End Function

    '   機能      : NULL を "" にして文字列で返す
    Public Function DECODE_Str(ByVal pStr As Object) As String
        ' Nothing and DBNull give ""; any other value goes through CStr, so numbers and dates are
        ' formatted with the current culture.
        Dim rtn As String

        rtn = ""
        If IsDBNull(pStr) = False AndAlso pStr IsNot Nothing Then
            rtn = CStr(pStr)
        End If

        DECODE_Str = rtn
    End Function

    '   機能      : SQL の文字列リテラル用（'...' の中）に NULL を "" にしてエスケープする
    '               MySQL のときは \ もエスケープする
    Public Function DECODE_Str2(ByVal pStr As Object) As String
        Dim rtn As String = DECODE_Str(pStr)

        ' A DB_TYPE other than 0 also doubles backslashes; e.g. It's C:\x becomes It''s C:\\x
        ' there and It''s C:\x on Access, where only quotes are doubled.
        If glbAppInfo.DB_TYPE <> 0 Then
            rtn = Replace(rtn, "\", "\\")
        End If
        DECODE_Str2 = Replace(rtn, "'", "''")
    End Function

    '   機能      : Access(OLEDB) の SQL 文字列リテラル用に NULL を "" にしてエスケープする
    Public Function DECODE_Str2OLEDB(ByVal pStr As Object) As String
        DECODE_Str2OLEDB = Replace(DECODE_Str(pStr), "'", "''")
    End Function

    '   機能      : CSV 出力用に、" を含む項目を "..." で囲む（中の " は "" にする）
    Public Function chkEscape(ByVal pStr As String) As String
        ' Only values that contain a double quote are wrapped: 5"x becomes "5""x"; a value with
        ' commas but no quote comes back unchanged, which is why replaceComma exists.
        If InStr(pStr, """") > 0 Then
            Return """" & Replace(pStr, """", """""") & """"
        End If
        Return pStr
    End Function

    '   機能      : CSV 出力用に、カンマを全角に置き換え、改行を空白にする
    Public Function replaceComma(ByVal pStr As String) As String
        ' The comma becomes a full-width comma so the CSV column count is kept.
        pStr = Replace(pStr, ",", "，")
        ' CRLF is replaced before CR and LF alone so that a line break pair becomes one space, not
        ' two.
        pStr = Replace(pStr, vbCrLf, " ")
        pStr = Replace(pStr, vbCr, " ")
        pStr = Replace(pStr, vbLf, " ")
        Return pStr
    End Function

    '   機能      : 文字列を指定のバイト数（Shift-JIS）で切り詰める
    '   パラメタ  : pStr (I/-) 文字列
    '               pLen (I/-) バイト数
    Public Function truncateStr(ByVal pStr As String, ByVal pLen As Integer) As String
        ' Characters are cut from the end until the Shift-JIS byte count fits: with pLen 3, "ABあ"
        ' counts 4 bytes and becomes "AB"; a pLen of 0 or less gives "".
        Dim enc As Encoding = Encoding.GetEncoding("Shift_JIS")
        If pStr Is Nothing Then Return ""
        Dim rtn As String = pStr
        Do While enc.GetByteCount(rtn) > pLen
            rtn = rtn.Substring(0, rtn.Length - 1)
        Loop
        Return rtn
    End Function

    '   機能      : 全角英数記号・全角カナを半角(ANK)にし、半角にできない文字を除く
    Public Function filterToANK(ByVal pStr As String) As String
        Dim sb As New StringBuilder
        ' After narrowing, only printable ASCII (0x20-0x7E) and the half-width katakana block
        ' (U+FF61-U+FF9F) are kept, so "ＡＢ１漢" becomes "AB1" because the kanji has no half-width
        ' form.
        For Each c As Char In StrConv(DECODE_Str(pStr), VbStrConv.Narrow, &H411)
            If AscW(c) >= &H20 AndAlso AscW(c) <= &H7E Then
                sb.Append(c)
            ElseIf AscW(c) >= &HFF61 AndAlso AscW(c) <= &HFF9F Then
                sb.Append(c)
            End If
        Next
        Return sb.ToString
    End Function

    '   機能      : ファイル名に使えない文字を "_" に置き換える
    Public Function filterFileName(ByVal pStr As String) As String
        Dim rtn As String = DECODE_Str(pStr)
        ' The platform list is applied first, then the fixed list, so the Windows-reserved
        ' characters are replaced whatever the platform's list holds; "A/B:C" becomes "A_B_C".
        For Each c As Char In Path.GetInvalidFileNameChars()
            rtn = rtn.Replace(c, "_"c)
        Next
        For Each c As Char In "\/:*?""<>|"
            rtn = rtn.Replace(c, "_"c)
        Next
        Return rtn
    End Function

    '   機能      : 英数字（A-Z, a-z, 0-9）だけかを調べる
    Public Function chkAlphanumeric(ByVal pStr As String) As Boolean
        ' Nothing and "" both return True; full-width digits or letters return False because only
        ' the ASCII ranges are accepted.
        If pStr Is Nothing Then Return True
        For Each c As Char In pStr
            If Not ((c >= "0"c AndAlso c <= "9"c) OrElse (c >= "A"c AndAlso c <= "Z"c) OrElse (c >= "a"c AndAlso c <= "z"c)) Then
                Return False
            End If
        Next
        Return True
    End Function
#End Region

#Region "言語関連"
    '   機能      : 言語によって片方のStringを返す
    '   パラメタ  : eStr (I/-)    英語のString
    '               jStr (I/-)    日本語のString
    Function setIfLangText(ByVal eStr As String, ByVal jStr As String) As String
        ' Only LANG 1 selects Japanese; every other value selects English.
        If glbAppInfo.LANG = 1 Then
            setIfLangText = jStr
        Else
            setIfLangText = eStr
        End If
    End Function

    '   機能      : 日本語表示のとき、コントロールの Text とフォントを設定する
    '   パラメタ  : pCtl (I/-)    設定するコントロール
    '               pText (I/-)   設定するテキスト（"" のときは変えない）
    '               pFlag (I/-)   True: 日本語フォントにする
    '               pSize (I/-)   フォントサイズの増減
    Sub setJText(ByRef pCtl As Object, ByVal pText As String, _
                 Optional pFlag As Boolean = True, Optional pSize As Single = 0)
        Dim l_font As Font

        Try
            ' Font changes are late-bound on Object; a control without a Font property throws here
            ' and the change is skipped.
            l_font = pCtl.Font
            If pFlag = True Then
                ' With pFlag True, pSize is applied only when the font family is switched; a
                ' control already in MS UI Gothic keeps its size.
                If pCtl.Font.FontFamily.Name <> "MS UI Gothic" Then
                    pCtl.Font = New Font("MS UI Gothic", pCtl.Font.Size + pSize, pCtl.Font.Style, GraphicsUnit.Point, CType(128, Byte))
                End If
            Else
                ' With pFlag False the font is rebuilt from family and size only, so the style is
                ' reset to regular.
                pCtl.Font = New Font(l_font.FontFamily.Name, pCtl.Font.Size + pSize)
            End If
        Catch ex As Exception
        End Try

        Try
            ' The text is set in its own Try so a font failure does not stop it; "" leaves the
            ' existing text.
            If pText <> "" Then pCtl.Text = pText
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "TraceLog処理関連"
    '   機能      : TraceLogを出力する
    '   パラメタ  : msg String 出力するメッセージ内容
    '               ex Exception 例外が発生した場合に渡す、例外オブジェクト
    Public Sub WriteTraceLog(ByVal msg As String, Optional ByVal ex As Exception = Nothing)
        Try
            Dim nowDateTime As Date = Now
            Dim forderPath As String = Application.StartupPath & "\Log"
            Directory.CreateDirectory(forderPath)
            ' One file per day of the month, e.g. SPICS_TraceLog07.log on the 7th, so a file is
            ' appended to by every 7th.
            Dim fileName As String = forderPath & "\SPICS_TraceLog" & nowDateTime.ToString("dd") & ".log"

            '翌日分の古いログファイルを削除
            File.Delete(forderPath & "\SPICS_TraceLog" & nowDateTime.AddDays(1).ToString("dd") & ".log")

            ' Each line is timestamp, tab, message and, when an exception is given, tab and the
            ' full exception text.
            Dim logText As String = nowDateTime.ToString("yyyy/MM/dd HH:mm:ss") & vbTab & msg
            If ex IsNot Nothing Then logText = logText & vbTab & ex.ToString

            Using streamWriter As New StreamWriter(fileName, True, Encoding.UTF8)
                streamWriter.WriteLine(logText)
            End Using
        Catch ex3 As Exception
            'ログの書き込み失敗エラーの処理を行わない
        End Try
    End Sub
#End Region

#Region "データベース"
    '   機能      : 共通DB(glbCNN_CMNDB)で、値をパラメタで渡す SELECT の先頭の値を取る
    '   パラメタ  : p_SQL    (I/-) SQL（{0},{1}... がパラメタの位置）
    '               p_Values (I/-) パラメタの値
    Private Function getCMNDBScalar(ByVal p_SQL As String, ByVal ParamArray p_Values() As Object) As Object
        ' The ParamArray is forwarded as one array, so getDBScalar sees the values in the order
        ' given.
        Return getDBScalar(glbCNN_CMNDB, p_SQL, p_Values)
    End Function

    '   機能      : 指定DBで、値をパラメタで渡す SELECT の先頭の値を取る（行が無いときは Nothing）
    Private Function getDBScalar(ByVal p_Conn As String, ByVal p_SQL As String, ByVal p_Values() As Object) As Object
        Dim cn As Object = Nothing
        Dim cm As Object = Nothing
        Try
            ' Each call opens its own connection and the Finally block closes it even when
            ' ExecuteScalar throws; the result is the first column of the first row.
            cn = openDatabase(p_Conn)
            setCommandObj(cm, cn, makeParamSQL(p_SQL, p_Values.Length))
            addParams(cm, p_Values)
            Return cm.ExecuteScalar()
        Finally
            subDispose(cm)
            closeDatabase(cn)
        End Try
    End Function

    '   機能      : 共通DB(glbCNN_CMNDB)で、値をパラメタで渡す更新 SQL を実行する
    Private Sub execCMNDB(ByVal p_SQL As String, ByVal ParamArray p_Values() As Object)
        Dim cn As Object = Nothing
        Dim cm As Object = Nothing
        Try
            cn = openDatabase(glbCNN_CMNDB)
            setCommandObj(cm, cn, makeParamSQL(p_SQL, p_Values.Length))
            addParams(cm, p_Values)
            ' The command text is logged with its parameter markers, not the values.
            log.InfoFormat("[DB] SQL Write Command : {0}", cm.CommandText)
            cm.ExecuteNonQuery()
        Finally
            subDispose(cm)
            closeDatabase(cn)
        End Try
    End Sub

    '   機能      : {0},{1}... をパラメタの記号にする（Access: ?、MySQL: @p0,@p1...）
    Private Function makeParamSQL(ByVal p_SQL As String, ByVal p_Count As Integer) As String
        ' Traced: "A={0} AND B={1}" with p_Count 2 becomes "A=? AND B=?" on Access and "A=@p0 AND
        ' B=@p1" otherwise; because ? markers are positional, the {n} markers must appear in index
        ' order for Access.
        Dim marks(p_Count - 1) As Object
        For i As Integer = 0 To p_Count - 1
            marks(i) = If(glbAppInfo.DB_TYPE = 0, "?", "@p" & i)
        Next
        Return String.Format(p_SQL, marks)
    End Function

    Private Sub addParams(ByVal p_cmd As Object, ByVal p_Values() As Object)
        p_cmd.Parameters.Clear()
        For i As Integer = 0 To p_Values.Length - 1
            Dim prm As Object = p_cmd.CreateParameter()
            prm.ParameterName = "@p" & i
            ' A Nothing value is sent as DBNull; the names @p0, @p1... match the markers
            ' makeParamSQL writes for MySQL.
            prm.Value = If(p_Values(i), DBNull.Value)
            p_cmd.Parameters.Add(prm)
        Next
    End Sub

    '   機能      : テーブルに項目があるか調べる
    '   パラメタ  : p_conn (I/-) 接続
    '               p_strTableName (I/-) テーブル名
    '               p_strFieldName (I/-) 項目名
    Function HasField(ByVal p_conn As Object, ByVal p_strTableName As String, _
                      ByVal p_strFieldName As String) As Boolean
        Dim pDT As DataTable

        HasField = False
        ' The restrictions are catalog, schema (MySQL: the connection's database) and table.
        pDT = p_conn.GetSchema("Columns", New String() {Nothing, getSchemaName(p_conn), p_strTableName})
        For iCounter As Integer = 0 To pDT.Rows.Count - 1
            ' Column names are compared upper-cased, so "parts_code" matches "PARTS_CODE".
            If pDT.Rows(iCounter).Item("COLUMN_NAME").ToString.ToUpper = p_strFieldName.ToUpper Then
                HasField = True
                Exit For
            End If
        Next iCounter
        pDT.Dispose()
    End Function

    '   機能      : テーブルがあるか調べる
    '   パラメタ  : p_Conn (I/-) 接続
    '               p_TableName (I/-) テーブル名
    Public Function isExistsTable(ByVal p_Conn As Object, ByVal p_TableName As String) As Boolean
        Dim p_dt As DataTable
        isExistsTable = False

        p_dt = p_Conn.GetSchema("Tables", New String() {Nothing, getSchemaName(p_Conn), Nothing})
        For l_cnt As Integer = 0 To p_dt.Rows.Count - 1
            ' Table names are compared case-insensitively; the schema restriction limits the
            ' search on MySQL to the connection's database.
            If p_dt.Rows(l_cnt).Item("TABLE_NAME").ToString().ToUpper() = p_TableName.ToUpper Then
                isExistsTable = True
                Exit For
            End If
        Next
        p_dt.Dispose()
    End Function

    ' MySQL はスキーマ（＝データベース名）で絞る。Access は無し
    Private Function getSchemaName(ByVal p_Conn As Object) As String
        ' Nothing as a restriction means no filter, which is what Access needs.
        If glbAppInfo.DB_TYPE = 0 Then Return Nothing
        Return p_Conn.Database
    End Function

    '   機能      : 使える OLEDB プロバイダのバージョン（ACE 12/14、無ければ Jet 4.0 の 4）
    Function IsExistOleDbProvider() As Integer
        Try
            ' The first ACE provider met in the enumeration decides between 12 and 14; if the
            ' enumeration throws or lists neither, 4 is returned.
            Dim rRoot As OleDb.OleDbDataReader = OleDb.OleDbEnumerator.GetRootEnumerator()
            Try
                Do While rRoot.Read()
                    Select Case rRoot.GetString(0)
                        Case "Microsoft.ACE.OLEDB.12.0" : Return 12
                        Case "Microsoft.ACE.OLEDB.14.0" : Return 14
                    End Select
                Loop
            Finally
                rRoot.Close()
            End Try
        Catch ex As Exception
            log.WarnFormat("[MESSAGE] OLEDB provider enumeration failed : {0}", ex.Message)
        End Try
        Return 4
    End Function
#End Region

#Region "オプション(M_OPTION)"
    '   機能      : SPICS のオプション値（M_OPTION の OPTION_FLAGn, OPTION_DATAn, OPTION_STRn）を取る
    '   パラメタ  : p_Name (I/-) 項目名
    '   戻り値    : 値の文字列（無いときは ""）
    Public Function getOptionValue(ByVal p_Name As String) As String
        ' p_Name is joined into the SQL as a column name while the ids go as parameters; a company
        ' without a row gives Nothing and so "".
        Return DECODE_Str(getCMNDBScalar("SELECT " & p_Name & " FROM M_OPTION WHERE COMPANY_ID={0} AND SYSTEM_NO={1};", glbCompanyID, glbSYSTEM_NO))
    End Function

    '   機能      : SPICS の表示名設定（M_OPTION の CONTROL_VALn）を取る
    Public Function getControlValue(ByVal p_Name As String) As String
        Return getOptionValue(p_Name)
    End Function

    '   機能      : SPICS の表示名設定（M_OPTION の CONTROL_VALn）を書く
    Public Sub setControlValue(ByVal p_Name As String, ByVal p_Value As String)
        ' The value is passed as a parameter, the column name p_Name is joined into the SQL text.
        execCMNDB("UPDATE M_OPTION SET " & p_Name & "={0} WHERE COMPANY_ID={1} AND SYSTEM_NO={2};", p_Value, glbCompanyID, glbSYSTEM_NO)
    End Sub

    '   機能      : 画面の設定（INI の [CONTROL] と M_OPTION）を glbAppOpt に読み込む
    Public Sub getControlOption()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        '日付書式
        Select Case UCase(GetINIValue("CONTROL", "DATEFORMAT", ""))
            ' DATEFORMAT is compared upper-cased, so "dd/mm/yyyy" also matches; a missing or
            ' unknown value gives year-first.
            Case "DD/MM/YYYY"
                glbAppOpt.valDATE_FMT = 1
                glbAppOpt.strDATE_FMT = "dd/MM/yyyy"
                glbAppOpt.strYM_FMT = "MM/yyyy"
            Case "MM/DD/YYYY"
                glbAppOpt.valDATE_FMT = 2
                glbAppOpt.strDATE_FMT = "MM/dd/yyyy"
                glbAppOpt.strYM_FMT = "MM/yyyy"
            Case Else
                glbAppOpt.valDATE_FMT = 0
                glbAppOpt.strDATE_FMT = "yyyy/MM/dd"
                glbAppOpt.strYM_FMT = "yyyy/MM"
        End Select
        ' Day-first and month-first share the mask with the year last; only year-first puts the
        ' four digits in front.
        glbAppOpt.strDATE_MSK = "00/00/0000"
        If glbAppOpt.valDATE_FMT = 0 Then glbAppOpt.strDATE_MSK = "0000/00/00"

        'リストの並び順 1:機器コード >> 部品コード 0:図面情報 >> 機器コード >> 部品コード
        glbAppOpt.valSortType = IIf(GetINIValue("CONTROL", "SORTTYPE", "") = "0", 0, 1)

        'Excel 任意様式、仕入先の自動インポート・エクスポート、未発注の通知日数
        glbAppOpt.valExcelImpExp = CInt(Val(getOptionValue("OPTION_FLAG14")))
        glbAppOpt.valAutoSupplierIE = CInt(Val(getOptionValue("OPTION_FLAG16")))
        glbAppOpt.valUnorderNotification = CInt(Val(GetINIValue("CONTROL", "UNORDER_NOTIFICATION", "")))

        'オプション名"区分"
        glbAppOpt.valCATEGORY_NAME = getControlValue("CONTROL_VAL1")

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub
#End Region

#Region "日付"
    '   機能      : 日付の値を用途ごとの形にする
    '   パラメタ  : pDate (I/-) 日付（NULL 可）
    '               pMode (I/-) 0:日付の値(NULL は Nothing) 1:日付部分(NULL は Nothing)
    '                           2:日付部分(NULL は今日) 3:日付部分(NULL は最小日付) 4:日時(NULL は現在)
    '                           6:表示書式の文字列 7:yyyy/MM/dd の文字列 9:表示用の年月の文字列
    '                           8:SQL の日付リテラル 10:SQL の日時リテラル (NULL は NULL)
    Public Function DECODE_Date(ByVal pDate As Object, ByVal pMode As Integer) As Object
        ' Strings that are empty or not dates count as NULL, so "abc" with mode 6 gives "" and
        ' with mode 8 gives "NULL".
        Dim isNull As Boolean = IsDBNull(pDate) OrElse pDate Is Nothing OrElse (TypeOf pDate Is String AndAlso (pDate = "" OrElse Not IsDate(pDate)))
        Dim d As Date
        If Not isNull Then d = CDate(pDate)

        Select Case pMode
            Case 0
                If isNull Then Return Nothing
                Return d
            Case 1
                If isNull Then Return Nothing
                Return d.Date
            Case 2
                If isNull Then Return Today
                Return d.Date
            Case 3
                If isNull Then Return GetMinDate()
                Return d.Date
            Case 4
                If isNull Then Return Now
                Return d
            Case 6
                If isNull Then Return ""
                ' InvariantCulture keeps "/" as written in the format; with the current culture
                ' the culture's own date separator would be put in its place.
                Return d.ToString(glbAppOpt.strDATE_FMT, Globalization.CultureInfo.InvariantCulture)
            Case 7
                If isNull Then Return ""
                Return d.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture)
            Case 9
                If isNull Then Return ""
                Return d.ToString(glbAppOpt.strYM_FMT, Globalization.CultureInfo.InvariantCulture)
            Case 8
                If isNull Then Return "NULL"
                ' Access takes #yyyy/MM/dd# literals, other DB types a quoted 'yyyy-MM-dd'; both
                ' are written in the invariant culture.
                If glbAppInfo.DB_TYPE = 0 Then
                    Return "#" & d.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "#"
                End If
                Return "'" & d.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture) & "'"
            Case 10
                If isNull Then Return "NULL"
                If glbAppInfo.DB_TYPE = 0 Then
                    Return "#" & d.ToString("yyyy/MM/dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "#"
                End If
                Return "'" & d.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "'"
            ' Mode 5 and any other value not listed act like mode 0.
            Case Else
                If isNull Then Return Nothing
                Return d
        End Select
    End Function

    '   機能      : 日付を変換する
    '   パラメタ  : pDate (I/-) 日付
    '               pMode (I/-) 1:その日の 0:00:00 2:その月の1日 3:その日の 23:59:59
    Public Function convDate(ByVal pDate As Date, ByVal pMode As Integer) As Date
        ' Mode 3 gives the last second of the day, one second before the next midnight; mode 1 and
        ' any other value give midnight.
        Select Case pMode
            Case 2
                Return New Date(pDate.Year, pDate.Month, 1)
            Case 3
                Return pDate.Date.AddDays(1).AddSeconds(-1)
            Case Else
                Return pDate.Date
        End Select
    End Function

    '   機能      : 表示書式(glbAppOpt.strDATE_FMT)の日付文字列を日付にする（空のときは Date の既定値）
    '               IIf(txt = "", Now, convStrDate(txt)) のように空でも呼ばれる
    Public Function convStrDate(ByVal pStr As Object) As Date
        Dim s As String = Trim(DECODE_Str(pStr))
        Dim d As Date
        ' Returning Nothing from a Date function gives Date's default value, not an error.
        If s = EMPTY Then Return Nothing
        ' The display format is tried first, so with dd/MM/yyyy text in that shape is read day
        ' first; only text that does not match falls back to CDate with the current culture, which
        ' throws if it still cannot parse.
        If Date.TryParseExact(s, glbAppOpt.strDATE_FMT, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then
            Return d
        End If
        Return CDate(s)
    End Function

    '   機能      : 表示書式の日付文字列を日付にする（空のときは最小日付）
    Public Function convStrDate2(ByVal pStr As String) As Date
        ' Blank input gives the minimum date here instead of the Date default convStrDate returns.
        If Trim(DECODE_Str(pStr)) = EMPTY Then Return GetMinDate()
        Return convStrDate(pStr)
    End Function

    '   機能      : 日付を表示書式(glbAppOpt.strDATE_FMT)の文字列にする
    Public Function convDateStr(ByVal pDate As Date) As String
        Return pDate.ToString(glbAppOpt.strDATE_FMT, Globalization.CultureInfo.InvariantCulture)
    End Function

    '   機能      : 日付入力の最小値
    Public Function GetMinDate() As Date
        Return cnstMINDate
    End Function

    '   機能      : 年度（4月始まり）
    Public Function getFiscalYear(ByVal pDate As Date) As Integer
        ' Months January to March belong to the year before: month 2 of year Y gives Y-1, month 4
        ' gives Y.
        If pDate.Month < 4 Then Return pDate.Year - 1
        Return pDate.Year
    End Function
#End Region

#Region "会社・船・通貨"
    '   機能      : 会社名
    Public Function getCompanyNames() As String
        Return DECODE_Str(getCMNDBScalar("SELECT COMPANY_NAME FROM M_COMPANY WHERE COMPANY_ID={0};", glbCompanyID))
    End Function

    '   機能      : 会社の住所
    Public Function getCompanyAddress() As String
        Return DECODE_Str(getCMNDBScalar("SELECT ADDRESS FROM M_COMPANY WHERE COMPANY_ID={0};", glbCompanyID))
    End Function

    '   機能      : 会社の電話・FAX（"TEL:xxx FAX:yyy"）
    Public Function getCompanyTelFax() As String
        ' Two separate queries; with no company row both are "" and the result is "TEL: FAX:".
        Dim tel As String = DECODE_Str(getCMNDBScalar("SELECT TEL FROM M_COMPANY WHERE COMPANY_ID={0};", glbCompanyID))
        Dim fax As String = DECODE_Str(getCMNDBScalar("SELECT FAX FROM M_COMPANY WHERE COMPANY_ID={0};", glbCompanyID))
        Return "TEL:" & tel & " FAX:" & fax
    End Function

    '   機能      : 通貨コード（M_COMPANY.CURRENCY）
    Public Function GetCurrencyCode() As String
        Return DECODE_Str(getCMNDBScalar("SELECT CURRENCY FROM M_COMPANY WHERE COMPANY_ID={0};", glbCompanyID))
    End Function

    '   機能      : 通貨の書式（M_COMPANY.CURRENCY_FORMAT、例 "999,999.99"）
    Public Function GetCurrencyFmt() As String
        Return DECODE_Str(getCMNDBScalar("SELECT CURRENCY_FORMAT FROM M_COMPANY WHERE COMPANY_ID={0};", glbCompanyID))
    End Function

    '   機能      : 通貨の書式 "999,999.99" を表示用の書式 "#,##0.00" にする
    Public Function chgCurrencyFmtStr(ByVal pFmt As String) As String
        ' Decimals are counted after the first dot: "999,999.99" has the dot at 7 in 10
        ' characters, giving two zeros and "#,##0.00"; no dot, a leading dot or Nothing gives
        ' "#,##0".
        Dim pos As Integer = DECODE_Str(pFmt).IndexOf(".")
        If pos <= 0 Then Return "#,##0"
        Return "#,##0." & New String("0"c, pFmt.Length - pos - 1)
    End Function

    '   機能      : 帳票の船名の表示（M_SHIP.SHIP_NAME）
    '   パラメタ  : p_Flag (I/-) 1: 見出し（"Ship : " / "船名 : "）を付ける
    Public Function makeShipTitle(ByVal p_Flag As Integer) As String
        Dim shipName As String = DECODE_Str(getCMNDBScalar("SELECT SHIP_NAME FROM M_SHIP WHERE COMPANY_ID={0} AND SHIP_ID={1};", glbCompanyID, glbAppInfo.SHIP_ID))
        ' Only ShipTitleFlag.JA adds the language-dependent heading; other flags return the bare
        ' name, "" when no ship row exists.
        If p_Flag = ShipTitleFlag.JA Then
            Return setIfLangText("Ship : ", "船名 : ") & shipName
        End If
        Return shipName
    End Function
#End Region

#Region "スプレッド・コンボボックス"
    '   機能      : シートの操作モードを設定する
    Public Sub setOperationMode(ByVal p_Sheet As FarPoint.Win.Spread.SheetView, ByVal p_Mode As FarPoint.Win.Spread.OperationMode)
        p_Sheet.OperationMode = p_Mode
    End Sub

    ' 列幅の既定値（最初に setColumnWidth を呼んだときの幅）
    Private prv_DefaultWidth As New Dictionary(Of String, Single())

    '   機能      : メイン画面のスプレッドの列幅を設定する（INI の [SPRSIZE]、saveSprClmSize が保存）
    '   パラメタ  : p_TabNo (I/-) タブ番号（DispNo）
    '               p_SprNo (I/-) タブ内のスプレッド番号（1～）
    '               p_Reset (I/-) True: 既定の幅に戻す False: 保存した幅にする
    Public Sub setColumnWidth(ByVal p_TabNo As Integer, ByVal p_SprNo As Integer, ByVal p_Reset As Boolean)
        Dim sprName() As String = Nothing
        Dim keyName() As String = Nothing

        ' p_SprNo is 1-based into these parallel arrays; a tab not listed leaves sprName Nothing
        ' and the sub returns.
        Select Case p_TabNo
            Case DispNo.CSMD : sprName = {"sprCSMD"} : keyName = {"CSMD"}
            Case DispNo.REQS : sprName = {"sprREQS"} : keyName = {"REQS"}
            Case DispNo.PARTS : sprName = {"sprParts"} : keyName = {"PARTS"}
            Case DispNo.DELIV : sprName = {"sprDELIV"} : keyName = {"DELIV"}
            Case DispNo.ORDR : sprName = {"sprORDERAssess", "sprORDERQuotation", "sprORDEROrder"} : keyName = {"ORDERA", "ORDERQ", "ORDERO"}
            Case DispNo.HISTORY : sprName = {"sprHISTORY"} : keyName = {"HIST"}
            Case DispNo.ANNUAL : sprName = {"sprAnnualRep"} : keyName = {"ANNUAL"}
            Case DispNo.MASTER : sprName = {"sprMasterEquip", "sprMasterStore", "sprMasterSupplier"} : keyName = {"EQUIP", "STORE", "SUPPL"}
            Case DispNo.IHM : sprName = {"sprIHM"} : keyName = {"IHM"}
        End Select
        If sprName Is Nothing OrElse p_SprNo < 1 OrElse p_SprNo > sprName.Length Then Exit Sub

        Dim frm As Form
        If glbAppInfo.SYSMODE = SystemMode.SP Then
            frm = frmMain_DALTETEC
        Else
            frm = frmMain_HQS
        End If
        ' The search goes through nested containers, so spreads inside tab pages are found; a
        ' missing spread ends the sub.
        Dim found() As Control = frm.Controls.Find(sprName(p_SprNo - 1), True)
        If found.Length = 0 Then Exit Sub
        Dim sheet As FarPoint.Win.Spread.SheetView = DirectCast(found(0), FarPoint.Win.Spread.FpSpread).Sheets(0)
        Dim key As String = keyName(p_SprNo - 1)

        ' Default widths are captured the first time a key is seen, from whatever widths the sheet
        ' has then, and kept for the rest of the run.
        If Not prv_DefaultWidth.ContainsKey(key) Then
            Dim w(sheet.ColumnCount - 1) As Single
            For i As Integer = 0 To sheet.ColumnCount - 1
                w(i) = sheet.Columns(i).Width
            Next
            prv_DefaultWidth(key) = w
        End If

        If p_Reset Then
            Dim w() As Single = prv_DefaultWidth(key)
            ' Math.Min limits the loop when the column count differs from the captured or saved
            ' list.
            For i As Integer = 0 To Math.Min(w.Length, sheet.ColumnCount) - 1
                sheet.Columns(i).Width = w(i)
            Next
        Else
            ' "40,120,60," : 末尾のカンマ、数値でない項目は飛ばす
            Dim sizes() As String = GetINIValue("SPRSIZE", key, "").Split(","c)
            ' "40,120,60," sets columns 0 to 2 and skips the empty item after the last comma; a
            ' missing key gives one empty item and changes nothing.
            For i As Integer = 0 To Math.Min(sizes.Length, sheet.ColumnCount) - 1
                If IsNumeric(sizes(i)) Then sheet.Columns(i).Width = CSng(Val(sizes(i)))
            Next
        End If
    End Sub

    '   機能      : 複数列表示のコンボボックスのドロップダウン幅（列幅の合計）
    '   パラメタ  : p_Cnt  (I/-) 列数
    '               p_Haba (I/-) 各列の幅
    Public Function upGetHabaTotal(ByVal p_Cnt As Integer, ByVal p_Haba() As SizeF) As Integer
        Dim total As Single = 0
        For i As Integer = 0 To p_Cnt - 1
            total += p_Haba(i).Width
        Next
        ' The scroll bar width is added so the last column is not covered: widths 50 and 100 give
        ' 150 plus the scroll bar.
        Return CInt(total) + SystemInformation.VerticalScrollBarWidth
    End Function

    '   機能      : 複数列表示のコンボボックスの項目を描く（DrawItem から呼ぶ）
    '   パラメタ  : sender (I/-) コンボボックス（DataTable にバインド）
    '               e      (I/-) DrawItem のイベント引数
    '               p_Cnt  (I/-) 表示する列数（先頭から）
    '               p_Haba (I/-) 各列の幅
    Public Sub cmb_DrawItemSub(ByVal sender As Object, ByVal e As DrawItemEventArgs, ByVal p_Cnt As Integer, ByVal p_Haba() As SizeF)
        Dim cmb As ComboBox = DirectCast(sender, ComboBox)

        e.DrawBackground()
        ' Index -1 is drawn with the background only.
        If e.Index < 0 Then Exit Sub

        Dim item As Object = cmb.Items(e.Index)
        Dim x As Single = e.Bounds.X
        Using br As New SolidBrush(e.ForeColor)
            For i As Integer = 0 To p_Cnt - 1
                Dim txt As String
                ' For a bound row each of the first p_Cnt columns is drawn in its own width; other
                ' items show only their display text in the first column; p_Haba must hold at
                ' least p_Cnt entries.
                If TypeOf item Is DataRowView Then
                    txt = DECODE_Str(DirectCast(item, DataRowView).Row.Item(i))
                Else
                    txt = If(i = 0, cmb.GetItemText(item), "")
                End If
                e.Graphics.DrawString(txt, e.Font, br, New RectangleF(x, e.Bounds.Y, p_Haba(i).Width, e.Bounds.Height))
                x += p_Haba(i).Width
            Next
        End Using
        e.DrawFocusRectangle()
    End Sub
#End Region

#Region "コード・マスタの参照"
    ' OPEN～CLOSE の間に使う区分コード・倉庫名の表
    Private prv_Category As Dictionary(Of String, String)
    ''' <summary>
    ''' OPEN loads the table, GET loads it on first use if needed, CLOSE drops it so the next GET
    ''' reads the database again.
    ''' </summary>
    Private prv_Stores As Dictionary(Of String, String)

    '   機能      : 品番コードの SQL 用の値（数値型は数値、文字型は '...'）
    '   パラメタ  : p_Code (I/-) 品番コード
    '               p_SQL  (I/-) True: 文字型のとき引用符を付ける
    Public Function getPartsCodeValue(ByVal p_Code As Object, Optional ByVal p_SQL As Boolean = False) As String
        Dim code As String = Trim(DECODE_Str(p_Code))
        ' For numeric codes text goes through Val and CLng: " 00123" gives "123" and "12A" gives
        ' "12", with no quotes even when p_SQL is True.
        If glbPartsCodeType = PARTS_CODE_TYPE.NUMERIC Then
            Return CLng(Val(code)).ToString
        End If
        If p_SQL Then Return "'" & DECODE_Str2(code) & "'"
        Return code
    End Function

    '   機能      : 品番コードの表示（数値型は glbPartsCodeFormat の桁、文字型はそのまま）
    Public Function getFormatPartsCode(ByVal p_Code As Object) As String
        Dim code As String = Trim(DECODE_Str(p_Code))
        ' With a format such as "00000", "123" shows as "00123"; non-numeric text is returned
        ' trimmed.
        If glbPartsCodeType = PARTS_CODE_TYPE.NUMERIC AndAlso IsNumeric(code) Then
            Return CLng(code).ToString(glbPartsCodeFormat)
        End If
        Return code
    End Function

    '   機能      : 区分（M_CATEGORY）のコードを、部品の Category_ID, Category_ID2, Category_ID3 から作る
    '   パラメタ  : p_Mode (I/-) "OPEN":表を読む "GET":コードを返す "CLOSE":表を捨てる
    '               p_Rdr  (I/-) 部品の行（"GET" のとき）
    '   戻り値    : "01,02" のようにカンマで区切ったコード
    Public Function makeCategoryCode(ByVal p_Mode As String, ByVal p_Rdr As Object) As String
        Select Case p_Mode
            Case "OPEN"
                prv_Category = loadCodeTable(glbCNN_CMNDB, "SELECT CATEGORY_NO, CATEGORY_CODE FROM M_CATEGORY WHERE COMPANY_ID={0};", glbCompanyID)
            Case "GET"
                If prv_Category Is Nothing Then makeCategoryCode("OPEN", Nothing)
                Dim codes As New List(Of String)
                For Each fld As String In New String() {"Category_ID", "Category_ID2", "Category_ID3"}
                    ' Ids are compared as strings, so id 3 matches key "3" from the table; with
                    ' ids 3, NULL, 5 and codes 3→"01", 5→"02" the result is "01,02".
                    Dim id As String = DECODE_Str(p_Rdr.Item(fld))
                    If prv_Category.ContainsKey(id) Then codes.Add(prv_Category(id))
                Next
                Return String.Join(",", codes)
            Case "CLOSE"
                prv_Category = Nothing
        End Select
        ' OPEN and CLOSE return "", as does GET only through its own Return.
        Return ""
    End Function

    '   機能      : 倉庫（STORES_Master）の略称（コード）
    '   パラメタ  : p_Mode (I/-) "OPEN":表を読む "GET":略称を返す "CLOSE":表を捨てる
    '               p_ID   (I/-) STORES_Master_ID（"GET" のとき）
    Public Function getStoresShortName(ByVal p_Mode As String, ByVal p_ID As Object) As String
        Select Case p_Mode
            Case "OPEN"
                prv_Stores = loadCodeTable(glbCNN_SHPDB, "SELECT STORES_Master_ID, STORES_Code FROM STORES_Master WHERE COMPANY_ID={0} AND SHIP_ID={1};", glbCompanyID, glbAppInfo.SHIP_ID)
            Case "GET"
                If prv_Stores Is Nothing Then getStoresShortName("OPEN", 0)
                Dim id As String = DECODE_Str(p_ID)
                ' An unknown id falls through to the final Return "".
                If prv_Stores.ContainsKey(id) Then Return prv_Stores(id)
            Case "CLOSE"
                prv_Stores = Nothing
        End Select
        Return ""
    End Function

    ' キーと値の 2 列を読んで表にする
    Private Function loadCodeTable(ByVal p_Conn As String, ByVal p_SQL As String, ByVal ParamArray p_Values() As Object) As Dictionary(Of String, String)
        Dim tbl As New Dictionary(Of String, String)
        Dim cn As Object = Nothing
        Dim cm As Object = Nothing
        Dim dr As Object = Nothing
        Try
            cn = openDatabase(p_Conn)
            setCommandObj(cm, cn, makeParamSQL(p_SQL, p_Values.Length))
            addParams(cm, p_Values)
            dr = setDataReader(cm)
            Do While dr.Read()
                ' Keys and values are both turned into strings; a duplicate key keeps the value of
                ' the later row.
                tbl(DECODE_Str(dr.Item(0))) = DECODE_Str(dr.Item(1))
            Loop
        Finally
            If dr IsNot Nothing Then closeDataReader(dr)
            subDispose(cm)
            closeDatabase(cn)
        End Try
        Return tbl
    End Function

    '   機能      : 図面番号（Dwg_No1 と Dwg_No2 を空白でつなぐ）
    Public Function strCatDWGNo(ByVal p_Rdr As Object) As String
        ' Trim removes the joining space when either number is empty.
        Return Trim(DECODE_Str(p_Rdr.Item("Dwg_No1")) & " " & DECODE_Str(p_Rdr.Item("Dwg_No2")))
    End Function

    '   機能      : 純正・汎用区分の表示（GENUINE_TYPE 1:○純正品 2:●汎用品）
    Public Function strGenuineType(ByVal p_Rdr As Object) As String
        ' NULL goes to 0 and, like any value other than 1 or 2, gives "".
        Select Case CInt(NULLToZERO(p_Rdr.Item("GENUINE_TYPE")))
            Case 1 : Return "○"
            Case 2 : Return "●"
        End Select
        Return ""
    End Function

    '   機能      : 船の引き渡し日（M_SHIP.SHIP_DELIV、無いときは最小日付）
    Public Function getShipDelivery() As Date
        Dim v As Object = getCMNDBScalar("SELECT SHIP_DELIV FROM M_SHIP WHERE COMPANY_ID={0} AND SHIP_ID={1};", glbCompanyID, glbAppInfo.SHIP_ID)
        ' No ship row or a NULL delivery date gives the minimum date.
        If v Is Nothing OrElse IsDBNull(v) Then Return GetMinDate()
        Return CDate(v)
    End Function

    '   機能      : 船の機器（M_EQUIPMENT）の機種モデル・機種区分・名称
    Public Function getEquipModel(ByVal p_EquipCode As Object) As String
        Return getEquipItem("EQUIP_MODEL", p_EquipCode)
    End Function

    Public Function getEquipType(ByVal p_EquipCode As Object) As String
        Return getEquipItem("EQUIP_TYPE", p_EquipCode)
    End Function

    ' OPEN～CLOSE の間に使う機器名の表
    Private prv_EquipName As Dictionary(Of String, String)

    '   機能      : 船の機器名
    '   パラメタ  : p_Mode (I/-) "OPEN":表を読む "GET":名称を返す "CLOSE":表を捨てる
    '               p_EquipCode (I/-) 機器コード（"GET" のとき）
    '               p_Rdr (I/-) 未使用（呼出元の引数の並び）
    Public Function getEquipNeme(ByVal p_Mode As String, ByVal p_EquipCode As Object, ByVal p_Rdr As Object) As String
        Select Case p_Mode
            Case "OPEN"
                prv_EquipName = loadCodeTable(glbCNN_CMNDB, "SELECT EQUIP_CODE, EQUIP_NAME FROM M_EQUIPMENT WHERE COMPANY_ID={0} AND SHIP_ID={1};", glbCompanyID, glbAppInfo.SHIP_ID)
            Case "GET"
                If prv_EquipName Is Nothing Then getEquipNeme("OPEN", "", Nothing)
                Dim code As String = DECODE_Str(p_EquipCode)
                If prv_EquipName.ContainsKey(code) Then Return prv_EquipName(code)
            Case "CLOSE"
                prv_EquipName = Nothing
        End Select
        Return ""
    End Function

    Private Function getEquipItem(ByVal p_Field As String, ByVal p_EquipCode As Object) As String
        ' p_Field is joined into the SQL as a column name; the codes are parameters, and no
        ' matching row gives "".
        Return DECODE_Str(getCMNDBScalar("SELECT " & p_Field & " FROM M_EQUIPMENT WHERE COMPANY_ID={0} AND SHIP_ID={1} AND EQUIP_CODE={2};", glbCompanyID, glbAppInfo.SHIP_ID, DECODE_Str(p_EquipCode)))
    End Function

    '   機能      : 発注場所（PO_Master）の名称
    Public Function getPO_NAME(ByVal p_ID As Object) As String
        ' A NULL id is sent as 0.
        Return DECODE_Str(getCMNDBScalar("SELECT PO_Name FROM PO_Master WHERE COMPANY_ID={0} AND PO_Master_ID={1};", glbCompanyID, CInt(NULLToZERO(p_ID))))
    End Function
    '   機能      : 船の第二コード・船番（M_SHIP2）
    Public Function getShipCode2(ByVal p_ShipCode As String) As String
        Return DECODE_Str(getCMNDBScalar("SELECT SHIP_CODE2 FROM M_SHIP2 WHERE COMPANY_ID={0} AND SHIP_CODE={1};", glbCompanyID, p_ShipCode))
    End Function

    Public Function getSHIPNO(ByVal p_ShipCode As String) As String
        Return DECODE_Str(getCMNDBScalar("SELECT SHIP_NO FROM M_SHIP2 WHERE COMPANY_ID={0} AND SHIP_CODE={1};", glbCompanyID, p_ShipCode))
    End Function

    '   機能      : 部品（PARTS_Master）の倉庫名と棚番
    '   パラメタ  : p_Conn (I/-) 呼出元の接続（読み込み中のため、ここでは別の接続で読む）
    '               p_ID   (I/-) PARTS_Master_ID
    '               p_StoresName (-/O) 倉庫名（STORES_Master.STORES_Name）
    '               p_StoresCode (-/O) 棚番（PARTS_Master.Stores_Code2）
    Public Sub getStoreItemFromPartsMaster(ByVal p_Conn As Object, ByVal p_ID As Object, ByRef p_StoresName As String, ByRef p_StoresCode As String)
        ' Both queries use the same parameter array and each opens its own connection through
        ' getDBScalar; p_Conn itself is not used here.
        Dim prm() As Object = {glbCompanyID, glbAppInfo.SHIP_ID, CInt(NULLToZERO(p_ID))}
        p_StoresCode = DECODE_Str(getDBScalar(glbCNN_SHPDB, "SELECT Stores_Code2 FROM PARTS_Master WHERE COMPANY_ID={0} AND SHIP_ID={1} AND PARTS_Master_ID={2};", prm))
        p_StoresName = DECODE_Str(getDBScalar(glbCNN_SHPDB, "SELECT STORES_Master.STORES_Name FROM PARTS_Master, STORES_Master " &
                                          "WHERE PARTS_Master.COMPANY_ID={0} AND PARTS_Master.SHIP_ID={1} AND PARTS_Master.PARTS_Master_ID={2} " &
                                          "AND STORES_Master.COMPANY_ID=PARTS_Master.COMPANY_ID AND STORES_Master.SHIP_ID=PARTS_Master.SHIP_ID " &
                                          "AND STORES_Master.STORES_Master_ID=PARTS_Master.Stores_Master_ID;", prm))
    End Sub

    '   機能      : 部品（PARTS_Master）の在庫数・単価（SQL 用の数値）
    '   パラメタ  : p_Kind (I/-) 0:ONHND 1:ONODR 2:REQD 3:Unit_Price
    '               p_EquipCode, p_PartsCode (I/-) 機器コード・品番コード
    Public Function getPartsMasterRecord(ByVal p_Kind As Integer, ByVal p_EquipCode As String, ByVal p_PartsCode As String) As String
        Dim fld() As String = {"ONHND", "ONODR", "REQD", "Unit_Price"}
        ' p_Kind indexes fld, so only 0 to 3 are valid; the part code is sent as a Long or a
        ' String to match the code column's type.
        Dim v As Object = getDBScalar(glbCNN_SHPDB, "SELECT " & fld(p_Kind) & " FROM PARTS_Master WHERE COMPANY_ID={0} AND SHIP_ID={1} AND Equip_Code={2} AND " & glbPartsCodeFieldName & "={3};",
                                      New Object() {glbCompanyID, glbAppInfo.SHIP_ID, p_EquipCode, If(glbPartsCodeType = PARTS_CODE_TYPE.NUMERIC, CObj(CLng(Val(p_PartsCode))), CObj(p_PartsCode))})
        ' NULL or no row goes to 0 and then "0"; a value of 12.5 comes back as "12.5".
        Return CStr(Val(DECODE_Str(NULLToZERO(v))))
    End Function
    '   機能      : 船の主機（メインエンジン）の機器コード
    '               M_EQUIPMENT の機器名が "MAIN ENGINE"、"M/E" または "主機" の機器（コード順の先頭）
    '   戻り値    : 機器コード（無いときは ""）
    Public Function getME_ECODE() As String
        ' Rows are read in EQUIP_CODE order; names are trimmed and upper-cased, so "main engine "
        ' also matches.
        Dim tbl As Dictionary(Of String, String) = loadCodeTable(glbCNN_CMNDB, "SELECT EQUIP_CODE, EQUIP_NAME FROM M_EQUIPMENT WHERE COMPANY_ID={0} AND SHIP_ID={1} ORDER BY EQUIP_CODE;", glbCompanyID, glbAppInfo.SHIP_ID)
        For Each kv As KeyValuePair(Of String, String) In tbl
            Select Case UCase(Trim(kv.Value))
                Case "MAIN ENGINE", "M/E", "主機"
                    Return kv.Key
            End Select
        Next
        Return ""
    End Function

    '   機能      : Excel が使えるか調べる（Excel.Application を作って閉じる）
    '   パラメタ  : p_Mode (I/-) 1: 使えないときメッセージを出す
    Public Function chkExcelObject(ByVal p_Mode As Integer) As Boolean
        Dim xls As Object = Nothing
        Try
            ' The late-bound instance is closed again at once; any failure to create it is logged
            ' and returns False, with a message box only when p_Mode is 1.
            xls = CreateObject("Excel.Application")
            xls.Quit()
            Return True
        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            If p_Mode = 1 Then
                glbMSG = setIfLangText("Excel is not available.", "Excel が使えません。")
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
            End If
            Return False
        Finally
            xls = Nothing
        End Try
    End Function
#End Region

#Region "起動時の処理"
    '   機能      : パスワードの暗号化／解除（BackupLib の mdlSub.Password_Func を使う）
    '   パラメタ  : p_Func (I/-) "SET":暗号化 "RESET":解除
    '               p_Password (I/-) パスワード
    Function Password_Func(ByVal p_Func As String, ByVal p_Password As String) As String
        Return BackupLib.mdlSub.Password_Func(p_Func, p_Password)
    End Function

    '   機能      : SPICS のオプション行（M_OPTION, SYSTEM_NO=2）が無い会社には既定の行を作る
    '               （言語 OPTION_FLAG12 は INI の言語、その他のフラグは 0）
    Public Sub optionChange()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' An existing row for the company is left unchanged; only a company with none gets the
        ' default row.
        If NULLToZERO(getCMNDBScalar("SELECT COUNT(*) FROM M_OPTION WHERE COMPANY_ID={0} AND SYSTEM_NO={1};", glbCompanyID, glbSYSTEM_NO)) > 0 Then
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Exit Sub
        End If

        Dim sql As String = "INSERT INTO M_OPTION (COMPANY_ID, SYSTEM_NO"
        Dim vals As String = ") VALUES ({0}, {1}"
        Dim prm As New List(Of Object) From {glbCompanyID, glbSYSTEM_NO}
        ' prm.Count is read before Add so each marker matches the value's index: the first pass
        ' adds ", OPTION_FLAG1" and ", {2}", the last ", OPTION_FLAG20" and ", {21}".
        For i As Integer = 1 To 20
            sql &= ", OPTION_FLAG" & i
            vals &= ", {" & prm.Count & "}"
            prm.Add(If(i = 12, CInt(glbAppInfo.LANG), 0))
        Next
        execCMNDB(sql & vals & ");", prm.ToArray)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    '   機能      : 後から追加したオプション OPTION_FLAG17（稼働数）が NULL の行を 0（使わない）にする
    Public Sub optionflag17Change()
        ' Only rows where the column is NULL are changed; a value already set is kept.
        execCMNDB("UPDATE M_OPTION SET OPTION_FLAG17={0} WHERE COMPANY_ID={1} AND SYSTEM_NO={2} AND OPTION_FLAG17 IS NULL;", 0, glbCompanyID, glbSYSTEM_NO)
    End Sub

    '   機能      : IHM のマスタ（M_IHM_Table: 表 A/B、M_IHM_Part: 区分 I/II/III）が空なら作る
    Public Sub CreateIHMMaster()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Rows are inserted only when the table has no rows at all; a table holding some rows is
        ' left as it is.
        If NULLToZERO(getCMNDBScalar("SELECT COUNT(*) FROM M_IHM_Table;")) = 0 Then
            For Each t As String() In New String()() {
                    New String() {"A", "Table A (Materials to be controlled)", "表A（規制物質）"},
                    New String() {"B", "Table B (Materials to be listed)", "表B（記載物質）"}}
                execCMNDB("INSERT INTO M_IHM_Table (TABLE_TYPE, DESCRIPTION, DESCRIPTION_J) VALUES ({0}, {1}, {2});", t(0), t(1), t(2))
            Next
        End If
        If NULLToZERO(getCMNDBScalar("SELECT COUNT(*) FROM M_IHM_Part;")) = 0 Then
            For Each t As String() In New String()() {
                    New String() {"I", "Part I (Materials contained in ship structure or equipment)", "パートI（船体構造・機器に含まれる有害物質）"},
                    New String() {"II", "Part II (Operationally generated wastes)", "パートII（運航中に発生する廃棄物）"},
                    New String() {"III", "Part III (Stores)", "パートIII（貯蔵品）"}}
                execCMNDB("INSERT INTO M_IHM_Part (PART_TYPE, DESCRIPTION, DESCRIPTION_J) VALUES ({0}, {1}, {2});", t(0), t(1), t(2))
            Next
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    '   機能      : PMS からの引き継ぎファイル（pms2spics.ini の [PMS2SPICS]）を glbPmsToSpics に読む
    '   パラメタ  : p_All  (I/-) True: すべての項目 False: 処理モードとパスワードだけ
    '               p_Path (I/-) ファイルのパス
    Public Sub readPmsToSpicsIni(ByVal p_All As Boolean, ByVal p_Path As String)
        Const SEC As String = "PMS2SPICS"

        ' A missing MODE reads as "" and is set to "0"; with p_All False only the mode and
        ' password are read.
        glbPmsToSpics.Mode = GetINIValue(SEC, "MODE", p_Path)
        If glbPmsToSpics.Mode = EMPTY Then glbPmsToSpics.Mode = "0"
        glbPmsToSpics.password = GetINIValue(SEC, "PASSWORD", p_Path)
        If Not p_All Then Exit Sub

        glbPmsToSpics.department = GetINIValue(SEC, "DEPARTMENT", p_Path)
        If glbPmsToSpics.department = EMPTY Then glbPmsToSpics.department = "0"
        glbPmsToSpics.wkdate = GetINIValue(SEC, "DATE", p_Path)
        glbPmsToSpics.dateFormat = GetINIValue(SEC, "DATEFORMAT", p_Path)
        glbPmsToSpics.maintenanceCode = GetINIValue(SEC, "MAINTENANCE_CODE", p_Path)
        glbPmsToSpics.item = GetINIValue(SEC, "ITEM", p_Path)
        glbPmsToSpics.initial = GetINIValue(SEC, "INITIAL", p_Path)
        glbPmsToSpics.csmd_new = GetINIValue(SEC, "CSMD_NEW", p_Path)
        glbPmsToSpics.csmd_list_id = GetINIValue(SEC, "CSMD_LIST_ID", p_Path)
    End Sub

    '   機能      : PMS の日付（書式 glbPmsToSpics.dateFormat、例 "y/m/d" "d/m/y" "m/d/y"）を
    '               SPICS の表示書式(glbAppOpt.strDATE_FMT)の文字列にする
    Public Sub changePMSToSpicsDateFmt()
        Dim fmt As String = LCase(Replace(DECODE_Str(glbPmsToSpics.dateFormat), " ", ""))
        ' The date is split on "/", "-" or "."; any count other than three leaves wkdate
        ' unchanged.
        Dim parts() As String = DECODE_Str(glbPmsToSpics.wkdate).Split("/"c, "-"c, "."c)
        If parts.Length <> 3 Then Exit Sub

        Dim y, m, d As Integer
        Dim order() As String = fmt.Split("/"c, "-"c, "."c)
        ' Only the first letter of each format part counts, so "yyyy/mm/dd" and "y/m/d" behave
        ' alike; a format that does not split into three parts is taken as year, month, day.
        If order.Length <> 3 Then order = New String() {"y", "m", "d"}
        For i As Integer = 0 To 2
            Select Case Left(order(i), 1)
                Case "y" : y = CInt(Val(parts(i)))
                Case "m" : m = CInt(Val(parts(i)))
                Case "d" : d = CInt(Val(parts(i)))
            End Select
        Next
        ' A year below 100 has 2000 added; an impossible month or day makes the Date constructor
        ' throw.
        If y < 100 Then y += 2000
        glbPmsToSpics.wkdate = convDateStr(New Date(y, m, d))
    End Sub
#End Region

End Module
