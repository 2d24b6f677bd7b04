// Stand-in for the EnterpriseDT.Net.Ftp client library (not served by any registry).
// Only the members FtpProgressBar and FtpUtility (PersonalWebmasterXP) call; the FTP work is handed on to FluentFTP.
using System;
using System.Collections.Generic;
using FluentFTP;

namespace EnterpriseDT.Net.Ftp
{
    public enum FTPConnectMode { PASV, ACTIVE }

    public enum FTPTransferType { BINARY, ASCII }

    public class FTPException : Exception
    {
        public FTPException(string message, Exception inner) : base(message, inner) { }
    }

    /// <summary>One entry of a directory listing.</summary>
    public class FTPFile
    {
        public bool Dir { get; set; }
        public string Name { get; set; }
    }

    public class FTPClient
    {
        private readonly FtpClient client;

        public FTPClient(string host, int port)
        {
            client = new FtpClient(host, port);
            client.Config.DataConnectionType = FtpDataConnectionType.PASV;
            client.Config.UploadDataType = FtpDataType.Binary;
            client.Config.DownloadDataType = FtpDataType.Binary;
        }

        public FTPConnectMode ConnectMode
        {
            set { client.Config.DataConnectionType = value == FTPConnectMode.PASV ? FtpDataConnectionType.PASV : FtpDataConnectionType.PORT; }
        }

        public FTPTransferType TransferType
        {
            set
            {
                FtpDataType type = value == FTPTransferType.BINARY ? FtpDataType.Binary : FtpDataType.ASCII;
                client.Config.UploadDataType = type;
                client.Config.DownloadDataType = type;
            }
        }

        public void Login(string user, string password)
        {
            client.Credentials = new System.Net.NetworkCredential(user, password);
            Run(() => client.Connect());
        }

        public void QuitImmediately()
        {
            try { client.Disconnect(); } catch (Exception) { }
            client.Dispose();
        }

        /// <summary>
        /// In this stub an entry only carries Dir and Name, unlike the library's FTPFile, which
        /// also gives the file's size and last modification time.
        /// </summary>
        public FTPFile[] DirDetails(string dir)
        {
            List<FTPFile> files = new List<FTPFile>();
            foreach (FtpListItem item in Run(() => client.GetListing(dir)))
                files.Add(new FTPFile { Dir = item.Type == FtpObjectType.Directory, Name = item.Name });
            return files.ToArray();
        }

        public string[] Dir(string dir)
        {
            return Run(() => client.GetNameListing(dir));
        }

        public void ChDir(string dir)
        {
            Run(() => client.SetWorkingDirectory(dir));
        }

        public string Pwd()
        {
            return Run(() => client.GetWorkingDirectory());
        }

        public string GetSystem()
        {
            return Run(() => client.Execute("SYST")).Message;
        }

        public void Delete(string remoteFile)
        {
            Run(() => client.DeleteFile(remoteFile));
        }

        public void Put(string localPath, string remotePath)
        {
            Check(Run(() => client.UploadFile(localPath, remotePath, FtpRemoteExists.Overwrite)), remotePath);
        }

        public void Get(string localPath, string remotePath)
        {
            Check(Run(() => client.DownloadFile(localPath, remotePath, FtpLocalExists.Overwrite)), remotePath);
        }

        public void MkDir(string dir)
        {
            Expect(Run(() => client.Execute("MKD " + dir)));
        }

        public void RmDir(string dir)
        {
            Expect(Run(() => client.Execute("RMD " + dir)));
        }

        public bool Site(string command)
        {
            return Run(() => client.Execute("SITE " + command)).Success;
        }

        private static void Check(FtpStatus status, string path)
        {
            if (status == FtpStatus.Failed)
                throw new FTPException("Transfer of " + path + " failed", null);
        }

        private static void Expect(FtpReply reply)
        {
            if (!reply.Success)
                throw new FTPException(reply.Code + " " + reply.Message, null);
        }

        private static void Run(Action action)
        {
            Run(() => { action(); return true; });
        }

        private static T Run<T>(Func<T> action)
        {
            try
            {
                return action();
            }
            catch (FluentFTP.Exceptions.FtpException e)
            {
                throw new FTPException(e.Message, e);
            }
        }
    }
}
