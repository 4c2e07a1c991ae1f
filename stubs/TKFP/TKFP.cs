// Stand-in for the TKFP FTP client library (namespaces TKFP.Net and TKFP.IO) that 007 dlgFtpSend
// uploads the databases with: only the members it calls, handing on to FluentFTP. Explicit FTPS
// (AuthenticationProtocols.Tls) is FluentFTP's explicit encryption; the server's certificate is
// accepted as it is (the office server and the local test server use self-signed ones).
// The cache intervals are kept; there is no cache here, each Refresh reads the listing again.
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using FluentFTP;

namespace TKFP.Net
{
    public enum ConnectionModes { Active, Passive }
    public enum ListType { List, Nlist }
    public enum AuthenticationProtocols { None, Tls }
    public enum TransferTypes { Ascii, Binary }

    public class MessageArgs : EventArgs
    {
        public MessageArgs(string message) { Message = message; }
        public string Message { get; }
    }

    public delegate void MessageEventHandler(object sender, MessageArgs e);

    public class BasicFtpLogon
    {
        public BasicFtpLogon(string user, string password) { User = user; Password = password; }
        public string User { get; }
        public string Password { get; }
    }

    // Reads listings in the MS-DOS (Windows/IIS) style.
    public class MsdosListDataLoader
    {
        internal FtpParser Parser => FtpParser.Windows;
    }

    public class FtpClient
    {
        internal readonly FluentFTP.FtpClient Inner;

        public FtpClient(BasicFtpLogon logon, string host, int port)
        {
            Inner = new FluentFTP.FtpClient(host, logon.User, logon.Password, port);
            Inner.Config.ValidateAnyCertificate = true;
            Inner.LegacyLogger = OnLog;
        }

        public event MessageEventHandler MessageReceive;
        public event MessageEventHandler MessageSend;

        public ConnectionModes ConnectionMode { get; set; } = ConnectionModes.Passive;
        public ListType ListType { get; set; } = ListType.List;
        public int ListCacheValidityInterval { get; set; }
        public int FileSystemCacheValidityInterval { get; set; }
        public AuthenticationProtocols AuthenticationProtocol { get; set; } = AuthenticationProtocols.None;
        public MsdosListDataLoader ListDataLoader { get; set; }
        public string FileNameCharset { get; set; }

        public bool IsEncrypted => Inner.IsConnected && Inner.IsEncrypted;
        public bool IsListTransferEncrypted { get; set; }
        public bool IsFileTransferEncrypted { get; set; }

        public bool Connect()
        {
            Inner.Config.DataConnectionType = ConnectionMode == ConnectionModes.Passive
                ? FtpDataConnectionType.AutoPassive : FtpDataConnectionType.AutoActive;
            Inner.Config.EncryptionMode = AuthenticationProtocol == AuthenticationProtocols.Tls
                ? FtpEncryptionMode.Explicit : FtpEncryptionMode.None;
            if (ListDataLoader != null) Inner.Config.ListingParser = ListDataLoader.Parser;
            if (!string.IsNullOrEmpty(FileNameCharset))
                Inner.Encoding = Encoding.GetEncoding(FileNameCharset == "sjis" ? "shift_jis" : FileNameCharset);
            try
            {
                Inner.Connect();
                return true;
            }
            catch (Exception ex)
            {
                MessageReceive?.Invoke(this, new MessageArgs(ex.Message));
                return false;
            }
        }

        public void Close()
        {
            try { if (Inner.IsConnected) Inner.Disconnect(); }
            catch (Exception ex) { MessageReceive?.Invoke(this, new MessageArgs(ex.Message)); }
            Inner.Dispose();
        }

        // Data connections are encrypted when the connection is and the caller asked for it.
        internal void PrepareTransfer(bool listing)
        {
            Inner.Config.DataConnectionEncryption = listing ? IsListTransferEncrypted : IsFileTransferEncrypted;
        }

        void OnLog(FtpTraceLevel level, string text)
        {
            if (text.StartsWith("Command:", StringComparison.Ordinal))
                MessageSend?.Invoke(this, new MessageArgs(text.Substring(8).Trim()));
            else if (text.StartsWith("Response:", StringComparison.Ordinal))
                MessageReceive?.Invoke(this, new MessageArgs(text.Substring(9).Trim()));
        }
    }
}

namespace TKFP.IO
{
    using TKFP.Net;

    public class DirectoryInfo
    {
        public DirectoryInfo(FtpClient ftpClient, string path)
        {
            FtpClient = ftpClient;
            path = string.IsNullOrEmpty(path) ? "/" : path.Replace('\\', '/');
            FullName = path.EndsWith("/", StringComparison.Ordinal) ? path : path + "/";
        }

        public FtpClient FtpClient { get; }
        // Always ends with "/", so a file name can be appended.
        public string FullName { get; }
        public string[] Names { get; private set; } = new string[0];

        // Reads the folder's listing again (names only with ListType.Nlist).
        public void Refresh()
        {
            FtpClient.PrepareTransfer(true);
            if (FtpClient.ListType == ListType.Nlist)
                Names = FtpClient.Inner.GetNameListing(FullName);
            else
            {
                var names = new List<string>();
                foreach (var item in FtpClient.Inner.GetListing(FullName)) names.Add(item.Name);
                Names = names.ToArray();
            }
        }
    }

    public class FileInfo
    {
        public FileInfo(FtpClient ftpClient, string path)
        {
            FtpClient = ftpClient;
            FullName = path.Replace('\\', '/');
        }

        public FtpClient FtpClient { get; }
        public string FullName { get; }
        public TransferTypes TransferType { get; set; } = TransferTypes.Binary;

        // Uploads the local file to this remote file, replacing it.
        public void ReadFrom(string localPath)
        {
            FtpClient.PrepareTransfer(false);
            FtpClient.Inner.Config.UploadDataType = TransferType == TransferTypes.Binary ? FtpDataType.Binary : FtpDataType.ASCII;
            var status = FtpClient.Inner.UploadFile(localPath, FullName, FtpRemoteExists.Overwrite);
            if (status == FtpStatus.Failed)
                throw new IOException("Upload failed: " + FullName);
        }
    }
}
