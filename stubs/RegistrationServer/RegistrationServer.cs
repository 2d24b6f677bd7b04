// Stand-in for the maker's registration server, which can't be had: it listens on port 8000 and speaks the
// program's protocol (one request per connection, a four-digit length, then the text ciphered with the
// program's Security). It is a licence server, so it always refuses: a registration is NOTVALIDKEY, an
// earlier registration has no key, an FTP server request gets no server. A download request gets the
// download server of its settings.
using System;
using System.Configuration;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using Personal_Webmaster_XP;

class RegistrationServer
{
    static void Main()
    {
        TcpListener listener = new TcpListener(IPAddress.Parse(ConfigurationManager.AppSettings["Listen"]), 8000);
        listener.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, true);
        listener.Start();
        Console.WriteLine("Registration server stand-in on port 8000");
        while (true)
        {
            using (TcpClient client = listener.AcceptTcpClient())
            {
                try { Answer(client.GetStream()); }
                catch (Exception e) { Console.WriteLine(e.Message); }
            }
        }
    }

    static void Answer(NetworkStream stream)
    {
        Security security = new Security();
        byte[] length = Read(stream, 4);
        byte[] data = Read(stream, int.Parse(Encoding.ASCII.GetString(length)));
        ClientMessage request = new TCPLinkParser().GetMessage(Encoding.ASCII.GetBytes(security.SymDecrypt(data, data.Length)));
        Console.WriteLine("Request " + request.MessageType);
        string reply;
        switch (request.MessageType)
        {
            case "Registration": reply = "RegistrationResponse,NOTVALIDKEY$DUMMY"; break;
            case "ALREADYREGISTERATION": reply = "AlreadyRegisterResponse,$DUMMY"; break;
            case "FTPREQUEST": reply = "FTPServerResponse,$DUMMY"; break;
            case "DOWNLOADREQUEST":
                string[] keys = { "DownloadServer", "DownloadUser", "DownloadPassword", "DownloadPort", "DownloadTemplateDir", "DownloadImageDir" };
                reply = "DownloadServerResponse," + string.Join("$", Array.ConvertAll(keys, k => ConfigurationManager.AppSettings[k])) + "$DUMMY";
                break;
            default: return;
        }
        byte[] answer = security.SymEncrypt(Encoding.ASCII.GetBytes(reply));
        stream.Write(Encoding.ASCII.GetBytes(answer.Length.ToString("D4")), 0, 4);
        stream.Write(answer, 0, answer.Length);
    }

    static byte[] Read(Stream stream, int count)
    {
        byte[] buffer = new byte[count];
        int total = 0, n;
        while (total < count && (n = stream.Read(buffer, total, count - total)) > 0) total += n;
        if (total < count) throw new IOException("Short request");
        return buffer;
    }
}
