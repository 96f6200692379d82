// Stand-in IM sender (the order server's side of the IM channel), for runs and tests:
// mono ImSender.exe <host> <port> <server> <user> <password> <toJid> <body>
// Logs in over direct TLS (accepting a self-signed certificate), sends one message, closes, exits 0 when sent.
using System;
using System.Threading;
using bedrock.net;
using jabber;
using jabber.client;
using jabber.protocol.client;

static class Program
{
    static int Main(string[] args)
    {
        if (args.Length != 7)
        {
            Console.Error.WriteLine("usage: ImSender <host> <port> <server> <user> <password> <toJid> <body>");
            return 2;
        }
        AsyncSocket.UntrustedRootOK = true;
        var client = new JabberClient
        {
            NetworkHost = args[0], Port = int.Parse(args[1]), SSL = true,
            Server = args[2], User = args[3], Password = args[4]
        };
        var done = new ManualResetEvent(false);
        bool sent = false;
        client.OnAuthenticate += sender =>
        {
            var msg = new Message(client.Document) { To = new JID(args[5]), Body = args[6] };
            client.Write(msg);
            sent = true;
            done.Set();
        };
        client.OnAuthError += (sender, rp) => { Console.Error.WriteLine("login refused: " + rp.OuterXml); done.Set(); };
        client.OnError += (sender, ex) => Console.Error.WriteLine("error: " + ex.Message);
        client.OnDisconnect += sender => done.Set();
        client.Connect();
        if (!done.WaitOne(20000)) Console.Error.WriteLine("timed out");
        client.Close();
        return sent ? 0 : 1;
    }
}
