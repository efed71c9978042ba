// Stand-in for ADSI's DirectoryEntry (System.DirectoryServices exists only on Windows): one entry
// of the stand-in slapd domain controllers, read and written through Novell.Directory.Ldap.
// Only the members that the project calls are here.
using System.Collections;
using System.Collections.Generic;
using Novell.Directory.Ldap;

namespace System.DirectoryServices
{
    public enum AuthenticationTypes { None = 0, Secure = 1, Encryption = 2, ReadonlyServer = 4, Anonymous = 16, FastBind = 32, Signing = 64, Sealing = 128, Delegation = 256, ServerBind = 512 }

    public class DirectoryEntry : IDisposable
    {
        readonly string user, password;
        string server, dn, path;
        Dictionary<string, List<object>> cache;
        readonly HashSet<string> changed = new HashSet<string>(StringComparer.OrdinalIgnoreCase);

        public DirectoryEntry() : this("") { }
        public DirectoryEntry(string path) : this(path, null, null) { }
        public DirectoryEntry(string path, string username, string password) : this(path, username, password, AuthenticationTypes.Secure) { }

        /// <summary>
        /// The authentication type is ignored in this stub: every bind is a simple bind with the
        /// given name and password. ADSI uses these flags to choose how it binds and whether it
        /// signs or encrypts the traffic.
        /// </summary>
        public DirectoryEntry(string path, string username, string password, AuthenticationTypes authenticationType)
        {
            this.path = path ?? "";
            user = username;
            this.password = password;
            Ldap.ParsePath(this.path, out server, out dn);
        }

        internal DirectoryEntry(DirectoryEntry origin, string entryDn, Dictionary<string, List<object>> attributes)
            : this(origin.ChildPath(entryDn), origin.user, origin.password)
        {
            cache = attributes;
        }

        string ChildPath(string entryDn)
        {
            return "LDAP://" + (server == null ? "" : server + "/") + entryDn;
        }

        /// <summary>A new entry on the same path and credentials that reads its properties afresh.</summary>
        internal DirectoryEntry Rebind()
        {
            return new DirectoryEntry(path, user, password);
        }

        /// <summary>Runs work on this entry's connection (see Ldap.Use).</summary>
        internal T Use<T>(Func<LdapConnection, T> work)
        {
            return Ldap.Use(server, user, password, work);
        }

        bool IsRootDse
        {
            get { return dn != null && dn.Equals("RootDSE", StringComparison.OrdinalIgnoreCase); }
        }

        /// <summary>The entry's DN; a path without one binds the domain's defaultNamingContext.</summary>
        internal string Dn
        {
            get
            {
                if (string.IsNullOrEmpty(dn))
                {
                    dn = Use(conn => Ldap.AdDn(Ldap.DefaultNamingContext(conn)));
                }
                return dn;
            }
        }

        internal Dictionary<string, List<object>> Cache
        {
            get
            {
                if (cache == null)
                {
                    string entryDn = IsRootDse ? "" : Dn;
                    cache = Use(conn => Ldap.Read(conn.Read(entryDn, IsRootDse ? Ldap.RootDseAttributes : Ldap.AllAttributes)));
                }
                return cache;
            }
        }

        internal void MarkChanged(string name)
        {
            changed.Add(name);
        }

        public string Path
        {
            get { return path; }
        }

        public string Name
        {
            get { return IsRootDse ? "RootDSE" : Ldap.Rdn(Dn); }
        }

        public PropertyCollection Properties
        {
            get { return new PropertyCollection(this); }
        }

        public string SchemaClassName
        {
            get
            {
                List<object> values;
                if (Cache.TryGetValue("structuralObjectClass", out values) && values.Count > 0) return (string)values[0];
                return Cache.TryGetValue("objectClass", out values) && values.Count > 0 ? (string)values[values.Count - 1] : "";
            }
        }

        public DirectoryEntry Parent
        {
            get { return new DirectoryEntry(ChildPath(Ldap.ParentDn(Dn)), user, password); }
        }

        public DirectoryEntries Children
        {
            get { return new DirectoryEntries(this); }
        }

        /// <summary>
        /// Each call gives a fresh configuration object, and in this stub its settings never reach
        /// the connection. ADSI applies them as options of the bound object.
        /// </summary>
        public DirectoryEntryConfiguration Options
        {
            get { return new DirectoryEntryConfiguration(this); }
        }

