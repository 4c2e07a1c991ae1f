''' <summary>
''' A two-tab dialog that backs up the application's databases into one timestamped ZIP in a chosen
''' folder, and restores them from such a ZIP. The chosen folder is stored in the INI under
''' PATH/BACKUP, and the folder fields on the two tabs are kept pointing at the same place. When
''' glbDBTYPE is 0, the .mdb files are compacted and zipped straight from glbDBPATH, together with
''' per-company file folders. Otherwise, per-system MySQL backup routines fill a Temp folder under
''' glbINIPATH, Backup_info.txt is added to it, and that folder is zipped. A restore extracts the
''' archive into the same Temp folder. It then runs one pair of per-system restore routines, copies
''' file folders back under glbDBPATH, calls subDeleteFile on Temp and restarts the application.
''' glbZIPFromForm is set to 2 before backup zipping and to 3 before extraction.
''' </summary>
Public Class dlgBackupRestore

    ''' <summary>
    ''' Only when glbLANG is 1 are the designer captions replaced with Japanese text through
    ''' setJText. The two path boxes get an empty text and the only non-zero last argument, because
    ''' Load fills them afterwards.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        If glbLANG = 1 Then
            setJText(Me, "データベースのバックアップと復旧", True, 0.0F)
            setJText(Me.tabBR.TabPages(0), "データベース バックアップ", True, 0.0F)
            setJText(Me.tabBR.TabPages(1), "データベース 復旧", True, 0.0F)
            setJText(Me.lblBackup, "バックアップの保存場所", True, 0.0F)
            setJText(Me.txtBackupPath, "", True, 0.5F)
            setJText(Me.btnBrowsB, "参照", True, 0.0F)
            setJText(Me.btnStartB, "バックアップ", True, 0.0F)
            setJText(Me.btnCloseB, "閉じる", True, 0.0F)
            setJText(Me.lblNoteR, "[参照]ボタンをクリックして復旧ファイルをを選択してください。", True, 0.0F)
            setJText(Me.lblRestore, "復旧ファイルの保存場所", True, 0.0F)
            setJText(Me.txtRestorePath, "", True, 0.5F)
            setJText(Me.btnBrowsR, "参照", True, 0.0F)
            setJText(Me.btnStartR, "復旧", True, 0.0F)
            setJText(Me.btnCloseR, "閉じる", True, 0.0F)
        End If
    End Sub

    ''' <summary>
    ''' The folder from the last backup or restore, as saved in the INI, is used when there is one;
    ''' otherwise My Documents is used. The restore file name starts empty. The joined path in
    ''' btnStartR_Click then names a folder, File.Exists returns False for it, and a restore cannot
    ''' begin until a file is picked. The fast-mode box on the backup tab is shown only when glbHQS
    ''' is non-zero.
    ''' </summary>
    Private Sub frmBackupRestore_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.txtBackupPath.Text = GetINIValue("PATH", "BACKUP", My.Computer.FileSystem.SpecialDirectories.MyDocuments)

        Me.txtRestorePath.Text = Me.txtBackupPath.Text
        Me.txtRestoreFile.Text = ""

        If glbHQS = 0 Then
            Me.checkFastMode.Visible = False
        Else
            Me.checkFastMode.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' The form disposes itself once it is closed, so a caller must create a new dlgBackupRestore
    ''' each time it shows the dialog.
    ''' </summary>
    Private Sub dlgBackupRestore_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Both Close buttons report OK. The successful backup and restore paths call Close without
    ''' setting DialogResult.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseB.Click, btnCloseR.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnBrowsB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowsB.Click

        ' The browser opens at the current backup folder. Cancel leaves both path boxes unchanged,
        ' and OK copies the choice into the restore tab as well.
        With Me.FolderBrowserDlg
            .SelectedPath = Me.txtBackupPath.Text
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                Me.txtBackupPath.Text = .SelectedPath
                Me.txtRestorePath.Text = Me.txtBackupPath.Text
            End If
        End With
    End Sub

    Private Sub btnBrowsR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowsR.Click

        With Me.OpenFileDlg
            If glbHQS = 0 Then
                ' These patterns must match the names that btnStartB_Click builds (base_name). An archive made under
                ' the other glbHQS setting is not offered.
                .Filter = glbAPPSYMBOL & " BACKUP ZIP Archive (" & glbAPPSYMBOL & "C_DALTETEC*.zip)|" & _
                          glbAPPSYMBOL & "C_DALTETEC*.zip"
            Else
                .Filter = glbAPPSYMBOL & " BACKUP ZIP Archive (" & glbAPPSYMBOL & "C_HQS*.zip)|" & _
                          glbAPPSYMBOL & "C_HQS*.zip"
            End If

            ' The filename filter is set first, so the dialog opens at the restore folder showing
            ' only archives that match the current glbHQS naming.
            .InitialDirectory = Me.txtRestorePath.Text

            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The folder and the bare file name are kept apart here, and btnStartR_Click joins
                ' them again with a backslash.
                Me.txtRestorePath.Text = System.IO.Path.GetDirectoryName(.FileName)
                Me.txtRestoreFile.Text = .SafeFileName
                ' The backup folder follows the restore folder, as btnBrowsB_Click does the other way, so that
                ' both tabs point at one folder.
                Me.txtBackupPath.Text = Me.txtRestorePath.Text
            End If
        End With
    End Sub

    ''' <summary>
    ''' The backup runs one of two paths. With file databases, it compacts every matching .mdb and
    ''' zips glbDBPATH content directly. With MySQL, the per-system dumps go into Temp and Temp is
    ''' zipped. Any failure inside a zip call ends the handler silently after restoring the cursor.
    ''' Success shows a message and closes the dialog.
    ''' </summary>
    Private Sub btnStartB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartB.Click

        Dim base_name As String
        Dim save_path As String

        ' The staging folder is shared with btnStartR_Click. Both handlers clear it, so nothing
        ' else should keep files there.
        save_path = glbINIPATH & "\Temp"

        ' The folder is checked before anything is written, so an invalid path leaves both the INI
        ' and the disk untouched.
        If System.IO.Directory.Exists(Me.txtBackupPath.Text) = False Then
            glbMSG = setIfLangText("Please select the folder correctly the backup ahead.", _
                                   "正しいバックアップ先フォルダを選択してください。")
            gclsMessageBox.Show(glbMSG, glbAPPTITLE, System.Windows.Forms.MessageBoxButtons.OK, _
                                System.Windows.Forms.MessageBoxIcon.Exclamation, CType(-1, System.Windows.Forms.MessageBoxDefaultButton))
            Exit Sub
        End If

        ' The folder is remembered before the backup is attempted, so it is kept even if the
        ' backup later fails.
        SetINIValue("PATH", "BACKUP", Me.txtBackupPath.Text)

        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        If System.IO.Directory.Exists(save_path) = False Then
            System.IO.Directory.CreateDirectory(save_path)
        End If

        If glbHQS = 1 Then
            ' The timestamp has minute precision, 12 digits from yyyyMMddHHmm. Two backups started
            ' within the same minute therefore get the same base name. The glbHQS = 0 name also
            ' carries glbSHIPCODE, and these two name shapes are what the restore filters in
            ' btnBrowsR_Click match.
            base_name = Me.txtBackupPath.Text & "\" & glbAPPSYMBOL & "C_HQS_BACKUP_" & Format(Now, "yyyyMMddHHmm")
        Else
            base_name = Me.txtBackupPath.Text & "\" & glbAPPSYMBOL & "C_DALTETEC_" & glbSHIPCODE & "_BACKUP_" & Format(Now, "yyyyMMddHHmm")
        End If

        Me.lblCount.Text = ""

        ' glbDBTYPE 0 means file databases in glbDBPATH. Every other value takes the MySQL path
        ' below.
        If glbDBTYPE = 0 Then

            Dim di As System.IO.DirectoryInfo
            Dim dbfile As System.IO.FileInfo
            Dim dbpath As String

            di = New System.IO.DirectoryInfo(glbDBPATH)

            ProgressBarB.Minimum = 0
            ' The maximum equals the number of matching files, so the bar reaches full after the
            ' loop. With no matches, the loop is skipped and the bar stays at zero.
            ProgressBarB.Maximum = di.GetFiles(glbAPPSYMBOL & "C_DB_*.mdb").Count
            ProgressBarB.Value = 0
            ProgressBarB.Visible = True
            ProgressBarB.Refresh()

            For Each dbfile In di.GetFiles(glbAPPSYMBOL & "C_DB_*.mdb")
                ' glbDBPATH is joined by plain concatenation here and for ADMAXC_DB.mdb below, so it must end with
                ' a path separator.
                dbpath = glbDBPATH & dbfile.Name
                ' Each database is compacted before zipping. DoEvents keeps the bar repainting
                ' while the work runs on the UI thread.
                MDBOptimize(dbpath, True)
                ProgressBarB.Value += 1
                Windows.Forms.Application.DoEvents()
            Next dbfile

            ' This fixed-name database is compacted separately, after the loop over the C_DB_
            ' files.
            dbpath = glbDBPATH & "ADMAXC_DB.mdb"
            MDBOptimize(dbpath, True)

            ' glbZIPFromForm = 2 is set before any zip call, and the bar is reset to an empty 0..0
            ' range for the zip phase.
            glbZIPFromForm = 2
            ProgressBarB.Value = 0
            ProgressBarB.Minimum = 0
            ProgressBarB.Maximum = 0
            ProgressBarB.Refresh()

            ' initZIP is paired with a releaseZIP on every exit from this branch, failures
            ' included.
            initZIP()

            ' The first call puts the single fixed-name database into a new archive. The second
            ' call adds every glbAPPSYMBOL C*.mdb file to the same archive.
            If CreateZip2(glbDBPATH, "ADMAXC_DB.mdb", base_name & ".zip") = False Then
                ' If the first zip call fails, any partial archive is deleted, so a failed backup
                ' leaves no archive behind.
                If System.IO.File.Exists(base_name & ".zip") Then
                    System.IO.File.Delete(base_name & ".zip")
                End If
                releaseZIP()
                Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                ProgressBarB.Visible = False
                Exit Sub
            End If

            If CreateZip2(glbDBPATH, glbAPPSYMBOL & "C*.mdb", base_name & ".zip") = False Then
                System.IO.File.Delete(base_name & ".zip")
                releaseZIP()
                Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                ProgressBarB.Visible = False
                Exit Sub
            End If

            ' Which company files go into the archive depends on glbSysType. The patent system
            ' adds only the Attachment folders under each company subfolder. The specification and
            ' stranded-contract systems add everything under each subfolder. Any other system type
            ' archives databases only.
            Select Case glbSysType
                Case SystemID.PatentManagementSystem
                    If CreateZip3("*\" & "Attachment" & "\*.*", glbDBPATH & glbCompanyCODE, _
                                   glbCompanyCODE, base_name & ".zip") = False Then
                        System.IO.File.Delete(base_name & ".zip")
                        releaseZIP()
                        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                        ProgressBarB.Visible = False
                        Exit Sub
                    End If

                Case SystemID.SpecificationManagementSystem, SystemID.StrandedContractSystem
                    If CreateZip3("*\*.*", glbDBPATH & glbCompanyCODE, _
                                   glbCompanyCODE, base_name & ".zip") = False Then
                        System.IO.File.Delete(base_name & ".zip")
                        releaseZIP()
                        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                        ProgressBarB.Visible = False
                        Exit Sub
                    End If
            End Select

            releaseZIP()

        Else

            ' Temp is cleared so that the archive that CreateZip builds holds only this run's dumps and
            ' Backup_info.txt.
            subDeleteFile(save_path, "*.*")

            ' Fast mode is sent as 0 or 1 and is used only by the patent-system backup.
            Dim nFastMode As Integer

            nFastMode = 0
            If Me.checkFastMode.Checked = True Then
                nFastMode = 1
            End If

            Select Case glbSysType
                Case SystemID.PatentManagementSystem
                    backupMySQL_PMS(base_name, _
                                 nFastMode)

                Case SystemID.SpecificationManagementSystem
                    backupMySQL_SPICS(base_name)

                Case SystemID.PaymentFeeManagement
                    backupMySQL_PFM(base_name)

                Case SystemID.ApplicationBookLog
                    ' Both application book log variants use the same routine, with 0 for the
                    ' plain system and 1 for the mail DB system.
                    backupMySQL_ABLOG(base_name, 0)

                Case SystemID.MaterialVerificationRegistrationBookManagement
                    backupMySQL_MVRBM(base_name)

                Case SystemID.StrandedContractSystem
                    backupMySQL_SCS(base_name)

                Case SystemID.ApplicationBookLogMailDB
                    backupMySQL_ABLOG(base_name, 1)

            End Select

            Dim FileNum As Integer
            ' FreeFile returns an unused file number for the legacy VB file functions. FileClose
            ' frees it again.
            FileNum = FreeFile()
            ' Written into Temp so that CreateZip puts it in the archive. The restore reads
            ' it back to reject archives of another company.
            FileOpen(FileNum, glbINIPATH & "\Temp\Backup_info.txt", OpenMode.Output)
            ' Two lines are written in a fixed order, the date first and the company second.
            ' btnStartR_Click reads the second line and strips its 8-character "Company:" prefix.
            PrintLine(FileNum, "Backup date:" & Now().ToString("yyyy/MM/dd HH:mm"))
            PrintLine(FileNum, "Company:" & glbCompanyCODE)
            FileClose(FileNum)

            glbZIPFromForm = 2
            ProgressBarB.Value = 0
            ProgressBarB.Minimum = 0
            ProgressBarB.Maximum = 0
            ProgressBarB.Refresh()

            ' The whole Temp folder is zipped. If this fails, the handler exits without clearing
            ' Temp, and the next backup or restore clears it at its start.
            If CreateZip(save_path, base_name & ".zip", 1) = False Then
                Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                ProgressBarB.Visible = False
                Exit Sub
            End If

            ' After a successful zip, the dumps are removed so the staging folder does not keep
            ' database copies.
            subDeleteFile(save_path, "*.*")
        End If

        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        Me.lblCount.Text = ""
        glbMSG = setIfLangText("Database backup has completed.", "バックアップは正常に終了しました。")
        gclsMessageBox.Show(glbMSG, glbAPPTITLE, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information, CType(-1, System.Windows.Forms.MessageBoxDefaultButton))

        ProgressBarB.Visible = False

        Me.Close()
    End Sub

    ''' <summary>
    ''' A restore first validates the chosen file and then clears Temp. With file databases it
    ''' refuses to run while any .mdb is in use. With MySQL it requires a Backup_info.txt whose
    ''' company matches. It then runs the per-system pair of restore routines. Success ends in an
    ''' application restart, and a failing routine jumps to ERROR_END.
    ''' </summary>
    Private Sub btnStartR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartR.Click

        Dim select_name As String
        Dim save_path As String

        save_path = glbINIPATH & "\Temp"

        ' The folder and file name are joined as btnBrowsR_Click split them. An empty file name
        ' fails here, as noted in Load.
        If System.IO.File.Exists(Me.txtRestorePath.Text & "\" & Me.txtRestoreFile.Text) = False Then
            glbMSG = setIfLangText("Please specify the storage file of the restore.", _
                                   "復旧するデータの保存されているファイルを正しく選択してください。")
            gclsMessageBox.Show(glbMSG, glbAPPTITLE, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation, CType(-1, System.Windows.Forms.MessageBoxDefaultButton))
            Exit Sub
        End If

        select_name = Me.txtRestorePath.Text & "\" & Me.txtRestoreFile.Text
        ' The folder is saved to the INI before extraction, so it is remembered even if the
        ' restore fails.
        SetINIValue("PATH", "BACKUP", Me.txtRestorePath.Text)

        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        If System.IO.Directory.Exists(save_path) = False Then
            System.IO.Directory.CreateDirectory(save_path)
        End If

        ProgressBarR.Minimum = 0
        ProgressBarR.Value = 0
        ProgressBarR.Visible = True

        ' Temp is cleared before extraction, so leftovers from an earlier run are not restored
        ' along with this archive.
        subDeleteFile(save_path, "*.*")

        If (glbDBTYPE = 0) Then

            ' This check runs before extraction, so an in-use database stops the restore before
            ' anything in glbDBPATH is touched.
            If (chkUseMDB()) Then
                glbMSG = setIfLangText("As the database is accessed by another user," & vbCrLf & _
                                       "this process shall be canceled.", _
                                       "データベースが使用中のためこの処理を中止します。")
                gclsMessageBox.Show(glbMSG, glbAPPTITLE, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation, CType(-1, System.Windows.Forms.MessageBoxDefaultButton))
                ProgressBarR.Visible = False
                Exit Sub
            End If

            glbZIPFromForm = 3
            ProgressBarR.Minimum = 0
            ProgressBarR.Maximum = 0

            ' GetZip extracts the archive into Temp. On failure, the handler restores the cursor
            ' and ends without a message.
            If (GetZip(select_name, save_path) = False) Then
                Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                ProgressBarR.Visible = False
                Exit Sub
            End If

            Select Case glbSysType
                Case SystemID.PatentManagementSystem
                    ' Each restore routine gets Temp with a trailing backslash. A False from the
                    ' first routine skips everything after it. In this file-database path, the
                    ' result of the second routine is not checked.
                    If restore_ADMAXC_DB_PMS(save_path & "\") = False Then GoTo ERROR_END

                    restore_PMSC_DB_PMS(save_path & "\")

                    ' Extracted attachments are copied into
                    ' glbDBPATH\company\subfolder\Attachment, overwriting existing files. Only the
                    ' top-level files and one level of subfolders are copied, and deeper folders
                    ' are skipped.
                    If System.IO.Directory.Exists(save_path & "\" & glbCompanyCODE) = True Then
                        Dim di1 As System.IO.DirectoryInfo
                        Dim di3 As System.IO.DirectoryInfo

                        Dim di As System.IO.DirectoryInfo
                        Dim di2 As System.IO.DirectoryInfo

                        Dim fi1 As System.IO.FileInfo
                        Dim fi2 As System.IO.FileInfo

                        Dim attach_path As String
                        Dim folder_path As String

                        di1 = New System.IO.DirectoryInfo(save_path & "\" & glbCompanyCODE)
                        For Each di In di1.GetDirectories()
                            For Each di2 In di.GetDirectories("Attachment")

                                ' Attachment
                                attach_path = glbDBPATH & glbCompanyCODE & "\" & di.Name & "\" & "Attachment"
                                If System.IO.Directory.Exists(attach_path) = False Then
                                    System.IO.Directory.CreateDirectory(attach_path)
                                End If

                                For Each fi1 In di2.GetFiles("*.*")
                                    System.IO.File.Copy(fi1.FullName, attach_path & "\" & fi1.Name, True)
                                Next fi1

                                For Each di3 In di2.GetDirectories()
                                    folder_path = attach_path & "\" & di3.Name
                                    If System.IO.Directory.Exists(folder_path) = False Then
                                        System.IO.Directory.CreateDirectory(folder_path)
                                    End If

                                    For Each fi2 In di3.GetFiles("*.*")
                                        System.IO.File.Copy(fi2.FullName, folder_path & "\" & fi2.Name, True)
                                    Next fi2
                                Next di3
                            Next di2
                        Next di
                        ' The extracted company folder is removed from Temp once it has been
                        ' copied.
                        DeleteDirectory(save_path & "\" & glbCompanyCODE)
                    End If

                ' The specification system restores Image folders to the same one-subfolder depth
                ' as the patent attachments. It then restores the top-level files of AttachRequis.
                Case SystemID.SpecificationManagementSystem
                    If restore_ADMAXC_DB_SPICS(save_path & "\") = False Then GoTo ERROR_END
                    restore_SPICSC_DB_SPICS(save_path & "\")

                    If System.IO.Directory.Exists(save_path & "\" & glbCompanyCODE) = True Then
                        Dim di1 As System.IO.DirectoryInfo
                        Dim di2 As System.IO.DirectoryInfo
                        Dim di3 As System.IO.DirectoryInfo

                        Dim di As System.IO.DirectoryInfo
                        Dim di2A As System.IO.DirectoryInfo

                        Dim fi1 As System.IO.FileInfo
                        Dim fi2 As System.IO.FileInfo

                        Dim image_path As String
                        Dim folder_path As String

                        di1 = New System.IO.DirectoryInfo(save_path & "\" & glbCompanyCODE)
                        For Each di In di1.GetDirectories()
                            ' Image
                            image_path = glbDBPATH & glbCompanyCODE & "\" & di.Name & "\" & "Image"
                            For Each di2 In di.GetDirectories("Image")

                                If System.IO.Directory.Exists(image_path) = False Then
                                    System.IO.Directory.CreateDirectory(image_path)
                                End If

                                For Each fi1 In di2.GetFiles("*.*")
                                    System.IO.File.Copy(fi1.FullName, image_path & "\" & fi1.Name, True)
                                Next fi1

                                For Each di3 In di2.GetDirectories()
                                    folder_path = image_path & "\" & di3.Name
                                    If System.IO.Directory.Exists(folder_path) = False Then
                                        System.IO.Directory.CreateDirectory(folder_path)
                                    End If

                                    For Each fi2 In di3.GetFiles("*.*")
                                        System.IO.File.Copy(fi2.FullName, folder_path & "\" & fi2.Name, True)
                                    Next fi2
                                Next di3
                            Next di2
                        Next di

                        'AttachRequis
                        For Each di In di1.GetDirectories()

                            For Each di2A In di.GetDirectories("AttachRequis")
                                image_path = glbDBPATH & glbCompanyCODE & "\" & di.Name & "\" & "AttachRequis"
                                If System.IO.Directory.Exists(image_path) = False Then
                                    System.IO.Directory.CreateDirectory(image_path)
                                End If
                                For Each fi1 In di2A.GetFiles("*.*")
                                    System.IO.File.Copy(fi1.FullName, image_path & "\" & fi1.Name, True)
                                Next fi1
                            Next di2A
                        Next di

                        DeleteDirectory(save_path & "\" & glbCompanyCODE)
                    End If

                Case SystemID.PaymentFeeManagement
                    If restore_ADMAXC_DB_PFM(save_path & "\") = False Then GoTo ERROR_END
                    restore_PFMC_DB_PFM(save_path & "\")

                Case SystemID.ApplicationBookLog
                    If restore_ADMAXC_DB_ABLOG(save_path & "\") = False Then GoTo ERROR_END
                    restore_ABLOGC_DB_ABLOG(save_path & "\")

                Case SystemID.MaterialVerificationRegistrationBookManagement
                    If restore_ADMAXC_DB_MVRBM(save_path & "\") = False Then GoTo ERROR_END
                    restore_MVRBMC_DB_MVRBM(save_path & "\")

                ' The stranded-contract system copies only the top-level files of each Image and
                ' AttachRequis folder. Subfolders inside them are not restored.
                Case SystemID.StrandedContractSystem
                    If restore_ADMAXC_DB_SCS(save_path & "\") = False Then GoTo ERROR_END
                    restore_SCSC_DB_SCS(save_path & "\")

                    'Image ファイルをコピー
                    If System.IO.Directory.Exists(save_path & "\" & glbCompanyCODE) = True Then
                        Dim di2A As System.IO.DirectoryInfo

                        Dim fi1 As System.IO.FileInfo

                        Dim dirSrc As System.IO.DirectoryInfo 'Directory(Source)
                        Dim dirSrcSub As System.IO.DirectoryInfo

                        dirSrc = New System.IO.DirectoryInfo(save_path & "\" & glbCompanyCODE)

                        For Each dirSrcSub In dirSrc.GetDirectories()

                            For Each di2A In dirSrcSub.GetDirectories("Image")
                                If Not System.IO.Directory.Exists(glbDBPATH & glbCompanyCODE & "\" & dirSrcSub.Name & "\" & "Image") Then
                                    System.IO.Directory.CreateDirectory(glbDBPATH & glbCompanyCODE & "\" & dirSrcSub.Name & "\" & "Image")
                                End If
                                For Each fi1 In di2A.GetFiles("*.*")
                                    System.IO.File.Copy(fi1.FullName, glbDBPATH & glbCompanyCODE & "\" & dirSrcSub.Name & "\" & "Image\" & fi1.Name, True)
                                Next fi1
                            Next di2A
                        Next dirSrcSub

                        For Each dirSrcSub In dirSrc.GetDirectories()

                            For Each di2A In dirSrcSub.GetDirectories("AttachRequis")
                                If Not System.IO.Directory.Exists(glbDBPATH & glbCompanyCODE & "\" & dirSrcSub.Name & "\" & "AttachRequis") Then
                                    System.IO.Directory.CreateDirectory(glbDBPATH & glbCompanyCODE & "\" & dirSrcSub.Name & "\" & "AttachRequis")
                                End If
                                For Each fi1 In di2A.GetFiles("*.*")
                                    System.IO.File.Copy(fi1.FullName, glbDBPATH & glbCompanyCODE & "\" & dirSrcSub.Name & "\" & "AttachRequis\" & fi1.Name, True)
                                Next fi1
                            Next di2A
                        Next dirSrcSub

                        DeleteDirectory(save_path & "\" & glbCompanyCODE)
                    End If
            End Select
        Else
            glbZIPFromForm = 3
            ProgressBarR.Minimum = 0
            ProgressBarR.Maximum = 0

            ' In the MySQL path, no in-use check is made. Extraction failure ends the handler the
            ' same way as in the file-database path.
            If GetZip(select_name, save_path) = False Then
                Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                ProgressBarR.Visible = False
                Exit Sub
            End If

            ' An archive without Backup_info.txt, such as one made by the file-database path, is
            ' discarded and the handler ends without a message.
            If System.IO.File.Exists(save_path & "\" & "Backup_info.txt") = False Then
                subDeleteFile(save_path, "*.*")
                Exit Sub
            End If

            Dim Str As String
            Dim FileNum As Integer

            FileNum = FreeFile()
            Str = ""
            FileOpen(FileNum, save_path & "\" & "Backup_info.txt", OpenMode.Input)
            ' The first Input call reads the "Backup date:" line and throws it away. The second
            ' overwrites Str with the "Company:" line.
            Input(FileNum, Str)
            Input(FileNum, Str)

            FileClose(FileNum)
            ' The second line read is the "Company:" line of the backup, and "Company:" is 8 characters. For
            ' example, "Company:A01" gives "A01". An archive of another company is dropped without
            ' a message. A line shorter than 8 characters makes Substring throw.
            If Str.Substring(8) <> glbCompanyCODE Then
                subDeleteFile(save_path, "*.*")
                Exit Sub
            End If

            Select Case glbSysType
                Case SystemID.PatentManagementSystem
                    ' The restore fast mode comes from checkFastModeR, a separate box from the
                    ' backup tab's checkFastMode.
                    Dim numFastMode As Integer

                    numFastMode = 0
                    If Me.checkFastModeR.Checked = True Then
                        numFastMode = 1
                    End If
                    ' In the MySQL path, the results of both restore routines are checked, and a
                    ' False from either goes to ERROR_END.
                    If restore_ADMAXC_DB_PMS(save_path & "\") = False Then GoTo ERROR_END
                    If restoreMySQL_PMSC_DB_PMS(save_path & "\", numFastMode) = False Then GoTo ERROR_END

                Case SystemID.SpecificationManagementSystem
                    If restore_ADMAXC_DB_SPICS(save_path & "\") = False Then GoTo ERROR_END
                    If restoreMySQL_SPICSC_DB_SPICS(save_path & "\") = False Then GoTo ERROR_END

                Case SystemID.PaymentFeeManagement
                    If restore_ADMAXC_DB_PFM(save_path & "\") = False Then GoTo ERROR_END
                    If restoreMySQL_PFMC_DB_PFM(save_path & "\") = False Then GoTo ERROR_END

                Case SystemID.ApplicationBookLog
                    If restore_ADMAXC_DB_ABLOG(save_path & "\") = False Then GoTo ERROR_END
                    If restoreMySQL_ABLOGC_DB_ABLOG(save_path & "\", 0) = False Then GoTo ERROR_END

                Case SystemID.MaterialVerificationRegistrationBookManagement
                    If restore_ADMAXC_DB_MVRBM(save_path & "\") = False Then GoTo ERROR_END
                    If restoreMySQL_MVRBMC_DB_MVRBM(save_path & "\") = False Then GoTo ERROR_END

                Case SystemID.StrandedContractSystem
                    If restore_ADMAXC_DB_SCS(save_path & "\") = False Then GoTo ERROR_END
                    If restoreMySQL_SCSC_DB_SCS(save_path & "\") = False Then GoTo ERROR_END

                Case SystemID.ApplicationBookLogMailDB
                    If restore_ADMAXC_DB_ABLOG(save_path & "\") = False Then GoTo ERROR_END
                    If restoreMySQL_ABLOGC_DB_ABLOG(save_path & "\", 1) = False Then GoTo ERROR_END

            End Select

            ' After a successful restore, the extracted dumps are removed from Temp.
            subDeleteFile(save_path, "*.*")
        End If

        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        glbMSG = setIfLangText("Database restore has completed." & vbCrLf & _
                               "Please reactivate the application.", _
                               "復旧は正常に終了しました。" & vbCrLf & _
                               "システムを再起動します。")
        ' The message says the application will restart, which happens right after the dialog
        ' closes.
        gclsMessageBox.Show(glbMSG, glbAPPTITLE, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information, CType(-1, System.Windows.Forms.MessageBoxDefaultButton))

        ProgressBarR.Visible = False

        ' Close triggers FormClosed, which disposes the form. Application.Restart then exits and
        ' starts the program again, so the restored data is loaded fresh.
        Me.Close()
        Windows.Forms.Application.Restart()

' ERROR_END is reached by GoTo when a restore routine returns False. Temp is cleared here, and no
' message is shown.
ERROR_END:
        subDeleteFile(save_path, "*.*")
        ProgressBarR.Visible = False
    End Sub

    ''' <summary>
    ''' The function returns True when some .mdb in glbDBPATH cannot be renamed, which is taken to
    ''' mean another process holds it open. It returns False when every file renames and moves back,
    ''' or when there are no .mdb files.
    ''' </summary>
    Private Function chkUseMDB() As Boolean
        Dim di As System.IO.DirectoryInfo
        Dim fi As System.IO.FileInfo
        Dim dbpath As String
        di = New System.IO.DirectoryInfo(glbDBPATH)
        For Each fi In di.GetFiles("*.mdb")
            ' The original name is kept because MoveTo updates fi itself. For example, after X.mdb
            ' becomes X.mdb.BK, fi.Name reads X.mdb.BK, and the saved X.mdb is the target for the
            ' move back.
            dbpath = fi.Name
            Try
                fi.MoveTo(System.IO.Path.Combine(fi.DirectoryName, fi.Name + ".BK"))
                fi.MoveTo(System.IO.Path.Combine(fi.DirectoryName, dbpath))
            Catch
                ' The first file that fails to rename ends the scan, and the files after it are
                ' not tried.
                Return True
            End Try
        Next fi
        Return False
    End Function
End Class
