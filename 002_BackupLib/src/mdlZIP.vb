Imports System.IO

''' <summary>
''' Creates and extracts ZIP archives with DotNetZip using Shift-JIS entry names. Failures are shown
''' through gclsMessageBox and reported to the caller as False, and byte progress is forwarded to
''' glbDlg.
''' </summary>
Module mdlZIP

    ''' <summary>
    ''' Selects which progress bar the handlers update: 2 drives ProgressBarB while saving and 3
    ''' drives ProgressBarR while extracting. Any other value updates no bar.
    ''' </summary>
    Public glbZIPFromForm As Integer
    ''' <summary>
    ''' Shared archive for CreateZip2 and CreateZip3, used in the order initZIP, then those calls,
    ''' then releaseZIP. Entries accumulate, so each Save writes everything added since initZIP.
    ''' Without initZIP the calls hit a null reference, which is caught, shown and returned as
    ''' False.
    ''' </summary>
    Public m_zip As Ionic.Zip.ZipFile

    '   機能      : 新規ZIPを作る
    '   パラメ - タ  : targetFile(I / -)    圧縮したいファイル
    '               ZipFile ( I / O )    ZipFile
    '               pFlag ( I / O )    1  :  フォルダ 
    '   戻り値    : なし
    '   備考      : なし
    Function CreateZip(ByVal targetFolderFile As String, _
                           ByVal ZipFile As String, ByVal pFlag As Integer) As Boolean


        Try
            ' Uses its own archive, disposed by Using, independent of m_zip.
            Using zip As New Ionic.Zip.ZipFile(System.Text.Encoding.GetEncoding("shift_jis"))
                'ファイル解凍または圧縮の実行状況の変化の時に発生するイベントを追加
                AddHandler zip.SaveProgress, AddressOf zip_SaveProgress

                ' All entries go to the archive root. 0 adds one file or folder, 1 adds a whole
                ' folder tree, and 2 and 3 add only files directly in the folder. Any other value
                ' saves an empty archive.
                Select Case pFlag
                    Case 0
                        zip.AddItem(targetFolderFile, "")
                    Case 1
                        zip.AddDirectory(targetFolderFile, "")
                    Case 2
                        Dim files As String() = Directory.GetFiles(targetFolderFile, "*.mdb")
                        zip.AddFiles(files, "")
                    Case 3
                        Dim files As String() = Directory.GetFiles(targetFolderFile, "*.*")
                        zip.AddFiles(files, "")
                End Select

                zip.Save(ZipFile)

            End Using

        Catch ex As Exception
            ' The message includes the full exception text; the caller only receives False.
            glbMSG = ex.ToString & vbCrLf
            glbMSG = glbMSG & setIfLangText("Failed in making the data compressed file.", "圧縮ファイルの作成に失敗しました。")
            gclsMessageBox.Show(glbMSG, glbAPPTITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, -1)
            Return False
        End Try

        Return True

    End Function


    ''' <summary>
    ''' Returns early if the archive already exists, so a second call keeps the entries added so
    ''' far.
    ''' </summary>
    Sub initZIP()
        If Not m_zip Is Nothing Then
            Exit Sub
        End If

        m_zip = New Ionic.Zip.ZipFile(System.Text.Encoding.GetEncoding("shift_jis"))
        AddHandler m_zip.SaveProgress, AddressOf zip_SaveProgress

    End Sub

    ''' <summary>
    ''' Disposes the shared archive and sets it to Nothing, so the next initZIP starts an empty
    ''' archive.
    ''' </summary>
    Sub releaseZIP()
        If m_zip Is Nothing Then
            Exit Sub
        End If

        'ファイル解凍または圧縮の実行状況の変化の時に発生するイベントを消す
        RemoveHandler m_zip.SaveProgress, AddressOf zip_SaveProgress

        m_zip.Dispose()
        m_zip = Nothing
    End Sub

    '会社コードフォルダバックアップ用
    Function CreateZip2(ByVal targetFolder As String, _
                        targetFile As String, _
                           ByVal ZipFile As String) As Boolean


        Try
            '対象ファイルを取得
            Dim files As String() = Directory.GetFiles(targetFolder, targetFile)

            m_zip.AddFiles(files, "")
            m_zip.Save(ZipFile)

        Catch ex As Exception
            ' Unlike CreateZip, only ex.Message is shown here.
            glbMSG = ex.Message & vbCrLf
            glbMSG = glbMSG & setIfLangText("Failed in making the data compressed file.", "圧縮ファイルの作成に失敗しました。")
            gclsMessageBox.Show(glbMSG, glbAPPTITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, -1)
            Return False
        End Try

        Return True

    End Function

    '会社コードフォルダバックアップ用3
    Function CreateZip3(ByVal targetFile As String, _
                        ByVal targetFolder As String, _
                        ByVal companyF As String, _
                           ByVal ZipFile As String) As Boolean


        Try
            ' The explicit directory entry makes companyF exist in the archive even when no file
            ' matches. AddSelectedFiles then takes targetFile as selection criteria, recurses the
            ' subfolders of targetFolder and places the files under companyF.
            m_zip.AddDirectoryByName(companyF)
            m_zip.AddSelectedFiles(targetFile, targetFolder, companyF, True)


            m_zip.Save(ZipFile)

        Catch ex As Exception
            glbMSG = ex.Message & vbCrLf
            glbMSG = glbMSG & setIfLangText("Failed in making the data compressed file.", "圧縮ファイルの作成に失敗しました。")
            gclsMessageBox.Show(glbMSG, glbAPPTITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, -1)
            Return False
        End Try

        Return True

    End Function

    Function GetZip(ByVal ZipFile As String, ByVal targetFolderFile As String) As Boolean
        Try
            ' Names are read as Shift-JIS to match how these routines create archives, and
            ' existing files are overwritten without prompting.
            Using zip As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(ZipFile, New Ionic.Zip.ReadOptions With {.Encoding = System.Text.Encoding.GetEncoding("shift_jis")})
                'ファイル解凍または圧縮の実行状況の変化の時に発生するイベントを追加
                AddHandler zip.ExtractProgress, AddressOf zip_ExtractProgress

                '解凍先がすべて指定フォルダ内に収まることを確認する
                Dim baseDir As String = Path.GetFullPath(targetFolderFile)
                ' The trailing separator stops C:\out from accepting paths under C:\out2.
                If Not baseDir.EndsWith(Path.DirectorySeparatorChar.ToString) Then
                    baseDir = baseDir & Path.DirectorySeparatorChar
                End If
                ' Every entry is checked before anything is extracted. An entry "..\x.txt" with
                ' target C:\out resolves to C:\x.txt, fails the case-insensitive prefix test and
                ' throws, so no file is written.
                For Each entry As Ionic.Zip.ZipEntry In zip
                    Dim destPath As String = Path.GetFullPath(Path.Combine(baseDir, entry.FileName))
                    If Not destPath.StartsWith(baseDir, System.StringComparison.OrdinalIgnoreCase) Then
                        Throw New IOException("Invalid entry path in archive: " & entry.FileName)
                    End If
                Next

                'Zip ファイル内の全ファイルを指定フォルダに解凍する
                zip.ExtractAll(targetFolderFile, Ionic.Zip.ExtractExistingFileAction.OverwriteSilently)
            End Using
        Catch ex As Exception
            glbMSG = ex.ToString & vbCrLf
            glbMSG = glbMSG & setIfLangText("Failed in the decompression in the data compressed file.", "圧縮ファイルの解凍に失敗しました。")
            gclsMessageBox.Show(glbMSG, glbAPPTITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, -1)
            Return False
        End Try

        Return True
    End Function


    ''' <summary>
    ''' Only EntryBytesRead with glbZIPFromForm 2 updates ProgressBarB; the other listed events and
    ''' any unlisted event do nothing. Maximum is reassigned on each event because the total can
    ''' change between events.
    ''' </summary>
    Private Sub zip_SaveProgress(ByVal sender As Object, ByVal e As Ionic.Zip.SaveProgressEventArgs)
        Select Case CType(e, Ionic.Zip.ZipProgressEventArgs).EventType
            Case Ionic.Zip.ZipProgressEventType.Saving_Started, Ionic.Zip.ZipProgressEventType.Saving_BeforeWriteEntry _
       , Ionic.Zip.ZipProgressEventType.Saving_AfterWriteEntry, Ionic.Zip.ZipProgressEventType.Saving_Completed _
       , Ionic.Zip.ZipProgressEventType.Saving_AfterSaveTempArchive, Ionic.Zip.ZipProgressEventType.Saving_BeforeRenameTempArchive _
       , Ionic.Zip.ZipProgressEventType.Saving_AfterRenameTempArchive, Ionic.Zip.ZipProgressEventType.Saving_AfterCompileSelfExtractor

            Case Ionic.Zip.ZipProgressEventType.Saving_EntryBytesRead

                Select Case glbZIPFromForm
                    Case 2
                        If Not glbDlg Is Nothing Then
                            glbDlg.ProgressBarB.Maximum = ScaleProgress(CType(e, Ionic.Zip.ZipProgressEventArgs).TotalBytesToTransfer, CType(e, Ionic.Zip.ZipProgressEventArgs).TotalBytesToTransfer)
                            glbDlg.ProgressBarB.Value = ScaleProgress(CType(e, Ionic.Zip.ZipProgressEventArgs).BytesTransferred, CType(e, Ionic.Zip.ZipProgressEventArgs).TotalBytesToTransfer)
                        End If
                End Select

            Case Else
                Exit Sub
        End Select
    End Sub
    ''' <summary>
    ''' Mirrors the save handler for extraction: only EntryBytesWritten with glbZIPFromForm 3
    ''' updates ProgressBarR.
    ''' </summary>
    Private Sub zip_ExtractProgress(ByVal sender As Object, ByVal e As Ionic.Zip.ExtractProgressEventArgs)
        Select Case CType(e, Ionic.Zip.ZipProgressEventArgs).EventType
            Case Ionic.Zip.ZipProgressEventType.Extracting_BeforeExtractEntry, Ionic.Zip.ZipProgressEventType.Extracting_AfterExtractEntry, Ionic.Zip.ZipProgressEventType.Extracting_ExtractEntryWouldOverwrite

            Case Ionic.Zip.ZipProgressEventType.Extracting_EntryBytesWritten

                Select Case glbZIPFromForm
                    Case 3
                        If Not glbDlg Is Nothing Then
                            glbDlg.ProgressBarR.Maximum = ScaleProgress(CType(e, Ionic.Zip.ZipProgressEventArgs).TotalBytesToTransfer, CType(e, Ionic.Zip.ZipProgressEventArgs).TotalBytesToTransfer)
                            glbDlg.ProgressBarR.Value = ScaleProgress(CType(e, Ionic.Zip.ZipProgressEventArgs).BytesTransferred, CType(e, Ionic.Zip.ZipProgressEventArgs).TotalBytesToTransfer)
                        End If
                End Select

            Case Else
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Divides both value and total by one shared factor so they fit an Integer progress bar. For a
    ''' total of 5,000,000,000 the factor is 5,000,000,000 \ 2,147,483,647 + 1 = 3, giving a maximum
    ''' of 1,666,666,666 and mapping 3,000,000,000 to 1,000,000,000. Totals up to Integer.MaxValue,
    ''' including 0, use factor 1.
    ''' </summary>
    Private Function ScaleProgress(ByVal value As Long, ByVal total As Long) As Integer
        Return CInt(value \ (total \ Integer.MaxValue + 1))
    End Function

End Module
