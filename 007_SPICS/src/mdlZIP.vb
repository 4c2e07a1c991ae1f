' Wraps DotNetZip to pack a file or folder into a zip archive and to unpack an archive into a
' folder. Both directions use Shift_JIS for entry names, so archives written by CreateZip read
' back with the same names in GetZip. Each function returns True on success. On any exception it
' logs the error, puts the exception text plus a user message into glbMSG, shows a warning box and
' returns False, so callers need only check the result. A progress handler is attached to each
' archive object for the duration of its Using block.
Imports Ionic.Zip
Imports log4net


Module mdlZIP

#Region "Constants, member variables, enums"
    ''' <summary> log4net </summary>
    Private ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' Shared with the rest of the program; in this module it is only read, by the progress
    ''' handlers.
    ''' </summary>
    Public glbZIPFromForm As Integer
#End Region

    '*******************************************************************************
    '   Zipファイル作成サブルーチン
    '   機能
    '       targetFolderFileのフォルダもしくはファイルをZipFileに圧縮して保存する
    '
    '   パラメータ
    '         targetFolderFile - (I ) 圧縮するフォルダもしくはファイル
    '         ZipFile          - (I ) 作成するZipファイル
    '         pFlag            - (I ) 圧縮タイプ（0:ファイル 1:フォルダ）
    '
    '   戻り値
    '       True : 正常終了
    '       False: 異常終了
    '*******************************************************************************
    Public Function CreateZip(ByVal targetFolderFile As String, ByVal ZipFile As String,
                              ByVal pFlag As Integer) As Boolean
#If DEBUG Then
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
#End If

        Try

            ' The encoding applies to entry names, and Using disposes the archive even when Save
            ' throws.
            Using zip As New Ionic.Zip.ZipFile(System.Text.Encoding.GetEncoding("shift_jis"))

                '進捗時のイベントハンドラを追加
                AddHandler zip.SaveProgress, AddressOf zip_SaveProgress

                ' With 0 the single item goes at the archive root, with 1 the folder's contents go
                ' at the root without the folder itself, and any other value adds nothing, so Save
                ' writes an archive with no entries.
                Select Case pFlag
                    Case 0
                        zip.AddItem(targetFolderFile, "")
                    Case 1
                        zip.AddDirectory(targetFolderFile, "")
                End Select

                '保存先ZIPファイルを作成
                zip.Save(ZipFile)
                '解放
            End Using

        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
            '例外が発生した時の処理
            glbMSG = ex.ToString & vbCrLf
            glbMSG &= setIfLangText("Failed in making the data compressed file.", "圧縮ファイルの作成に失敗しました。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
#If DEBUG Then
            log.DebugFormat("[TRACE] Return {0} : {1}", eFRET.ERR, System.Reflection.MethodBase.GetCurrentMethod().Name)
#End If
            ' The warning box has already been shown here, so the caller should not report the
            ' failure again.
            Return False
        End Try

#If DEBUG Then
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
#End If
        Return True

    End Function


    '*******************************************************************************
    '   Zip解凍関数
    '   機能
    '       ZipFileをExtractFolderFileに解凍する
    '
    '   パラメータ
    '         ZipFile          - (I ) 展開するZipファイル
    '         targetFolderFile - (I ) 展開したファイルを格納するフォルダ
    '
    '   戻り値
    '       True : 正常終了
    '       False: 異常終了
    '*******************************************************************************
    Public Function GetZip(ByVal ZipFile As String, ByVal targetFolderFile As String) As Boolean
#If DEBUG Then
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
#End If

        Try
            ' The same Shift_JIS encoding as CreateZip is needed, or non-ASCII entry names decode
            ' into different file names.
            Using zip As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(ZipFile, New Ionic.Zip.ReadOptions With {.Encoding = System.Text.Encoding.GetEncoding("shift_jis")})
                '進捗時のイベントハンドラを追加
                AddHandler zip.ExtractProgress, AddressOf zip_ExtractProgress

                ' Files already in the target folder with the same names are replaced without any
                ' prompt or event to the user.
                zip.ExtractAll(targetFolderFile, ExtractExistingFileAction.OverwriteSilently)
            End Using

        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
            '例外が発生した時の処理
            glbMSG = ex.ToString & vbCrLf
            glbMSG &= setIfLangText("Failed in the decompression in the data compressed file.", "圧縮ファイルの解凍に失敗しました。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
#If DEBUG Then
            log.DebugFormat("[TRACE] Return {0} : {1}", eFRET.ERR, System.Reflection.MethodBase.GetCurrentMethod().Name)
#End If
            Return False
        End Try

#If DEBUG Then
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
#End If
        Return True

    End Function


    '/*******************************************************************************
    '*   zip書込み・進捗結果
    '*   機能
    '*		ZIP書込み・進捗結果を表示する。
    '*******************************************************************************/
    Private Sub zip_SaveProgress(ByVal sender As Object, ByVal e As Ionic.Zip.SaveProgressEventArgs)
#If DEBUG Then
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
#End If

        ' DotNetZip raises this during Save once for each stage, and repeatedly per entry for
        ' Saving_EntryBytesRead as bytes are read.
        Select Case e.EventType
            Case ZipProgressEventType.Saving_EntryBytesRead
                Dim val = glbZIPFromForm
            Case ZipProgressEventType.Saving_Started
            Case ZipProgressEventType.Saving_BeforeWriteEntry
            Case ZipProgressEventType.Saving_AfterWriteEntry
            Case ZipProgressEventType.Saving_Completed
            Case ZipProgressEventType.Saving_AfterSaveTempArchive
            Case ZipProgressEventType.Saving_BeforeRenameTempArchive
            Case ZipProgressEventType.Saving_AfterRenameTempArchive
            Case ZipProgressEventType.Saving_AfterCompileSelfExtractor
        End Select

#If DEBUG Then
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
#End If
    End Sub

    '/*******************************************************************************
    '*   zip解凍・進捗結果
    '*   機能
    '*		ZIP解凍・進捗結果を表示する。
    '*******************************************************************************/
    Private Sub zip_ExtractProgress(ByVal sender As Object, ByVal e As Ionic.Zip.ExtractProgressEventArgs)
#If DEBUG Then
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
#End If

        ' DotNetZip raises this during ExtractAll for each entry, and repeatedly for
        ' Extracting_EntryBytesWritten as data is written.
        Select Case e.EventType
            Case ZipProgressEventType.Extracting_EntryBytesWritten
                Dim val = glbZIPFromForm

            Case ZipProgressEventType.Extracting_BeforeExtractEntry
            Case ZipProgressEventType.Extracting_AfterExtractEntry
            Case ZipProgressEventType.Extracting_ExtractEntryWouldOverwrite
        End Select

#If DEBUG Then
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
#End If
    End Sub


End Module
