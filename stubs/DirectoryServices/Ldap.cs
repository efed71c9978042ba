// Stand-in for ADSI (System.DirectoryServices), which exists only on Windows. This file holds the
// plumbing that the public classes share: ADsPath parsing, the connection to the stand-in slapd
// domain controllers through Mono's Novell.Directory.Ldap, and the typing of values as ADSI types
// them (large integers, Booleans, integers, binary, DNs in AD's upper-case form).
// Settings: ADSI_DOMAIN names this machine's domain; ADSI_SERVER (host:port) is the domain
// controller that the domain name and server-less paths reach.
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Runtime.InteropServices;
using System.Text.RegularExpressions;
using Novell.Directory.Ldap;

namespace System.DirectoryServices
{
    internal static class Ldap
    {
        static readonly string[] SchemaFiles = { "core", "cosine", "inetorgperson", "nis", "msuser" };
        static Dictionary<string, string> syntaxes;

        /// <summary>Splits "LDAP://server/DN", "LDAP://DN", "LDAP://server" into its parts.</summary>
        public static void ParsePath(string path, out string server, out string dn)
        {
            string rest = path ?? "";
            if (rest.StartsWith("LDAP://", StringComparison.OrdinalIgnoreCase)) rest = rest.Substring(7);
            else if (rest.StartsWith("LDAP:", StringComparison.OrdinalIgnoreCase)) rest = rest.Substring(5);
            int slash = rest.IndexOf('/');
            string first = slash < 0 ? rest : rest.Substring(0, slash);
            if (first.IndexOf('=') >= 0 || first.Equals("RootDSE", StringComparison.OrdinalIgnoreCase))
            {
                server = null;
                dn = rest;
            }
            else
            {
                server = first.Length == 0 ? null : first;
                dn = slash < 0 ? null : rest.Substring(slash + 1);
            }
        }

        /// <summary>The domain controller that a path's server part reaches: the domain name and no
        /// server at all reach ADSI_SERVER.</summary>
        public static string Resolve(string server)
        {
            string domain = Environment.GetEnvironmentVariable("ADSI_DOMAIN");
            if (server == null || (domain != null && server.Equals(domain, StringComparison.OrdinalIgnoreCase)))
                return Environment.GetEnvironmentVariable("ADSI_SERVER");
            return server;
        }

        static readonly Dictionary<string, LdapConnection> connections = new Dictionary<string, LdapConnection>();

        /// <summary>
        /// Runs one piece of work on the connection for this server and these credentials. The
        /// connection is made and bound once and then kept, and one piece of work at a time uses it:
        /// Mono's Novell.Directory.Ldap fails on its reader thread when a connection closes while a
        /// reply is still being handed over. A connection that the server dropped is made anew.
        /// </summary>
        public static T Use<T>(string server, string user, string password, Func<LdapConnection, T> work)
        {
            string target = Resolve(server);
            if (string.IsNullOrEmpty(target))
                throw new COMException("The specified domain either does not exist or could not be contacted.");
            string key = target + "\n" + user + "\n" + password;
            LdapConnection conn;
            lock (connections)
            {
                if (!connections.TryGetValue(key, out conn))
                {
                    conn = Connect(target, user, password);
                    connections[key] = conn;
                }
            }
            lock (conn)
            {
                try
                {
                    return work(conn);
                }
                catch (LdapException e)
                {
                    if (e.ResultCode == LdapException.CONNECT_ERROR || e.ResultCode == LdapException.SERVER_DOWN)
                        lock (connections) connections.Remove(key);
                    throw Fail(e);
                }
            }
        }

        static LdapConnection Connect(string target, string user, string password)
        {
            int colon = target.LastIndexOf(':');
            string host = colon < 0 ? target : target.Substring(0, colon);
            int port = colon < 0 ? 389 : int.Parse(target.Substring(colon + 1), CultureInfo.InvariantCulture);
            var conn = new LdapConnection();
            // ADSI hands over every result however many there are: no client-side limit.
            LdapSearchConstraints unlimited = conn.SearchConstraints;
            unlimited.MaxResults = 0;
            conn.Constraints = unlimited;
            try
            {
                conn.Connect(host, port);
                if (!string.IsNullOrEmpty(user))
                    conn.Bind(LdapConnection.Ldap_V3, UserDn(conn, user), password ?? "");
                return conn;
            }
            catch (LdapException e)
            {
                // A connection whose bind failed is left to the collector; see Use.
                throw Fail(e);
            }
        }

        /// <summary>A logon name (DOMAIN\name, name@domain or name) is looked up as AD does.</summary>
        static string UserDn(LdapConnection conn, string user)
        {
            if (user.IndexOf('=') >= 0) return user;
            string name = user.Substring(user.IndexOf('\\') + 1);
            string filter = "(|(sAMAccountName=" + Escape(name) + ")(userPrincipalName=" + Escape(name) + "))";
            var found = conn.Search(DefaultNamingContext(conn), LdapConnection.SCOPE_SUB, filter, new[] { "1.1" }, false);
            // Every reply is read before the connection closes: Novell's reader thread fails on
            // a reply that arrives for a search already left.
            string dn = user;
            while (found.hasMore())
            {
                string next = found.next().DN;
                if (dn == user) dn = next;
            }
            return dn;
        }

        public static string DefaultNamingContext(LdapConnection conn)
        {
            LdapEntry root = conn.Read("", new[] { "defaultNamingContext" });
            LdapAttribute attr = root.getAttribute("defaultNamingContext");
            return attr == null ? "" : attr.StringValue;
        }

