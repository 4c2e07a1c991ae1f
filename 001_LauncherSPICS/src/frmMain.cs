/*
 * Runs the setup launcher window. On load it exits if another process with the same name is
 * running, switches captions to Japanese for LCID 1041, picks a temp folder and disables the
 * database button. Timer1, enabled at 1000 ms in the designer, polls a setup log in that temp
 * folder, choosing the log name from SYSTEM/MODE in SPICSC.ini beside the executable. When the log
 * names an existing folder holding SPICSC.EXE, that folder goes into _iniPath and the database
 * button is enabled. The install and database buttons start elevated child processes and wait for
 * them, and the exit button checks for a database file before closing.
 */
namespace Launcher_SPICS;

using System;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using Microsoft.VisualBasic;
using System.Windows.Forms;

internal partial class frmMain
{

    /// <summary>
    /// Install folder read from the setup log by Timer1_Tick. It stays null until a valid log is
    /// found, and Command2_Click and Command3_Click both read it.
    /// </summary>
    private string _iniPath;
    private string _tempPath;

    [STAThread]
    public static void Main()
    {
        // The Forms property creates the form lazily on first access and returns the same instance
        // on later accesses.
        Application.Run(My.MyProject.Forms.frmMain);
    }

    [DebuggerNonUserCode]
    public frmMain()
    {
        // Handlers are attached here, and the property setters run by InitializeComponent wire
        // Timer1.Tick and the three button Click events.
        FormClosed += this.frmMain_FormClosed;
        Load += this.frmMain_Load;
        InitializeComponent();
    }

    private void frmMain_Load(object? sender, EventArgs e)
    {
        // 多重起動防止
        if (Process.GetProcessesByName(Process.GetCurrentProcess().ProcessName).Length > 1)
        {
            // The name lookup also counts this process, so a length above one means another copy
            // is running. Environment.Exit ends the process without closing the form.
            Environment.Exit(0);
        }

        // Check for OS language (ja)
        if (Module1.GetUserDefaultLCID() == 1041) // ja-JP
        {
            // Set title bar
            Text = "SPICS セットアップ ランチャ";

            // Set button captions
            btnInstPG.Text = "プログラムのインストール";
            btnSetupDB.Text = "環境とデータベースの設定";
            btnExit.Text = "閉じる";
        }

        // Windows Vista / 7 / 8 / 10 　判定
        // Get temporary directory
        if (System.Environment.OSVersion.Version.Major >= 6)
        {
            // Major version 6 and later read the log from the local application data Temp folder,
            // and earlier versions use GetTempPath.
            _tempPath = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + @"\Temp";
        }
        else
        {
            _tempPath = Path.GetTempPath();
        }

        // Invalidate button until detecting INI file
        btnSetupDB.Enabled = false;
    }

    private void frmMain_FormClosed(object? sender, FormClosedEventArgs e)
    {
        // Exit application
        Application.Exit();
        // Environment.Exit follows Application.Exit so the process ends even if other threads are
        // still alive.
        Environment.Exit(0);
    }


