' Copies one company record from a source master database into the target company table and keeps
' the resulting company ID in a field. Create_CompanyREC chooses the source file by which .mdb
' exists under InPath and reads its first company row. It then opens the target, which is either a
' local Access file copied from a template or a named server connection, depending on g_DBType. If
' a row with the same company name exists it updates that row's currency fields; otherwise it
' inserts a new row using a code taken from the source, an input box or an INI file. InPath and
' OutPath must be set before the call.
Option Strict Off
Option Explicit On

Imports System.IO
Imports FarPoint.Win.Spread

Partial Public Class clsDBConv
    '---------------------------------------------------------------------------------------
    'イベント宣言
    '---------------------------------------------------------------------------------------
    Public Event Response As ResponseEventHandler

    '---------------------------------------------------------------------------------------
    'プロパティ
    '---------------------------------------------------------------------------------------
    Dim m_BOOK As FpSpread
    Dim m_TCOL As Integer = 0
    Dim m_TROW As Integer = 0
    Dim m_CONVF As Boolean = False
    ''' <summary>
    ''' Holds the target COMPANY_ID found or created by Create_CompanyREC; it stays 0 when neither
    ''' the lookup nor the insert yields an ID.
    ''' </summary>
    Dim m_COMPANYID As Integer
    Public Property InPath As String
        Get
            InPath = m_InPath
        End Get
        Set(ByVal Value As String)
            m_InPath = Value
        End Set
    End Property
    Dim m_InPath As String
    Public Property OutPath As String
        Get
            OutPath = m_OutPath
        End Get
        Set(ByVal Value As String)
            m_OutPath = Value
        End Set
    End Property
    Dim m_OutPath As String

    Public Function Create_CompanyREC() As Boolean
        Dim strCONN As String
        Dim con As Object = Nothing
        Dim cmd As Object = Nothing

        Dim dr As Object
        Dim blnFlag As Boolean = True
        Dim strSQL As String
        Dim strCUR As String
        Dim strCODE As String
        Dim strNAME As String
        Dim strFORMAT As String
        Dim strEXPD As Date
        Dim Flag As Boolean
        strCODE = ""
        strNAME = ""
        strCUR = ""
        strFORMAT = ""
        Flag = False
        'SPICSマスタに会社テーブルがあるか確認。
        If File.Exists(m_InPath & "\SPICS_Common.mdb") Then
            ' SPICS_Common.mdb is checked first, so if both files exist it wins; Flag False means
            ' the source has no company code column.
            strCONN = setStrConn(m_InPath & "\SPICS_Common.mdb", 0)
            Flag = False
        ElseIf File.Exists(m_InPath & "\ADMAXC_DB.mdb") Then
            strCONN = setStrConn(m_InPath & "\ADMAXC_DB.mdb", 0)
            ' Flag True means the source already uses the M_COMPANY layout, so its COMPANY_CODE is
            ' carried over.
            Flag = True

        Else
            ' With neither file present the target is never touched.
            Return False
        End If

        '会社マスタ取得
        con = openDatabaseOLEDB(strCONN)
        Try
        setCommandObjOLEDB(cmd, con, "")
        'SPICSマスタの会社情報取得
        If Flag = True Then
            strSQL = "SELECT * FROM M_COMPANY;"
        Else
            strSQL = "SELECT * FROM COMPANY_Master;"
        End If
        setCommandObjOLEDB(cmd, Nothing, strSQL)
        dr = setDataReaderOLEDB(cmd)
        ' Only the first row is used; with no rows the strings stay empty and strEXPD keeps the
        ' default Date value.
        If dr.Read Then
            strNAME = dr.Item("COMPANY_NAME")
            strEXPD = dr.Item("EXPIRE_DATE")
            strCUR = DECODE_Str(dr.Item("CURRENCY"), 0)
            If Flag Then
                strCODE = dr.Item("COMPANY_CODE")
            End If
            ' When g_SYSMODE is off, an empty CURRENCY_FORMAT is written to the target.
            If g_SYSMODE Then
                strFORMAT = dr.Item("CURRENCY_FORMAT")
            End If
        End If
        Finally
            If dr IsNot Nothing Then closeDataReaderOLEDB(dr)
            closeDatabaseOLEDB(con)
            subDispose(cmd)
        End Try
        '会社マスタに登録
        If g_DBType = 0 Then
            ' An existing target file is kept; the template is copied only when the file is
            ' absent.
            If Not File.Exists(m_OutPath & "\ADMAXC_DB.mdb") Then
                File.Copy(Application.StartupPath & "\Template\ADMAXC_DB.mdb", m_OutPath & "\ADMAXC_DB.mdb")
            End If
            strCONN = setStrConn(m_OutPath & "\ADMAXC_DB.mdb", 0)
        Else
            strCONN = setStrConn("ADMAX_DB", 1)
        End If
        con = openDatabase(strCONN)
        setCommandObj(cmd, con, "")
        Try
            '会社コードが既に登録されているかを確認する
            strSQL = "SELECT * FROM M_COMPANY WHERE COMPANY_NAME='" & QuoteSqlText(strNAME) & "';"
            setCommandObj(cmd, Nothing, strSQL)
            ' The lookup matches on name, not code; a missing row converts to 0, which selects the
            ' insert branch below.
            m_COMPANYID = NULLToZERO(cmd.ExecuteScalar)

            If m_COMPANYID = 0 Then '会社コードが未取得である場合

                While True
                    If g_RUNType = 0 Then
                        '会社コードの入力を求める
                        If strCODE = "" Then
                            ' The prompt appears only when no code came from the source; a source
                            ' code longer than 10 characters is cleared at the loop end and then
                            ' prompted for.
                            strCODE = InputBox("会社(" & strNAME & ")を登録します。" & vbCrLf & _
                                                "会社コードを１０文字以内で入力してください。" & vbCrLf & vbCrLf & _
                                               "*会社コードはアカウントが所属する会社を特定するために使用します。", _
                                               "会社登録", strCODE)
                        End If
                    Else
                        ' In non-interactive mode the code comes from the INI file; one that is
                        ' too long ends the method with False after the message.
                        strCODE = GetINIValue("COMPANY", "CODE", Application.StartupPath & "\DBConvINST.ini")
                    End If
                    ' An empty or cancelled code leaves through Exit Try with False, and nothing
                    ' is inserted.
                    If strCODE = "" Then
                        blnFlag = False
                        Exit Try
                    End If
                    If strCODE.Length <= 10 Then
                        Exit While
                    Else
                        MessageBox.Show("会社コードは１０文字以内で入力してください。", "会社コード入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        If g_RUNType <> 0 Then
                            blnFlag = False
                            Exit Try
                        End If
                        strCODE = ""
                    End If
                End While
                '登録
                If g_DBType = 0 Then
                    ' Only the Access form brackets CURRENCY; the server form leaves the column
                    ' name bare.
                    strSQL = "INSERT INTO M_COMPANY (COMPANY_CODE, COMPANY_NAME, [CURRENCY], CURRENCY_FORMAT, EXPIRE_DATE) "
                Else
                    strSQL = "INSERT INTO M_COMPANY (COMPANY_CODE, COMPANY_NAME, CURRENCY, CURRENCY_FORMAT, EXPIRE_DATE) "
                End If

                strSQL = strSQL & "VALUES ('" & QuoteSqlText(strCODE) & "', "
                strSQL = strSQL & "'" & QuoteSqlText(strNAME) & "', "
                strSQL = strSQL & "'" & QuoteSqlText(strCUR) & "', "
                strSQL = strSQL & "'" & QuoteSqlText(strFORMAT) & "', "
                If g_DBType = 0 Then
                    ' Access needs a date literal inside # marks, while the server form quotes the
                    ' yyyy/MM/dd text.
                    strSQL = strSQL & "#" & Format(strEXPD, "yyyy/MM/dd") & "#);"
                Else
                    strSQL = strSQL & "'" & Format(strEXPD, "yyyy/MM/dd") & "');"
                End If
                setCommandObj(cmd, Nothing, strSQL)
                cmd.ExecuteNonQuery()

                ' The new ID is read back by code because the insert supplies no COMPANY_ID.
                strSQL = "SELECT COMPANY_ID FROM M_COMPANY WHERE COMPANY_CODE='" & QuoteSqlText(strCODE) & "';"
                setCommandObj(cmd, Nothing, strSQL)
                m_COMPANYID = NULLToZERO(cmd.ExecuteScalar)
            Else
                'UPDATE
                strSQL = "UPDATE M_COMPANY SET "
                If g_DBType = 0 Then
                    strSQL = strSQL & "[CURRENCY]='" & QuoteSqlText(strCUR) & "', "
                Else
                    strSQL = strSQL & "CURRENCY='" & QuoteSqlText(strCUR) & "', "
                End If
                strSQL = strSQL & "CURRENCY_FORMAT='" & QuoteSqlText(strFORMAT) & "' "
                strSQL = strSQL & "WHERE COMPANY_ID=" & m_COMPANYID & ";"
                setCommandObj(cmd, Nothing, strSQL)
                cmd.ExecuteNonQuery()
            End If

        Catch ex As Exception
            ' Any failure is swallowed and reported only as False; the connection is still closed
            ' below.
            blnFlag = False
        End Try
        closeDatabase(con)
        subDispose(cmd)
        Return blnFlag
    End Function

    'SQL文字列リテラル用にエスケープする
    Private Function QuoteSqlText(ByVal strValue As String) As String
        If strValue Is Nothing Then Return ""
        ' Backslashes are doubled only when g_DBType is nonzero, while quotes are always doubled,
        ' so it's becomes it''s; Nothing gives an empty string.
        If g_DBType <> 0 Then strValue = strValue.Replace("\", "\\")
        Return strValue.Replace("'", "''")
    End Function
End Class
