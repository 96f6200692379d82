// Stand-in for jabber-net's client connection (jabber.client.JabberClient, jabber.connection.StanzaStream,
// bedrock.net.AsyncSocket): TCP or direct TLS, stream open, SASL PLAIN, resource bind, in-band
// registration (XEP-0077); events are raised on the connection's background thread.
using System;
using System.ComponentModel;
using System.IO;
using System.Net.Security;
using System.Net.Sockets;
using System.Security;
using System.Security.Authentication;
using System.Text;
using System.Threading;
using System.Xml;
using jabber.connection;
using jabber.protocol;
using jabber.protocol.client;

namespace bedrock
{
    public delegate void ObjectHandler(object sender);
}

namespace bedrock.util
{
    public delegate void ExceptionHandler(object sender, Exception ex);
}

namespace bedrock.net
{
    /// <summary>Opens the socket, with TLS from the first byte when asked.</summary>
    public static class AsyncSocket
    {
        /// <summary>Accept a server certificate whose chain ends in an untrusted (e.g. self-signed) root.</summary>
        public static bool UntrustedRootOK;

        internal static Stream Open(string host, int port, bool ssl, string certName)
        {
            var tcp = new TcpClient();
            tcp.Connect(host, port);
            Stream net = tcp.GetStream();
            if (!ssl) return net;
            var tls = new SslStream(net, false, (s, cert, chain, errors) =>
                errors == SslPolicyErrors.None ||
                (UntrustedRootOK && errors == SslPolicyErrors.RemoteCertificateChainErrors));
            tls.AuthenticateAsClient(certName, null, SslProtocols.Tls12, false);
            return tls;
        }
    }
}

namespace jabber.connection
{
    public delegate void StanzaStreamHandler(object sender, StanzaStream stream);

    /// <summary>One XMPP stream: writes text, reads the top-level elements one at a time.</summary>
    public class StanzaStream
    {
        const string StreamsNS = "http://etherx.jabber.org/streams";
        readonly object writeLock = new object();
        readonly XmlDocument inDoc = new StanzaDocument();
        Stream net;
        XmlReader reader;
        internal volatile bool Closing;
        internal Thread Thread;

        internal void Connect(string host, int port, bool ssl, string server)
        {
            net = bedrock.net.AsyncSocket.Open(host, port, ssl, server);
        }

        /// <summary>Sends the stream header and returns the server's stream:features.</summary>
        internal XmlElement Open(string server)
        {
            Send("<?xml version='1.0'?><stream:stream to='" + SecurityElement.Escape(server) +
                 "' xmlns='jabber:client' xmlns:stream='" + StreamsNS + "' version='1.0'>");
            reader = XmlReader.Create(net, new XmlReaderSettings { DtdProcessing = DtdProcessing.Prohibit, XmlResolver = null });
            reader.MoveToContent();
            if (reader.LocalName != "stream" || reader.NamespaceURI != StreamsNS) throw new IOException("not an XMPP stream");
            XmlElement features = Next();
            if (features == null || features.LocalName != "features") throw new IOException("no stream features");
            return features;
        }

        /// <summary>The next top-level element, or null when the server ends the stream.</summary>
        internal XmlElement Next()
        {
            while (reader.Read())
            {
                if (reader.NodeType == XmlNodeType.EndElement) return null;
                if (reader.NodeType != XmlNodeType.Element) continue;
                // A subtree reader stops at the end tag, so no read waits for the next stanza.
                using (XmlReader sub = reader.ReadSubtree())
                {
                    var el = (XmlElement)inDoc.ReadNode(sub);
                    if (el.LocalName == "error" && el.NamespaceURI == StreamsNS) throw new IOException("stream error: " + el.InnerXml);
                    return el;
                }
            }
            return null;
        }

        internal void Send(string xml)
        {
            byte[] data = Encoding.UTF8.GetBytes(xml);
            lock (writeLock)
            {
                net.Write(data, 0, data.Length);
                net.Flush();
            }
        }

        internal void Abort()
        {
            try { net?.Close(); } catch (IOException) { }
        }
    }
}

namespace jabber.client
{
    public delegate void MessageHandler(object sender, Message msg);
    public delegate void IQHandler(object sender, IQ iq);

    /// <summary>A client connection: set the account and host, Connect(), then Write stanzas.</summary>
    public class JabberClient : Component
    {
        const string SaslNS = "urn:ietf:params:xml:ns:xmpp-sasl";
        const string RegisterID = "register1";
        volatile StanzaStream current;
        volatile bool authenticated;

        public string User { get; set; }
        public string Server { get; set; }
        public string Password { get; set; }
        /// <summary>The host to connect to; the Server name when empty.</summary>
        public string NetworkHost { get; set; }
        public int Port { get; set; } = 5222;
        public bool SSL { get; set; }
        public bool IsAuthenticated => authenticated;
        /// <summary>The document to build outgoing stanzas on.</summary>
        public XmlDocument Document { get; } = new XmlDocument();

        public event StanzaStreamHandler OnConnect;
        public event bedrock.ObjectHandler OnAuthenticate;
        public event MessageHandler OnMessage;
        public event bedrock.util.ExceptionHandler OnError;
        public event bedrock.ObjectHandler OnDisconnect;
        public event ProtocolHandler OnAuthError;
        public event IQHandler OnRegistered;

