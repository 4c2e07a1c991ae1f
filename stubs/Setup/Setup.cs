// Stand-in for the SPICS installer (EN\Setup.exe / JP\Setup.exe on the installation media), which
// can't be had. The launcher starts it, waits for it, then polls the log it leaves. This one takes
// the install folder as its first argument or asks for it, copies the media's Program folder (the
// built SPICS) there, the program file SPICS.exe under its installed name SPICSC.EXE (the name the
// launcher looks for), and writes the folder into <temp>\SPICSC_SetupS.log (media SPICSC.ini
// [SYSTEM] MODE=0) or SPICSC_SetupH.log (any other MODE), in the temp folder the launcher reads.
using System;
using System.IO;
using System.Windows.Forms;

static class Setup
{
    [STAThread]
    static int Main(string[] args)
    {
        // The media folder holds EN\ and JP\ (this program), Program\ and SPICSC.ini.
        string media = Path.GetDirectoryName(Path.GetDirectoryName(Path.GetFullPath(Application.ExecutablePath.Replace('\\', '/'))));
        string source = args.Length > 1 ? args[1] : Path.Combine(media, "Program");
        string target = args.Length > 0 ? args[0] : AskFolder(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "SPICS"));
        if (string.IsNullOrEmpty(target)) return 1;
        if (!Directory.Exists(source))
        {
            Console.Error.WriteLine("Program folder not found: " + source);
            return 2;
        }

        CopyTree(source, target);
        string mode = ReadIni(Path.Combine(media, "SPICSC.ini"), "SYSTEM", "MODE");
        File.WriteAllText(Path.Combine(LogFolder(), mode == "0" ? "SPICSC_SetupS.log" : "SPICSC_SetupH.log"),
                          Path.GetFullPath(target) + "\r\n");
        return 0;
    }

    // The launcher's rule for the folder of the installer's log.
    static string LogFolder()
    {
        if (Environment.OSVersion.Version.Major >= 6)
        {
            string dir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Temp");
            Directory.CreateDirectory(dir);
            return dir;
        }
        return Path.GetTempPath();
    }

    static void CopyTree(string from, string to)
    {
        Directory.CreateDirectory(to);
        foreach (string f in Directory.GetFiles(from))
        {
            string name = Path.GetFileName(f);
            if (name.StartsWith("SPICS.exe", StringComparison.Ordinal)) name = "SPICSC.EXE" + name.Substring(9);
            File.Copy(f, Path.Combine(to, name), true);
        }
        foreach (string d in Directory.GetDirectories(from))
            CopyTree(d, Path.Combine(to, Path.GetFileName(d)));
    }

    static string ReadIni(string file, string section, string key)
    {
        if (!File.Exists(file)) return "";
        bool inSection = false;
        foreach (string raw in File.ReadAllLines(file))
        {
            string line = raw.Trim();
            if (line.StartsWith("["))
                inSection = string.Equals(line.Trim('[', ']'), section, StringComparison.OrdinalIgnoreCase);
            else if (inSection && line.Contains("="))
            {
                string[] kv = line.Split(new[] { '=' }, 2);
                if (string.Equals(kv[0].Trim(), key, StringComparison.OrdinalIgnoreCase)) return kv[1].Trim();
            }
        }
        return "";
    }

    // Install folder dialog: a text box with a default folder, Browse, Install and Cancel.
    static string AskFolder(string folder)
    {
        using (var frm = new Form { Text = "SPICS Setup", Width = 480, Height = 150, FormBorderStyle = FormBorderStyle.FixedDialog, StartPosition = FormStartPosition.CenterScreen, MaximizeBox = false, MinimizeBox = false })
        {
            var lbl = new Label { Text = "Install folder:", Left = 10, Top = 12, Width = 440 };
            var txt = new TextBox { Text = folder, Left = 10, Top = 35, Width = 360 };
            var browse = new Button { Text = "Browse", Left = 375, Top = 33, Width = 80 };
            var ok = new Button { Text = "Install", Left = 290, Top = 75, Width = 80, DialogResult = DialogResult.OK };
            var cancel = new Button { Text = "Cancel", Left = 375, Top = 75, Width = 80, DialogResult = DialogResult.Cancel };
            browse.Click += (s, e) =>
            {
                using (var dlg = new FolderBrowserDialog { SelectedPath = txt.Text })
                    if (dlg.ShowDialog(frm) == DialogResult.OK) txt.Text = dlg.SelectedPath;
            };
            frm.Controls.AddRange(new Control[] { lbl, txt, browse, ok, cancel });
            frm.AcceptButton = ok;
            frm.CancelButton = cancel;
            return frm.ShowDialog() == DialogResult.OK ? txt.Text.Trim() : null;
        }
    }
}
