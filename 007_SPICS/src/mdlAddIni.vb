Option Explicit On
Option Strict On

Imports log4net


''' <summary>
''' Copies default entries from AddINI.ini in the program's startup folder into a target INI file,
''' adding only the keys the target lacks.
''' </summary>
Module mdlAddIni

    ''' <summary>
    ''' The String arguments named lpReturnedString are buffers pre-filled with null characters; the
    ''' code splits them on nulls after each call to read back what the API wrote.
    ''' </summary>
    Public Declare Auto Function GetPrivateProfileSectionNames Lib "kernel32" _
                                Alias "GetPrivateProfileSectionNames" (ByVal lpReturnedString As String, _
                                                                   ByVal nSize As UInteger, _
                                                                   ByVal lpFileName As String) As UInteger
    Public Declare Auto Function GetPrivateProfileSection Lib "kernel32" _
                                Alias "GetPrivateProfileSection" (ByVal lpApplicationName As String, _
                                                                   ByVal lpReturnedString As String, _
                                                                   ByVal nSize As UInteger, _
                                                                   ByVal lpFileName As String) As UInteger
    ''' <summary>
    ''' The logger is named after this module's type, so its entries can be told apart from other
    ''' modules' logs.
    ''' </summary>
    Private ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' Nothing is returned, and failures are only logged, so callers cannot tell whether the merge
    ''' finished.
    ''' </summary>
    Public Sub AddDefaultIni(ByVal strIniFilePath As String, ByVal strIniFileName As String)
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' The defaults file is always looked up beside the executable, whatever target folder is
        ' passed in.
        Dim strAddIniFilePath As String = System.Windows.Forms.Application.StartupPath & "\AddINI.ini"
        Dim strIniFilePathName As String = strIniFilePath & "\" & strIniFileName
        '■セクション名、キー名保存用
        Dim strSectionNames As New String(CChar(vbNullChar), 5120)
        Dim strValue As String
        Dim strKey As String

        Dim wIndex As Integer
        Try
            ' Without the defaults file nothing is added.
            If System.IO.File.Exists(strAddIniFilePath) = True Then
                ' The API's returned count is ignored; the section names are read from the
                ' buffer's contents instead.
                GetPrivateProfileSectionNames(strSectionNames, Convert.ToUInt32(strSectionNames.Length), strAddIniFilePath)
                ' The API fills the buffer with names separated by nulls and pads the rest with
                ' nulls, so dropping empty entries leaves only the section names. A list longer
                ' than 5120 characters is cut off.
                Dim wSectionNames As String() = strSectionNames.Split(CType(vbNullChar, Char()), StringSplitOptions.RemoveEmptyEntries)
                If wSectionNames.Length <> 0 Then
                    For Each wSectionName As String In wSectionNames
                        ' A fresh buffer for each section keeps the previous section's entries
                        ' out.
                        Dim strKeyValues As New String(CChar(vbNullChar), 5120)
                        'セクション内の情報を取得
                        GetPrivateProfileSection(wSectionName, strKeyValues, Convert.ToUInt32(strKeyValues.Length), strAddIniFilePath)
                        Dim wKeyValues As String() = strKeyValues.Split(CType(vbNullChar, Char()), StringSplitOptions.RemoveEmptyEntries)
                        For Each wKeyValue As String In wKeyValues
                            'キー名取得
                            wIndex = wKeyValue.IndexOf("=")
                            ' The key ends at the first "=", and everything after it is the value,
                            ' so "a=b=c" gives key "a" and value "b=c".
                            strKey = wKeyValue.Substring(0, wIndex)
                            '値取得
                            strValue = wKeyValue.Substring(wIndex + 1)
                            'INIにValueが登録されているか確認
                            If GetINIValue(wSectionName, strKey, strIniFilePathName) = "" Then
                                'されていない場合、値を追記
                                log.WarnFormat("[Warn] ini info added : [{0}]{1}={2}", wSectionName, strKey, strValue)
                                ' Writes go only to the target file. The defaults file is read but
                                ' never changed, and a key is written whenever GetINIValue returns
                                ' an empty string for it.
                                SetINIValue(wSectionName, strKey, strValue, strIniFilePathName)
                            End If
                        Next
                    Next
                End If
            End If
        Catch ex As Exception
            ' Any exception ends the whole merge. Entries already written stay in the target, and
            ' later ones are skipped.
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
            ' Logs return code 1 for the failure path; the normal path reaches the END trace
            ' instead.
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return
        End Try
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

End Module
