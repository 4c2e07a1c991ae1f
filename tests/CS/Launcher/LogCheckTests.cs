/*
 * Drives the launcher form through reflection. It creates frmMain by name, points its private
 * _tempPath at a folder made for each test, writes the installer logs there and calls the private
 * Timer1_Tick and Command3_Click handlers directly. It then reads btnSetupDB, _iniPath and Timer1
 * back to check the result. The constructor disables the button before each fact, and Dispose
 * closes the form and deletes the folder.
 */
using System;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

namespace SPICS.Tests.Launcher
{
    // The launcher's Timer1_Tick reads the folder that the installer wrote into its log
    // (SPICSC_SetupS.log or SPICSC_SetupH.log, after [SYSTEM] MODE of the SPICSC.ini beside the
    // launcher): a folder holding SPICSC.EXE enables "Setup Environment & Database", anything else
    // deletes the log. Both log names are written here. Needs Xvfb (the window is a form).
    public class LogCheckTests : IDisposable
    {
        readonly string temp = Path.Combine(Path.GetTempPath(), "spics-launcher-" + Guid.NewGuid().ToString("N"));
        readonly Form launcher;

        public LogCheckTests()
        {
            Directory.CreateDirectory(temp);
            // With throwOnError set to true, Type.GetType fails the test at once if the launcher
            // assembly or its type cannot be loaded.
            launcher = (Form)Activator.CreateInstance(Type.GetType("Launcher_SPICS.frmMain, Launcher_SPICS", true));
            // Pointing _tempPath at the test folder makes the tick read the logs written here and
            // not any real ones.
            Field("_tempPath").SetValue(launcher, temp);
            SetupButton.Enabled = false; // as frmMain_Load leaves it
        }

        Button SetupButton => (Button)launcher.GetType().GetProperty("btnSetupDB").GetValue(launcher);

        FieldInfo Field(string name) => launcher.GetType().GetField(name, BindingFlags.Instance | BindingFlags.NonPublic);

        void Tick(string logLine)
        {
            // Both log names get the same line, so the outcome does not depend on which MODE the
            // ini beside the launcher selects.
            foreach (var log in new[] { "SPICSC_SetupS.log", "SPICSC_SetupH.log" })
                File.WriteAllText(Path.Combine(temp, log), logLine + "\r\n");
            launcher.GetType().GetMethod("Timer1_Tick", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(launcher, new object[] { null, EventArgs.Empty });
        }

        [Fact]
        public void InstalledFolderEnablesTheDatabaseButton()
        {
            string installed = Path.Combine(temp, "SPICS");
            Directory.CreateDirectory(installed);
            File.WriteAllText(Path.Combine(installed, "SPICSC.EXE"), "");

            // The log line ends with a backslash, but the assertion below expects _iniPath to hold
            // the folder without it.
            Tick(installed + "\\");

            Assert.True(SetupButton.Enabled);
            Assert.Equal(installed, Field("_iniPath").GetValue(launcher));
        }

        [Fact]
        public void FolderWithoutTheProgramDeletesTheLog()
        {
            string empty = Path.Combine(temp, "empty");
            Directory.CreateDirectory(empty);

            Tick(empty);

            Assert.False(SetupButton.Enabled);
            Assert.Null(Field("_iniPath").GetValue(launcher));
            // One of the two logs is left: the tick deleted only the log it read.
            Assert.Single(Directory.GetFiles(temp, "SPICSC_Setup*.log"));
        }

        [Fact]
        public void ExitAnsweredNoWithoutDatabaseKeepsPollingTheLog()
        {
            // The installed SPICSC.ini names a database folder that holds no ADMAXC_DB.mdb.
            File.WriteAllText(Path.Combine(temp, "SPICSC.ini"), "[DB]\r\nPATH=" + temp + "\\\r\n");
            Field("_iniPath").SetValue(launcher, temp);
            string asked = null;
            // This is the Windows Forms timer, so its Tick runs on the UI thread's message loop
            // while the modal box pumps it; it answers the first modal form No and then stops
            // itself.
            var answer = new Timer { Interval = 200 };
            answer.Tick += (s, e) =>
            {
                foreach (Form box in Application.OpenForms)
                    if (box.Modal)
                    {
                        asked = box.Text;
                        box.DialogResult = DialogResult.No;
                        answer.Stop();
                        return;
                    }
            };
            answer.Start();

            // This call blocks inside the modal box until the timer above answers it.
            launcher.GetType().GetMethod("Command3_Click", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(launcher, new object[] { null, EventArgs.Empty });

            // The box was found only because it is modal, and its title is the launcher's.
            Assert.Equal(launcher.Text, asked);
            var timer = (Timer)launcher.GetType().GetProperty("Timer1").GetValue(launcher);
            // After the No answer the launcher stays open and Timer1 is still enabled, so polling
            // of the log carries on.
            Assert.True(timer.Enabled);
            Assert.False(launcher.IsDisposed);
        }

        public void Dispose()
        {
            launcher.Dispose();
            // The delete is recursive, so it also removes the logs, the SPICSC.ini and any folders
            // the facts created.
            Directory.Delete(temp, true);
        }
    }
}