        static string Escape(string value)
        {
            return Regex.Replace(value, @"[\\*()\0]", m => "\\" + ((int)m.Value[0]).ToString("x2"));
        }

        public static Exception Fail(LdapException e)
        {
            string detail = string.IsNullOrEmpty(e.LdapErrorMessage) ? "" : " " + e.LdapErrorMessage;
            return new COMException(e.Message + detail, unchecked((int)0x80072020));
        }

        /// <summary>Writes DNs as AD returns them: "CN=a,OU=b,DC=c".</summary>
        public static string AdDn(string dn)
        {
            return dn == null ? null : Regex.Replace(dn, @"(^|(?<!\\),)\s*([A-Za-z][A-Za-z0-9-]*)=", m => m.Groups[1].Value + m.Groups[2].Value.ToUpperInvariant() + "=");
        }

        public static string ParentDn(string dn)
        {
            Match m = Regex.Match(dn ?? "", @"(?<!\\),");
            return m.Success ? dn.Substring(m.Index + 1) : "";
        }

        public static string Rdn(string dn)
        {
            Match m = Regex.Match(dn ?? "", @"(?<!\\),");
            return m.Success ? dn.Substring(0, m.Index) : dn;
        }

        /// <summary>The syntax of each attribute, as Debian's schema files (msuser.schema for AD's) record it.</summary>
        static string Syntax(string attribute)
        {
            lock (SchemaFiles)
            {
                if (syntaxes == null)
                {
                    syntaxes = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
                    foreach (string name in SchemaFiles)
                    {
                        string file = "/etc/ldap/schema/" + name + ".schema";
                        string text = File.Exists(file) ? File.ReadAllText(file) : "";
                        text = Regex.Replace(text, @"^#.*$", "", RegexOptions.Multiline);
                        foreach (Match m in Regex.Matches(text, @"NAME '([^']+)'[^)]*?SYNTAX '?([\w.]+)"))
                            syntaxes[m.Groups[1].Value] = m.Groups[2].Value;
                    }
                }
                string syntax;
                return syntaxes.TryGetValue(attribute, out syntax) ? syntax : "";
            }
        }

        /// <summary>Types an attribute's values the way ADSI hands them over.</summary>
        public static List<object> Values(LdapAttribute attribute)
        {
            var list = new List<object>();
            string syntax = Syntax(attribute.Name);
            // Octet strings, and what AD holds as octets: binary, JPEG and certificates.
            if (syntax.EndsWith(".40") || syntax.EndsWith(".5") || syntax.EndsWith(".28") || syntax.EndsWith(".8"))
            {
                foreach (sbyte[] raw in attribute.ByteValueArray)
                {
                    var bytes = new byte[raw.Length];
                    Buffer.BlockCopy(raw, 0, bytes, 0, raw.Length);
                    list.Add(bytes);
                }
                return list;
            }
            foreach (string text in attribute.StringValueArray)
            {
                long number;
                if (syntax == "MSADlargeInteger" && long.TryParse(text, NumberStyles.Integer, CultureInfo.InvariantCulture, out number))
                    list.Add(new ActiveDs.LargeIntegerClass { HighPart = (int)(number >> 32), LowPart = (int)(number & 0xFFFFFFFF) });
                else if (syntax.EndsWith(".27") && long.TryParse(text, NumberStyles.Integer, CultureInfo.InvariantCulture, out number))
                    list.Add((int)number);
                else if (syntax.EndsWith(".7"))
                    list.Add(text.Equals("TRUE", StringComparison.OrdinalIgnoreCase));
                else if (syntax.EndsWith(".12"))
                    list.Add(AdDn(text));
                else
                    list.Add(text);
            }
            return list;
        }

        /// <summary>Turns a value given to ADSI back into its LDAP form.</summary>
        public static LdapAttribute Attribute(string name, IList<object> values)
        {
            var attribute = new LdapAttribute(name);
            foreach (object value in values)
            {
                var large = value as ActiveDs.IADsLargeInteger;
                var bytes = value as byte[];
                if (bytes != null)
                {
                    var raw = new sbyte[bytes.Length];
                    Buffer.BlockCopy(bytes, 0, raw, 0, bytes.Length);
                    attribute.addValue(raw);
                }
                else if (large != null)
                    attribute.addValue((((long)large.HighPart << 32) + (uint)large.LowPart).ToString(CultureInfo.InvariantCulture));
                else if (value is bool)
                    attribute.addValue((bool)value ? "TRUE" : "FALSE");
                else
                    attribute.addValue(Convert.ToString(value, CultureInfo.InvariantCulture));
            }
            return attribute;
        }

        /// <summary>The attributes of one entry, with those that AD always has and slapd does not store.</summary>
        public static Dictionary<string, List<object>> Read(LdapEntry entry)
        {
            var result = new Dictionary<string, List<object>>(StringComparer.OrdinalIgnoreCase);
            foreach (LdapAttribute attribute in entry.getAttributeSet())
                result[attribute.Name] = Values(attribute);
            if (entry.DN.Length > 0)
            {
                string dn = AdDn(entry.DN);
                result["distinguishedName"] = new List<object> { dn };
                string rdn = Rdn(dn);
                result["name"] = new List<object> { rdn.Substring(rdn.IndexOf('=') + 1) };
            }
            return result;
        }

        public static readonly string[] AllAttributes = { "*", "structuralObjectClass" };
        public static readonly string[] RootDseAttributes = { "*", "+" };
    }
}