        internal string ServerName
        {
            get { return Ldap.Resolve(server); }
        }

        /// <summary>Nothing to release: the connections are kept per server and credentials (Ldap.Use).</summary>
        public void Dispose()
        {
        }

        /// <summary>Writes the changed properties to the directory.</summary>
        public void CommitChanges()
        {
            if (changed.Count == 0) return;
            var mods = new List<LdapModification>();
            foreach (string name in changed)
                mods.Add(new LdapModification(LdapModification.REPLACE, Ldap.Attribute(name, Cache[name])));
            string entryDn = Dn;
            Use(conn => { conn.Modify(entryDn, mods.ToArray()); return true; });
            changed.Clear();
        }

        /// <summary>Deletes the entry with everything below it.</summary>
        public void DeleteTree()
        {
            string top = Dn;
            Use(conn =>
            {
                var below = new List<string>();
                LdapSearchResults found = conn.Search(top, LdapConnection.SCOPE_SUB, "(objectClass=*)", new[] { "1.1" }, false);
                while (found.hasMore()) below.Add(found.next().DN);
                below.Sort((a, b) => b.Length.CompareTo(a.Length));
                foreach (string entryDn in below) conn.Delete(entryDn);
                return true;
            });
        }

        /// <summary>Moves the entry below another container.</summary>
        public void MoveTo(DirectoryEntry newParent)
        {
            string entryDn = Dn, rdn = Ldap.Rdn(entryDn), target = newParent.Dn;
            Use(conn => { conn.Rename(entryDn, rdn, target, true); return true; });
            dn = rdn + "," + target;
            path = ChildPath(dn);
            cache = null;
        }
    }

    /// <summary>The entries one level below a DirectoryEntry.</summary>
    public class DirectoryEntries : IEnumerable
    {
        readonly DirectoryEntry parent;

        internal DirectoryEntries(DirectoryEntry parent)
        {
            this.parent = parent;
        }

        public IEnumerator GetEnumerator()
        {
            string parentDn = parent.Dn;
            return parent.Use(conn =>
            {
                var list = new List<DirectoryEntry>();
                LdapSearchResults found = conn.Search(parentDn, LdapConnection.SCOPE_ONE, "(objectClass=*)", Ldap.AllAttributes, false);
                while (found.hasMore())
                {
                    LdapEntry entry = found.next();
                    list.Add(new DirectoryEntry(parent, Ldap.AdDn(entry.DN), Ldap.Read(entry)));
                }
                return list;
            }).GetEnumerator();
        }
    }

    public enum PasswordEncodingMethod { PasswordEncodingSsl = 0, PasswordEncodingClear = 1 }
    public enum ReferralChasingOption { None = 0, Subordinate = 32, External = 64, All = 96 }
    [Flags] public enum SecurityMasks { None = 0, Owner = 1, Group = 2, Dacl = 4, Sacl = 8 }

    /// <summary>The connection options of a DirectoryEntry.</summary>
    public class DirectoryEntryConfiguration
    {
        readonly DirectoryEntry entry;

        internal DirectoryEntryConfiguration(DirectoryEntry entry)
        {
            this.entry = entry;
            PasswordEncoding = PasswordEncodingMethod.PasswordEncodingSsl;
            PasswordPort = 636;
            Referral = ReferralChasingOption.External;
            SecurityMasks = SecurityMasks.Owner | SecurityMasks.Group | SecurityMasks.Dacl;
        }

        public int PageSize { get; set; }
        public PasswordEncodingMethod PasswordEncoding { get; set; }
        public int PasswordPort { get; set; }
        public ReferralChasingOption Referral { get; set; }
        public SecurityMasks SecurityMasks { get; set; }

        /// <summary>Binds, then names the domain controller that answered.</summary>
        public string GetCurrentServerName()
        {
            // This stub names the configured target rather than the DNS name the domain controller
            // reports, as ADSI does. That target is the server part of the path, or ADSI_SERVER
            // for the domain name or no server.
            entry.Use(conn => conn.Connected);
            return entry.ServerName;
        }

        /// <summary>A simple LDAP bind never authenticates the server.</summary>
        public bool IsMutuallyAuthenticated()
        {
            entry.Use(conn => conn.Connected);
            return false;
        }
    }
}
