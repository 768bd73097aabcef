// Stand-in for edtFTPnet's EnterpriseDT.Net.Ftp (FTPClient and its types), which NuGet does not
// serve. Only the members 004 calls, handing the work on to FluentFTP.
using System;
using System.IO;
using System.Net;
using FluentFTP;
using FluentFTP.Exceptions;

namespace EnterpriseDT.Net.Ftp
{
    public enum FTPConnectMode { ACTIVE, PASV }

    public enum FTPTransferType { BINARY }

    public class FTPException : Exception
    {
        public FTPException(string message, Exception inner = null) : base(message, inner) { }
    }

    /// <summary>A failed Get or Put; ReplyCode is the server's reply (550: no such file).</summary>
    public class FileTransferException : FTPException
    {
        public FileTransferException(string message, int replyCode, Exception inner = null) : base(message, inner) { ReplyCode = replyCode; }
        public int ReplyCode { get; }
    }

    public class BytesTransferredEventArgs : EventArgs
    {
        public BytesTransferredEventArgs(string remoteFile, long byteCount) { RemoteFile = remoteFile; ByteCount = byteCount; }
        public string RemoteFile { get; }
        public long ByteCount { get; }
    }

    /// <summary>Connect opens the control connection; Login signs in; Get/Put move files in the current directory.</summary>
    public class FTPClient
    {
        private FtpClient _ftp;

        public string RemoteHost { get; set; }
        /// <summary>Milliseconds to wait for the server.</summary>
        public int Timeout { get; set; }
        public FTPConnectMode ConnectMode { get; set; } = FTPConnectMode.PASV;
        public FTPTransferType TransferType { get; set; }

        public event EventHandler<BytesTransferredEventArgs> BytesTransferred;

        public void Connect()
        {
            var host = RemoteHost ?? "";
            var port = 21;
            var colon = host.LastIndexOf(':');
            if (colon > 0 && int.TryParse(host.Substring(colon + 1), out var p)) { port = p; host = host.Substring(0, colon); }
            _ftp = new FtpClient(host) { Port = port };
            if (Timeout > 0)
                _ftp.Config.ConnectTimeout = _ftp.Config.ReadTimeout = _ftp.Config.DataConnectionConnectTimeout = _ftp.Config.DataConnectionReadTimeout = Timeout;
            // FluentFTP signs in as it connects, so its session opens in Login; here the server is only reached.
            try { using (var probe = new System.Net.Sockets.TcpClient()) if (!probe.ConnectAsync(host, port).Wait(Timeout > 0 ? Timeout : -1)) throw new TimeoutException("No answer from " + RemoteHost); }
            catch (Exception ex) { throw new FTPException(ex.Message, ex); }
        }

        public void Login(string user, string password)
        {
            try { _ftp.Credentials = new NetworkCredential(user, password); _ftp.Connect(); }
            catch (Exception ex) { throw new FTPException(ex.Message, ex); }
        }

        public void ChDir(string dir) => Run(() => _ftp.SetWorkingDirectory(dir), dir);

        public byte[] Get(string remoteFile)
        {
            byte[] bytes = null;
            // Every failed Get or Put reports 550 whatever the server answered, whereas edtFTPnet
            // passes on the server's own reply code.
            Run(() => { if (!_ftp.DownloadBytes(out bytes, remoteFile)) throw new FileTransferException("Could not get " + remoteFile, 550); }, remoteFile);
            return bytes;
        }

        public void Get(string localPath, string remoteFile) =>
            Run(() => { if (_ftp.DownloadFile(localPath, remoteFile) == FtpStatus.Failed) throw new FileTransferException("Could not get " + remoteFile, 550); }, remoteFile);

        public void Put(string localPath, string remoteFile) =>
            Run(() =>
            {
                if (_ftp.UploadFile(localPath, remoteFile, FtpRemoteExists.Overwrite) == FtpStatus.Failed)
                    throw new FileTransferException("Could not put " + remoteFile, 550);
                // BytesTransferred is raised once, after a whole upload, with the local file's
                // length, and never for downloads, whereas edtFTPnet raises it as the bytes move
                // in either direction.
                BytesTransferred?.Invoke(this, new BytesTransferredEventArgs(remoteFile, new FileInfo(localPath).Length));
            }, remoteFile);

        public void Quit() => _ftp?.Disconnect();

        /// <summary>True while the control connection is open.</summary>
        public bool IsConnected => _ftp != null && _ftp.IsConnected;

        /// <summary>Closes the connection without the QUIT exchange.</summary>
        public void QuitImmediately() { _ftp?.Dispose(); _ftp = null; }

        private void Run(Action action, string remoteFile)
        {
            _ftp.Config.DataConnectionType = ConnectMode == FTPConnectMode.ACTIVE ? FtpDataConnectionType.AutoActive : FtpDataConnectionType.AutoPassive;
            _ftp.Config.DownloadDataType = _ftp.Config.UploadDataType = FtpDataType.Binary;
            try { action(); }
            catch (FTPException) { throw; }
            catch (Exception ex)
            {
                var reply = ex as FtpCommandException ?? ex.InnerException as FtpCommandException;
                throw new FileTransferException(ex.Message, reply != null && int.TryParse(reply.CompletionCode, out var code) ? code : 0, ex);
            }
        }
    }
}
