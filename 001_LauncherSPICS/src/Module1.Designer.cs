namespace Launcher_SPICS;

using System.Runtime.InteropServices;

internal static class Module1
{

    [DllImport("kernel32.dll", EntryPoint = "GetUserDefaultLCID", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
    public static extern int GetUserDefaultLCID();
    
    // INI ファイル読み込み
    [DllImport("kernel32", SetLastError = true, EntryPoint = "GetPrivateProfileString", CharSet = CharSet.Auto)]
    public static extern uint GetPrivateProfileString(
        [MarshalAs(UnmanagedType.LPTStr)] string lpApplicationName,
        [MarshalAs(UnmanagedType.LPTStr)] string lpKeyName,
        [MarshalAs(UnmanagedType.LPTStr)] string lpDefault,
        [MarshalAs(UnmanagedType.LPTStr)] System.Text.StringBuilder lpReturnedString,
        uint nSize,
        [MarshalAs(UnmanagedType.LPTStr)] string lpFileName);

        // INI ファイルから指定キーの値を取得
    public static string GetINIValue(ref string Section, ref string KEY, ref string ININame)
    {
        var buf = new System.Text.StringBuilder(256);

        // INIファイルから指定キーの値を取得
        var ret = GetPrivateProfileString(Section, KEY, "ERROR", buf, System.Convert.ToUInt32(buf.Capacity), ININame);

        // バッファから文字列を取出し
        return buf.ToString();
    }

    // 管理者判定
    public static bool IsAdministrator()
    {
        System.Security.Principal.WindowsIdentity wi;

        wi = System.Security.Principal.WindowsIdentity.GetCurrent();

        var wp = new System.Security.Principal.WindowsPrincipal(wi);

        return wp.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator);
    }
}