    private void Command1_Click(object? sender, EventArgs e)
    {
        // A missing SPICSC.ini shows a warning and closes the form, and FormClosed then ends the
        // process.
        if (!File.Exists(My.MyProject.Application.Info.DirectoryPath + @"\SPICSC.ini"))
        {
            MessageBox.Show(My.MyProject.Application.Info.DirectoryPath + @"\SPICSC.ini is not found in install disc.", Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            Close();
            return;
        }

        // Execute SPICS Setup
        var ProcessEXEC = new Process();

        // LCID 1041 runs the JP installer, and every other locale runs the EN one.
        if (Module1.GetUserDefaultLCID() == 1041) // ja-JP
        {
            ProcessEXEC.StartInfo.FileName = My.MyProject.Application.Info.DirectoryPath + @"\JP\Setup.exe";
        }
        else
        {
            ProcessEXEC.StartInfo.FileName = My.MyProject.Application.Info.DirectoryPath + @"\EN\Setup.exe";
        }

        // Exec as administrator
        ProcessEXEC.StartInfo.Verb = "RunAs";
        // The RunAs verb requests elevation. A Win32Exception, such as a declined elevation
        // prompt, returns without waiting.
        ProcessEXEC.StartInfo.WindowStyle = ProcessWindowStyle.Normal;
        try
        {
            ProcessEXEC.Start();
        }
        catch (Win32Exception)
        {
            ProcessEXEC.Close();
            return;
        }
        // WaitForExit blocks the UI thread, so timer ticks do not run until the child exits, and
        // the log is polled after that.
        ProcessEXEC.WaitForExit();
        ProcessEXEC.Close();
    }

    private void Command2_Click(object? sender, EventArgs e)
    {

        // Execute SPICS Database Conversion
        var ProcessEXEC = new Process();

        // Arguments are _iniPath and the app folder, each quoted and joined by a comma; for
        // example, C:\SPICS and D:\ give "C:\SPICS","D:\".
        ProcessEXEC.StartInfo.FileName = Path.Combine(My.MyProject.Application.Info.DirectoryPath, "DBConvSPICS.exe");

        // Pass parameters
        ProcessEXEC.StartInfo.Arguments = "\"" + _iniPath + "\",\"" + My.MyProject.Application.Info.DirectoryPath + "\"";

        // Exec SPICS DB as administrator
        ProcessEXEC.StartInfo.Verb = "RunAs";
        ProcessEXEC.StartInfo.WindowStyle = ProcessWindowStyle.Normal;
        try
        {
            ProcessEXEC.Start();
        }
        catch (Win32Exception)
        {
            ProcessEXEC.Close();
            return;
        }
        ProcessEXEC.WaitForExit();
        ProcessEXEC.Close();
    }

    private void Command3_Click(object? sender, EventArgs e)
    {
        // Stop timer
        Timer1.Enabled = false;

        // The timer is stopped above so it does not poll while the dialog is open, and it restarts
        // only when the user answers No.
        string strMsg;


        // Check existence of database before close
        // Get path of ADmax connection file
        string strAppSection = "DB";
        string strKeyName = "PATH";
        // The INI is read from the install folder found in the log, not from the launcher folder.
        string strINIPath = _iniPath + @"\SPICSC.ini";
        string strINIValue = Module1.GetINIValue(ref strAppSection, ref strKeyName, ref strINIPath);

        // GetINIValue returns "ERROR" when it finds no value, and in that case the database check
        // is skipped and the form closes.
        if (string.CompareOrdinal(strINIValue, "ERROR") != 0)
        {
            // The file name is appended directly, so the DB PATH value must end with a separator;
            // for example, C:\DB\ gives C:\DB\ADMAXC_DB.mdb.
            if (!File.Exists(strINIValue + "ADMAXC_DB.mdb"))
            {
                if (Module1.GetUserDefaultLCID() == 1041) // ja-JP
                {
                    strMsg = "データベースが設定されていません。" + "\r\n";
                    strMsg += "このまま終了するとアプリケーションは正常に動作しません。" + "\r\n\r\n";
                    strMsg += "終了しますか？";
                }
                else
                {
                    strMsg = "The database is not set. " + "\r\n";
                    strMsg += "When not setting up a database correctly, the program cannot operate correctly." + "\r\n\r\n";
                    strMsg += "Do you continue?";
                }

                // Button2 (No) is the default, and only Yes goes on to Close.
                var vbMsg = MessageBox.Show(strMsg, Text, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2);

                if (vbMsg == DialogResult.No)
                {
                    Timer1.Enabled = true;
                    return;
                }
            }
        }

        Close();
    }

    private void Timer1_Tick(object? sender, EventArgs e)
    {
        // Get working directory
        string strAppSection = "SYSTEM";
        string strKeyName = "MODE";
        string strINIPath = My.MyProject.Application.Info.DirectoryPath + @"\SPICSC.ini";
        string strINIValue = Module1.GetINIValue(ref strAppSection, ref strKeyName, ref strINIPath);

        string strLogPath;

        // MODE "0" selects the SetupS log, and any other value, including "ERROR", selects SetupH.
        if (string.CompareOrdinal(strINIValue, "0") == 0) // Silent mode
            strLogPath = _tempPath + @"\SPICSC_SetupS.log";
        else
            strLogPath = _tempPath + @"\SPICSC_SetupH.log";

        if (File.Exists(strLogPath))
        {
            var fileInfo = new FileInfo(strLogPath);

            try
            {
                // Grants the current user full control of the log before reading it; any failure
                // is ignored and reading continues.
                var fileSecurity = fileInfo.GetAccessControl();
                var rule = new System.Security.AccessControl.FileSystemAccessRule(System.Security.Principal.WindowsIdentity.GetCurrent().User, System.Security.AccessControl.FileSystemRights.FullControl, System.Security.AccessControl.AccessControlType.Allow);
                fileSecurity.AddAccessRule(rule);
                fileInfo.SetAccessControl(fileSecurity);
            }
            catch (Exception ExceptionErr)
            {
            }

            // Get path of SPICS Server file
            int intFile = FileSystem.FreeFile();
            FileSystem.FileOpen(intFile, strLogPath, OpenMode.Input);

            string strInstPath = null;

            if (!FileSystem.EOF(intFile))
            {
                // Input reads only the first delimited field of the log as the install path.
                FileSystem.Input(intFile, ref strInstPath);
                FileSystem.FileClose(intFile);
            }
            else
            {
                // An empty log is deleted and polling resumes on the next tick.
                FileSystem.FileClose(intFile);
                File.Delete(strLogPath);
                return;
            }

            if (strInstPath == null)
            {
                strInstPath = string.Empty;
            }

            // Check end of strInstPath
            if (strInstPath.EndsWith(@"\", StringComparison.Ordinal))
            {
                // One trailing backslash is removed so appended names get a single separator; for
                // example, C:\SPICS\ becomes C:\SPICS.
                strInstPath = strInstPath.Substring(0, strInstPath.Length - 1);
            }

            // Check validity of strInstPath
            if (strInstPath.IndexOf('"') >= 0 || !Directory.Exists(strInstPath))
            {
                File.Delete(strLogPath);
            }
            else if (!File.Exists(strInstPath + @"\SPICSC.EXE"))
            {
                File.Delete(strLogPath);
            }
            else
            {
                // On success the log is kept, so every later tick reads it again and re-enables
                // the button.
                _iniPath = strInstPath;
                btnSetupDB.Enabled = true;
            }
        }

    }
}