        /// <summary>Connects and logs in on a background thread; a previous connection is dropped silently.</summary>
        public void Connect() => Start(true, null);

        /// <summary>Registers jid's user with Password (XEP-0077), on the open stream or on a new one.</summary>
        public void Register(JID jid)
        {
            StanzaStream s = current;
            if (s != null && !authenticated) SendRegister(s, jid.User);
            else Start(false, jid.User);
        }

        public void Write(XmlElement el)
        {
            StanzaStream s = current;
            if (s == null) throw new InvalidOperationException("not connected");
            s.Send(el.OuterXml);
        }

        /// <summary>Ends the stream and waits briefly for the server to close it.</summary>
        public void Close()
        {
            StanzaStream s = current;
            if (s == null) return;
            s.Closing = true;
            try { s.Send("</stream:stream>"); } catch (IOException) { }
            if (s.Thread != Thread.CurrentThread) s.Thread.Join(3000);
            s.Abort();
        }

        void Start(bool login, string registerUser)
        {
            var s = new StanzaStream();
            StanzaStream old = current;
            current = s;
            authenticated = false;
            old?.Abort();
            s.Thread = new Thread(() => Run(s, login, registerUser)) { IsBackground = true, Name = "JabberClient" };
            s.Thread.Start();
        }

        void Run(StanzaStream s, bool login, string registerUser)
        {
            Exception error = null;
            try
            {
                s.Connect(string.IsNullOrEmpty(NetworkHost) ? Server : NetworkHost, Port, SSL, Server);
                s.Open(Server);
                if (current == s) OnConnect?.Invoke(this, s);
                if (login) Login(s);
                else SendRegister(s, registerUser);
                XmlElement el;
                while ((el = s.Next()) != null) Dispatch(s, el);
            }
            catch (Exception ex) { error = ex; }
            s.Abort();
            if (current != s) return;
            authenticated = false;
            if (error != null && !s.Closing) OnError?.Invoke(this, error);
            OnDisconnect?.Invoke(this);
        }

        void Login(StanzaStream s)
        {
            string plain = Convert.ToBase64String(Encoding.UTF8.GetBytes("\0" + User + "\0" + Password));
            s.Send("<auth xmlns='" + SaslNS + "' mechanism='PLAIN'>" + plain + "</auth>");
            XmlElement answer = s.Next();
            if (answer == null) return;
            if (answer.LocalName != "success")
            {
                // The stream stays open, so the caller may Register on it.
                OnAuthError?.Invoke(this, answer);
                return;
            }
            XmlElement features = s.Open(Server);
            s.Send("<iq type='set' id='bind1'><bind xmlns='urn:ietf:params:xml:ns:xmpp-bind'/></iq>");
            Expect(s, "bind1");
            XmlElement session = features["session", "urn:ietf:params:xml:ns:xmpp-session"];
            if (session != null && session["optional", session.NamespaceURI] == null)
            {
                s.Send("<iq type='set' id='session1'><session xmlns='urn:ietf:params:xml:ns:xmpp-session'/></iq>");
                Expect(s, "session1");
            }
            // Initial presence: the server routes messages for the bare JID only to available resources.
            s.Send("<presence/>");
            authenticated = true;
            OnAuthenticate?.Invoke(this);
        }

        /// <summary>Reads until the answer to the IQ with this id, handling whatever comes before it.</summary>
        void Expect(StanzaStream s, string id)
        {
            XmlElement el;
            while ((el = s.Next()) != null)
            {
                if (el is IQ iq && iq.ID == id)
                {
                    if (iq.Type == IQType.error) throw new IOException("request " + id + " failed: " + iq.InnerXml);
                    return;
                }
                Dispatch(s, el);
            }
            throw new IOException("stream closed");
        }

        void SendRegister(StanzaStream s, string user)
        {
            s.Send("<iq type='set' id='" + RegisterID + "'><query xmlns='jabber:iq:register'><username>" +
                   SecurityElement.Escape(user) + "</username><password>" + SecurityElement.Escape(Password) +
                   "</password></query></iq>");
        }

        void Dispatch(StanzaStream s, XmlElement el)
        {
            if (el is Message msg) OnMessage?.Invoke(this, msg);
            else if (el is IQ iq)
            {
                if (iq.ID == RegisterID) OnRegistered?.Invoke(this, iq);
                else if (iq.Type == IQType.get || iq.Type == IQType.set)
                {
                    // Answer pings; refuse other requests, as a client must answer every get/set.
                    bool ping = iq["ping", "urn:xmpp:ping"] != null;
                    string to = iq.HasAttribute("from") ? " to='" + SecurityElement.Escape(iq.GetAttribute("from")) + "'" : "";
                    s.Send("<iq type='" + (ping ? "result" : "error") + "' id='" + SecurityElement.Escape(iq.ID) + "'" + to + ">" +
                           (ping ? "" : "<error type='cancel'><service-unavailable xmlns='urn:ietf:params:xml:ns:xmpp-stanzas'/></error>") +
                           "</iq>");
                }
            }
        }
    }
}
