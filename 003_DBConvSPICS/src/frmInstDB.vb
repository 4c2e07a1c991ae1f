' Runs a setup dialog that points the application at its database folder in one of three modes:
' copy fresh template databases, convert an existing legacy database, or only record the folder
' path. The constructor localises the captions and the Load handler fills both path boxes from the
' legacy and new INI files. The Start handler checks the inputs, prepares the output folder and
' template files, and runs the chosen mode. It then writes the DB path into the target INI and
' reports the result. During a conversion, the clsDBConv instance held in m_clsDBConv sends
' progress text through its Response event to lblNote. createINI copies legacy settings into the
' new INI.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Public Class frmInstDB
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so Response below receives progress messages; it is set only while a
    ''' merge or conversion runs, and is released after a conversion.
    ''' </summary>
    Dim WithEvents m_clsDBConv As clsDBConv


    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Only the Japanese setting replaces the designer captions; every other language keeps
        ' them and only switches the two path boxes to Arial at their current size and style.
        If g_Lang = "Japan" Then
            rbtnNEWDB.Text = "新規のデータベースを使用。"
            rbtnREPLDB.Text = "既存のデータベースを変換して使用。"
            rbtnPATHDB.Text = "データベースのフォルダ情報のみを登録。"
            Label1.Text = "既存のデータベースフォルダ"
            lblDBFolder.Text = "新規のデータベースフォルダ"
            btnBrowse1.Text = "参照"
            btnBrowse2.Text = "参照"
            btnExit.Text = "キャンセル"
        Else
            txtInDBPath.Font = New Font("Arial", txtInDBPath.Font.Size, txtInDBPath.Font.Style, GraphicsUnit.Point, 1)
            txtOutDBPath.Font = New Font("Arial", txtOutDBPath.Font.Size, txtOutDBPath.Font.Style, GraphicsUnit.Point, 1)
        End If

        ' When the install-folder INI marks SYSTEM/TYPE as "1", one product name in the window
        ' title is swapped for another.
        If File.Exists(g_InstDir & "\SPICSC.ini") Then
            If GetINIValue("SYSTEM", "TYPE", g_InstDir & "\SPICSC.ini") = "1" Then
                Me.Text = Replace(Me.Text, "CMAXS-AD", "ADMAX")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the shared globals, selects new-database mode, and prefills both path boxes. It must
    ''' run before btnStart_Click, which relies on g_InstDir, g_TargetDir and g_oldPGPath being
    ''' settled here.
    ''' </summary>
    Private Sub frmInstDB_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim asm As System.Reflection.Assembly = Me.GetType().Assembly
        g_AsmName = asm.GetName().Name

        g_DBType = eDBT.None
        g_SYSMODE = eOWNERMODE.SBSMODE

        rbtnNEWDB.Checked = True
        rbtnREPLDB.Checked = False
        rbtnPATHDB.Checked = False

        ' Default input folder; it is kept only if the legacy INI gives no DB path. g_oldPGPath is
        ' also read later by createINI.
        txtInDBPath.Text = "C:\ADMAX2000\DALTETEC\Database\SPICS"
        g_oldPGPath = "C:\ADMAX2000\DALTETEC\Program\SPICS"

        ' データベースパス読込み
        Dim strTmp As String = ""
        If File.Exists(g_oldPGPath & "\SPICS7.ini") = True Then
            strTmp = GetINIValue("path", "DB", g_oldPGPath & "\SPICS7.ini")
            ' Drops one trailing backslash, e.g. "D:\Data\" becomes "D:\Data", so the box holds a
            ' folder without a separator. A one-character value is left as it is.
            If strTmp.Length >= 2 Then
                If strTmp.Substring(strTmp.Length - 1, 1) = "\" Then
                    strTmp = strTmp.Substring(0, strTmp.Length - 1)
                End If
            End If
        End If
        ' Replaces the default set above only when SPICS7.ini gave a path.
        If strTmp <> "" Then
            txtInDBPath.Text = strTmp
        End If
        ' Trims a trailing double quote first and then a trailing backslash. For example, C:\Inst\
        ' followed by a quote becomes C:\Inst, so later "\" concatenations give single separators.
        If g_InstDir.Length > 2 Then
            If g_InstDir.Substring(g_InstDir.Length - 1, 1) = """" Then
                g_InstDir = g_InstDir.Substring(0, g_InstDir.Length - 1)
            End If
        End If
        If g_InstDir.Substring(g_InstDir.Length - 1, 1) = "\" Then
            g_InstDir = g_InstDir.Substring(0, g_InstDir.Length - 1)
        End If
        ' Copies the install INI over the target INI and clears its read-only flag, so the later
        ' SetINIValue calls can write to it.
        If File.Exists(g_InstDir & "\SPICSC.ini") = True Then
            File.Copy(g_InstDir & "\SPICSC.ini", g_TargetDir & "\SPICSC.ini", True)
            Dim attr As FileAttributes
            attr = File.GetAttributes(g_TargetDir & "\SPICSC.ini")
            If (attr And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                attr = attr And Not FileAttributes.ReadOnly
                File.SetAttributes(g_TargetDir & "\SPICSC.ini", attr)
            End If
        End If
        ' The output box is prefilled from the target INI's DB/PATH, with the same
        ' trailing-backslash trim as above.
        strTmp = GetINIValue("DB", "PATH", g_TargetDir & "\SPICSC.ini")
        If strTmp.Length >= 2 Then
            If strTmp.Substring(strTmp.Length - 1, 1) = "\" Then
                strTmp = strTmp.Substring(0, strTmp.Length - 1)
            End If
        End If
        txtOutDBPath.Text = strTmp
    End Sub

    Private Sub btnExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnExit.Click
        ' The warning wording depends on the mode: path-only mode warns that the path will not be
        ' set, and the other modes warn that the database will not be set. Only a Yes answer
        ' closes the form.
        If g_Lang = "Japan" Then
            If rbtnPATHDB.Checked = True Then
                g_strMsg = "キャンセルするとデータベースの位置情報は設定されません。" & vbCrLf & "よろしいですか?"
            Else
                g_strMsg = "キャンセルするとデータベースは設定されません。" & vbCrLf & "よろしいですか?"
            End If
        Else
            If rbtnPATHDB.Checked = True Then
                g_strMsg = "When the cancellation is selected, the database path is not set." & vbCrLf & "Do you continue?"
            Else
                g_strMsg = "When the cancellation is selected, the database is not set." & vbCrLf & "Do you continue?"
            End If
        End If
        If MessageBox.Show(g_strMsg, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Checks run in this order: convert mode needs an existing input folder, path-only mode needs
    ''' an existing output folder, and every mode needs a non-empty output path. New-database mode
    ''' accepts an output folder that does not exist yet, because it is created below.
    ''' </summary>
    Private Sub btnStart_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnStart.Click
        Dim msgIcon As MessageBoxIcon = MessageBoxIcon.None
        ' データベースフォルダが無ければメッセージを表示して中止
        If rbtnREPLDB.Checked = True Then
            ' Only the convert option checks its source folder; the new-database option only
            ' needs an output folder.
            If txtInDBPath.Text = "" OrElse Directory.Exists(txtInDBPath.Text) = False Then
                If g_Lang = "Japan" Then
                    g_strMsg = "既存のデータベースフォルダが見つかりません。"
                Else
                    g_strMsg = "Existing Database folder is not found."
                End If
                MessageBox.Show(g_strMsg, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        ElseIf rbtnPATHDB.Checked = True Then
            If txtOutDBPath.Text = "" OrElse Directory.Exists(txtOutDBPath.Text) = False Then
                If g_Lang = "Japan" Then
                    g_strMsg = "データベースフォルダが見つかりません。"
                Else
                    g_strMsg = "Database path is not found."
                End If
                MessageBox.Show(g_strMsg, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        End If
        If txtOutDBPath.Text = "" Then
            If g_Lang = "Japan" Then
                g_strMsg = "データベースフォルダが見つかりません。"
            Else
                g_strMsg = "Database path is not found."
            End If
            MessageBox.Show(g_strMsg, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If g_Lang = "Japan" Then
            g_strMsg = "この設定でよろしいですか?"
        Else
            g_strMsg = "Is it correct in this setting?"
        End If
        If MessageBox.Show(g_strMsg, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then Exit Sub

        ' Controls are disabled and the wait cursor is shown while the work runs. All of them are
        ' re-enabled just before the form closes.
        btnBrowse1.Enabled = False
        btnBrowse2.Enabled = False
        btnStart.Enabled = False
        btnExit.Enabled = False
        Me.Cursor = Cursors.WaitCursor

        ' データベースフォルダ作成
        If Directory.Exists(txtOutDBPath.Text) = False Then
            Directory.CreateDirectory(txtOutDBPath.Text)
        End If
        ' Called both before the work and after it, so files created in between are also covered
        ' by the folder access settings.
        SetFolderAccess(txtOutDBPath.Text)

        ' 読み取り専用を解除
        Dim di As IO.DirectoryInfo
        di = My.Computer.FileSystem.GetDirectoryInfo(txtOutDBPath.Text)
        ' Clears a read-only attribute on the output folder itself, using the same bit test as for
        ' the files.
        If (di.Attributes And FileAttributes.ReadOnly) > 0 Then
            di.Attributes = di.Attributes And Not FileAttributes.ReadOnly
            File.SetAttributes(txtOutDBPath.Text, di.Attributes)
        End If

        Dim ret As Boolean
        Dim tmplOK As Boolean = True
        Dim appath As String

        ' Both database modes refresh the Template folder under g_TargetDir from the install
        ' folder, overwriting existing files and clearing read-only flags. Path-only mode skips
        ' this step.
        If rbtnPATHDB.Checked = False Then
            ' 年・会社別追加マスター
            If Directory.Exists(g_TargetDir & "\Template") = False Then
                Directory.CreateDirectory(g_TargetDir & "\Template")
            End If
            ' Errors here are recorded in tmplOK, so a failed template copy reports failure.
            Try
                Dim cFileInfo() As IO.FileInfo = My.Computer.FileSystem.GetDirectoryInfo(g_InstDir & "\Template").GetFiles("*.*")
                For i = 0 To cFileInfo.Length - 1
                    File.Copy(cFileInfo(i).FullName, g_TargetDir & "\Template" & "\" & cFileInfo(i).Name, True)
                    Dim attr As FileAttributes
                    attr = File.GetAttributes(g_TargetDir & "\Template" & "\" & cFileInfo(i).Name)
                    If (attr And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                        attr = attr And Not FileAttributes.ReadOnly
                        File.SetAttributes(g_TargetDir & "\Template" & "\" & cFileInfo(i).Name, attr)
                    End If
                Next i
            Catch pEx As Exception
                tmplOK = False
            End Try
        End If
        ' The path is stored with a trailing backslash, the reverse of the trimming done in Load.
        If rbtnNEWDB.Checked = True Then '新規
            ' INIファイル書き込み
            SetINIValue("DB", "PATH", txtOutDBPath.Text & "\", g_TargetDir & "\SPICSC.ini")
            ' データベースコピー
            Try
                ' Each .mdb file in the install Database folder is copied over its counterpart.
                ' One named file is instead merged into an existing copy through clsDBConv, which
                ' keeps the target's existing file. ret becomes True only if every file finishes
                ' without an exception.
                Dim cFileInfo() As IO.FileInfo = My.Computer.FileSystem.GetDirectoryInfo(g_InstDir & "\Database\").GetFiles("*.mdb")
                For i = 0 To cFileInfo.Length - 1
                    If cFileInfo(i).Name = "ADMAXC_DB.mdb" Then
                        If File.Exists(txtOutDBPath.Text & "\" & cFileInfo(i).Name) = True Then
                            ' 既存DBが存在する
                            m_clsDBConv = New clsDBConv
                            m_clsDBConv.margeADMAXC_DB(cFileInfo(i).FullName, (txtOutDBPath.Text & "\" & cFileInfo(i).Name))
                        Else
                            File.Copy(cFileInfo(i).FullName, txtOutDBPath.Text & "\" & cFileInfo(i).Name, True)
                        End If
                    Else
                        File.Copy(cFileInfo(i).FullName, txtOutDBPath.Text & "\" & cFileInfo(i).Name, True)
                    End If
                    Dim attr As FileAttributes
                    attr = File.GetAttributes(txtOutDBPath.Text & "\" & cFileInfo(i).Name)
                    If (attr And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                        attr = attr And Not FileAttributes.ReadOnly
                        File.SetAttributes(txtOutDBPath.Text & "\" & cFileInfo(i).Name, attr)
                    End If
                Next i
                ret = True
            Catch pEx As Exception
                ret = False
            End Try
        ElseIf rbtnREPLDB.Checked = True Then '変換
            'INIファイル作成
            SetINIValue("DB", "PATH", txtOutDBPath.Text & "\", g_TargetDir & "\SPICSC.ini")
            'SPICS7.iniのデータより、SPICSC.ini作成
            Try
                ' Legacy settings are copied into the new INI before the database conversion
                ' starts.
                createINI()

                ' データベース処理
                m_clsDBConv = New clsDBConv
                m_clsDBConv.InPath = txtInDBPath.Text
                m_clsDBConv.OutPath = txtOutDBPath.Text

                ' g_RUNType is set to 1 before the conversion calls. Create_SPICS_DB runs only
                ' when Create_CompanyREC returns True.
                g_RUNType = 1
                ' ret is False when Create_CompanyREC returns False and no database is
                ' created.
                ret = m_clsDBConv.Create_CompanyREC
                If ret = True Then
                    m_clsDBConv.Create_SPICS_DB()
                End If
            Catch pEx As Exception
                ret = False
            End Try
            ' Releasing the instance also detaches its Response events. Any later conversion needs
            ' a new instance.
            m_clsDBConv = Nothing
        Else 'パスのみ
            SetINIValue("DB", "PATH", txtOutDBPath.Text & "\", g_TargetDir & "\SPICSC.ini")
            ret = True
        End If
        ' A template copy failure turns an otherwise successful result into a failure report.
        ret = ret AndAlso tmplOK
        ' The SYSTEM/MODE value in the target INI chooses which per-user application-data
        ' subfolder is checked. Any INI copy found there is deleted.
        If GetINIValue("SYSTEM", "MODE", g_TargetDir & "\SPICSC.ini") = "0" Then
            appath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\SPICS\DALTETEC"
        Else
            appath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\SPICS\HQS"
        End If
        If File.Exists(appath & "\SPICSC.ini") = True Then
            File.Delete(appath & "\SPICSC.ini")
        End If
        SetFolderAccess(txtOutDBPath.Text)
        Me.TopMost = False
        If ret = True Then
            If g_Lang = "Japan" Then
                If rbtnPATHDB.Checked = True Then
                    g_strMsg = "データベースの位置情報を設定しました。"
                Else
                    g_strMsg = "データベースの設定が完了しました。"
                End If
            Else
                If rbtnPATHDB.Checked = True Then
                    g_strMsg = "Database Path is set successfully."
                Else
                    g_strMsg = "Database setup has been successfully completed."
                End If
            End If
            msgIcon = MessageBoxIcon.None
        Else
            If g_Lang = "Japan" Then
                If rbtnPATHDB.Checked = True Then
                    g_strMsg = "データベースの位置情報の設定は行われませんでした。"
                Else
                    g_strMsg = "データベースの設定は行われませんでした。"
                End If
            Else
                If rbtnPATHDB.Checked = True Then
                    g_strMsg = "The database path was not able to be set."
                Else
                    g_strMsg = "The database was not able to be set."
                End If
            End If
            msgIcon = MessageBoxIcon.Warning
        End If
        ' The message depends on the result and on whether path-only mode was chosen. The icon is
        ' Warning only on failure.
        MessageBox.Show(g_strMsg, Me.Text, MessageBoxButtons.OK, msgIcon)

        lblNote.Text = ""
        Me.Cursor = Cursors.Default
        btnBrowse1.Enabled = True
        btnBrowse2.Enabled = True
        btnStart.Enabled = True
        btnExit.Enabled = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' An .mdb file picker is used, but only the folder of the chosen file is kept. If the box is
    ''' empty, the dialog opens in My Documents.
    ''' </summary>
    Private Sub btnBrowse1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse1.Click
        ' 参照
        Dim strDir As String
        strDir = txtInDBPath.Text
        If strDir = "" Then
            strDir = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        End If
        With OpenFileDialog
            .Filter = "Database Files (*.mdb)|*.mdb"
            .InitialDirectory = strDir
            .FileName = "SPICS_Common.mdb"

            If (.ShowDialog(Me) = System.Windows.Forms.DialogResult.Cancel) Then Exit Sub
            txtInDBPath.Text = Path.GetDirectoryName(.FileName)
        End With
    End Sub

    ''' <summary>
    ''' The folder picker starts at the current output path, or at My Documents when the box is
    ''' empty. Cancel leaves the box unchanged.
    ''' </summary>
    Private Sub btnBrowse2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse2.Click
        ' 参照
        Dim strDir As String
        strDir = txtOutDBPath.Text
        If strDir = "" Then
            strDir = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        End If

        With FolderBrowserDialog
            .SelectedPath = strDir
            If (.ShowDialog(Me) = System.Windows.Forms.DialogResult.Cancel) Then Exit Sub
            txtOutDBPath.Text = .SelectedPath
        End With
    End Sub

    ''' <summary>
    ''' All three radio buttons share this handler, so it runs for both the newly checked and the
    ''' newly unchecked button. It reads the final state, and the input folder is editable only in
    ''' convert mode.
    ''' </summary>
    Private Sub rbtn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnNEWDB.CheckedChanged, rbtnREPLDB.CheckedChanged, rbtnPATHDB.CheckedChanged
        '選択によってボタンの活性化・非活性化
        If rbtnNEWDB.Checked = True Then
            btnBrowse1.Enabled = False
            txtInDBPath.Enabled = False
        ElseIf rbtnREPLDB.Checked = True Then
            btnBrowse1.Enabled = True
            txtInDBPath.Enabled = True
        Else
            btnBrowse1.Enabled = False
            txtInDBPath.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The "End DBConv" message is ignored, and any other message is shown as progress. Refresh
    ''' repaints the label at once, because btnStart_Click is still busy on the form's thread.
    ''' </summary>
    Private Sub Response(ByRef msg As String) Handles m_clsDBConv.Response
        Select Case msg
            Case "End DBConv"

            Case Else
                lblNote.Text = msg
                lblNote.Refresh()
        End Select
    End Sub

    ''' <summary>
    ''' Copies six settings from the legacy INI into the target INI, some under new section and key
    ''' names (for example control/sorttype becomes CONTROL/REPORT_INTERVAL). When a read returns
    ''' "ERROR", a fixed default is written instead. Nothing is written when the legacy INI is
    ''' absent.
    ''' </summary>
    Private Sub createINI()
        If File.Exists(g_oldPGPath & "\SPICS7.ini") = True Then
            Dim strTmp As String
            strTmp = GetINIValue("System_Lang", "Lang", g_oldPGPath & "\SPICS7.ini")
            If strTmp = "ERROR" Then
                strTmp = "0"
            End If
            SetINIValue("SYSTEM", "LANG", strTmp, g_TargetDir & "\SPICSC.ini")
            strTmp = GetINIValue("common", "deck", g_oldPGPath & "\SPICS7.ini")
            If strTmp = "ERROR" Then
                strTmp = "0"
            End If
            SetINIValue("SYSTEM", "INIT_DEPT", strTmp, g_TargetDir & "\SPICSC.ini")
            strTmp = GetINIValue("Guide_View", "INIT_GUIDE", g_oldPGPath & "\SPICS7.ini")
            If strTmp = "ERROR" Then
                strTmp = "0"
            End If
            SetINIValue("SYSTEM", "INIT_GUIDE", strTmp, g_TargetDir & "\SPICSC.ini")
            strTmp = GetINIValue("control", "dateformat", g_oldPGPath & "\SPICS7.ini")
            If strTmp = "ERROR" Then
                ' The date format default is MM/DD/YYYY, unlike the numeric defaults used for the
                ' other keys.
                strTmp = "MM/DD/YYYY"
            End If
            SetINIValue("CONTROL", "DATEFORMAT", strTmp, g_TargetDir & "\SPICSC.ini")
            strTmp = GetINIValue("control", "sorttype", g_oldPGPath & "\SPICS7.ini")
            If strTmp = "ERROR" Then
                strTmp = "1"
            End If
            SetINIValue("CONTROL", "REPORT_INTERVAL", strTmp, g_TargetDir & "\SPICSC.ini")
            strTmp = GetINIValue("control", "category_title", g_oldPGPath & "\SPICS7.ini")
            If strTmp = "ERROR" Then
                strTmp = "SMS"
            End If
            SetINIValue("CONTROL", "CATEGORY", strTmp, g_TargetDir & "\SPICSC.ini")
        End If
    End Sub

End Class
