// Stand-in for jabber-net's JID and stanza classes (jabber, jabber.protocol, jabber.protocol.client):
// stanzas are XmlElements so the caller can build them on a document and write them.
using System;
using System.Xml;

namespace jabber
{
    /// <summary>An XMPP address: user@server/resource.</summary>
    public class JID
    {
        public string User { get; }
        public string Server { get; }
        public string Resource { get; }

        public JID(string user, string server, string resource)
        {
            User = string.IsNullOrEmpty(user) ? null : user;
            Server = server;
            Resource = string.IsNullOrEmpty(resource) ? null : resource;
        }

        /// <summary>
        /// Splits only at the first '/' and then the first '@' and keeps the parts exactly as
        /// given, with no stringprep normalization or format check, unlike jabber-net's JID, which
        /// prepares each part and throws JIDFormatException on an invalid address.
        /// </summary>
        public JID(string jid)
        {
            int slash = jid.IndexOf('/');
            if (slash >= 0) { Resource = jid.Substring(slash + 1); jid = jid.Substring(0, slash); }
            int at = jid.IndexOf('@');
            if (at >= 0) { User = jid.Substring(0, at); jid = jid.Substring(at + 1); }
            Server = jid;
        }

        public override string ToString() =>
            (User == null ? "" : User + "@") + Server + (Resource == null ? "" : "/" + Resource);
    }
}

namespace jabber.protocol
{
    /// <summary>Raised with the server's answer element, e.g. a SASL failure.</summary>
    public delegate void ProtocolHandler(object sender, XmlElement rp);

    /// <summary>Base of the stanzas: to, from and id attributes.</summary>
    public class Packet : XmlElement
    {
        public const string ClientNS = "jabber:client";

        protected Packet(string name, XmlDocument doc) : base("", name, ClientNS, doc) { }

        public JID To { get => GetJID("to"); set => SetJID("to", value); }
        public JID From { get => GetJID("from"); set => SetJID("from", value); }
        public string ID { get => GetAttribute("id"); set => SetAttribute("id", value); }

        JID GetJID(string name) => HasAttribute(name) ? new JID(GetAttribute(name)) : null;

        void SetJID(string name, JID value)
        {
            if (value == null) RemoveAttribute(name); else SetAttribute(name, value.ToString());
        }

        /// <summary>The text of the first child with this name, or null.</summary>
        protected string GetChildText(string name) => this[name, ClientNS]?.InnerText;

        protected void SetChildText(string name, string value)
        {
            XmlElement child = this[name, ClientNS];
            if (child == null) child = (XmlElement)AppendChild(OwnerDocument.CreateElement(name, ClientNS));
            child.InnerText = value;
        }
    }
}

namespace jabber.protocol.client
{
    public enum PresenceType { available, unavailable, subscribe, subscribed, unsubscribe, unsubscribed, probe, error }

    public enum IQType { get, set, result, error }

    public class Presence : Packet
    {
        public Presence(XmlDocument doc) : base("presence", doc) { }

        /// <summary>available is the absence of a type attribute.</summary>
        public PresenceType Type
        {
            get => HasAttribute("type") ? (PresenceType)Enum.Parse(typeof(PresenceType), GetAttribute("type")) : PresenceType.available;
            set { if (value == PresenceType.available) RemoveAttribute("type"); else SetAttribute("type", value.ToString()); }
        }
    }

    public class Message : Packet
    {
        public Message(XmlDocument doc) : base("message", doc) { }

        public string Body { get => GetChildText("body"); set => SetChildText("body", value); }
    }

    public class IQ : Packet
    {
        public IQ(XmlDocument doc) : base("iq", doc) { }

        public IQType Type
        {
            get => (IQType)Enum.Parse(typeof(IQType), GetAttribute("type"));
            set => SetAttribute("type", value.ToString());
        }
    }

    /// <summary>Builds the typed stanza classes when incoming XML is read into this document.</summary>
    internal class StanzaDocument : XmlDocument
    {
        public override XmlElement CreateElement(string prefix, string localName, string namespaceURI)
        {
            if (prefix == "" && namespaceURI == Packet.ClientNS)
            {
                switch (localName)
                {
                    case "message": return new Message(this);
                    case "presence": return new Presence(this);
                    case "iq": return new IQ(this);
                }
            }
            return base.CreateElement(prefix, localName, namespaceURI);
        }
    }
}
