// Stand-in for Windows Script Host's shell object (CreateObject("Wscript.Shell")), used by 007
// dlgAttachment (opens an attached file) and mdlDBCtl.unblockFile: CurrentDirectory and Run.
// A document opens with this machine's opener (xdg-open); a program starts with its arguments.
using System;
using System.Diagnostics;
using System.IO;
using System.Runtime.InteropServices;

namespace IWshRuntimeLibrary
{
    [ProgId("Wscript.Shell")]
    public class WshShell
    {
        public string CurrentDirectory
        {
            get => Directory.GetCurrentDirectory();
            set => Directory.SetCurrentDirectory(value.Replace('\\', '/'));
        }

        // Command: a program or document, quoted when it holds spaces, then the arguments. WindowStyle is
        // left to the desktop. Returns 0, or the program's exit code when WaitOnReturn is True.
        // Throws when the program or document cannot be found.
        public int Run(string Command, object WindowStyle = null, object WaitOnReturn = null)
        {
            string file, args;
            var cmd = Command.TrimStart();
            if (cmd.StartsWith("\""))
            {
                var end = cmd.IndexOf('"', 1);
                if (end < 0) end = cmd.Length;
                file = cmd.Substring(1, end - 1);
                args = end + 1 < cmd.Length ? cmd.Substring(end + 1).Trim() : "";
            }
            else
            {
                var sp = cmd.IndexOf(' ');
                file = sp < 0 ? cmd : cmd.Substring(0, sp);
                args = sp < 0 ? "" : cmd.Substring(sp + 1).Trim();
            }
            var local = file.Replace('\\', '/');
            ProcessStartInfo info;
            if (File.Exists(local) && !IsProgram(local))
                info = new ProcessStartInfo("xdg-open", "\"" + Path.GetFullPath(local) + "\"");
            else
                info = new ProcessStartInfo(File.Exists(local) ? Path.GetFullPath(local) : file, args);
            info.UseShellExecute = false;
            var p = Process.Start(info);
            if (WaitOnReturn is bool wait && wait)
            {
                p.WaitForExit();
                return p.ExitCode;
            }
            return 0;
        }

        // A program: a native binary (ELF), a script (#!) or a Windows/.NET program (MZ).
        static bool IsProgram(string path)
        {
            var head = new byte[4];
            using (var f = File.OpenRead(path)) f.Read(head, 0, 4);
            return (head[0] == 0x7F && head[1] == (byte)'E' && head[2] == (byte)'L' && head[3] == (byte)'F')
                || (head[0] == (byte)'#' && head[1] == (byte)'!') || (head[0] == (byte)'M' && head[1] == (byte)'Z');
        }
    }
}
