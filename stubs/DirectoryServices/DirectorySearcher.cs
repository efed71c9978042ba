// Stand-in for ADSI's DirectorySearcher (System.DirectoryServices exists only on Windows): an LDAP
// search on the stand-in directory through Novell.Directory.Ldap. As AD does, a filter item
// (objectCategory=name) with a class name instead of a DN matches the entries of that class.
// Only the members that the project calls are here.
using System.Collections;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using Novell.Directory.Ldap;

namespace System.DirectoryServices
{
    public enum SearchScope { Base = 0, OneLevel = 1, Subtree = 2 }

    public class DirectorySearcher : IDisposable
    {
        readonly DirectoryEntry root;

        public DirectorySearcher(DirectoryEntry searchRoot)
        {
            root = searchRoot;
            Filter = "(objectClass=*)";
            SearchScope = SearchScope.Subtree;
        }

        public string Filter { get; set; }
        public SearchScope SearchScope { get; set; }

        /// <summary>Nothing to release: the search ran on a kept connection (Ldap.Use).</summary>
        public void Dispose()
        {
        }

        public SearchResultCollection FindAll()
        {
            // The rewrite matches on the class list, so it can find more entries than AD would. In
            // AD a computer's objectClass includes person, yet (objectCategory=person) leaves
            // computers out. A value holding "=", such as a category DN, is not rewritten.
            string filter = Regex.Replace(Filter, @"\(objectCategory=([^=()]+)\)", "(objectClass=$1)", RegexOptions.IgnoreCase);
            int scope = SearchScope == SearchScope.Base ? LdapConnection.SCOPE_BASE
                      : SearchScope == SearchScope.OneLevel ? LdapConnection.SCOPE_ONE : LdapConnection.SCOPE_SUB;
            string rootDn = root.Dn;
            var results = root.Use(conn =>
            {
                var list = new List<SearchResult>();
                LdapSearchResults found = conn.Search(rootDn, scope, filter, Ldap.AllAttributes, false);
                while (found.hasMore())
                {
                    LdapEntry entry = found.next();
                    list.Add(new SearchResult(new DirectoryEntry(root, Ldap.AdDn(entry.DN), Ldap.Read(entry))));
                }
                return list;
            });
            return new SearchResultCollection(results);
        }
    }

    public class SearchResultCollection : IEnumerable, IDisposable
    {
        readonly List<SearchResult> results;

        internal SearchResultCollection(List<SearchResult> results)
        {
            this.results = results;
        }

        public SearchResult this[int index]
        {
            get { return results[index]; }
        }

        public IEnumerator GetEnumerator()
        {
            return results.GetEnumerator();
        }

        /// <summary>Nothing to release: the results are read in full by FindAll.</summary>
        public void Dispose()
        {
        }
    }

    public class SearchResult
    {
        readonly DirectoryEntry entry;

        internal SearchResult(DirectoryEntry entry)
        {
            this.entry = entry;
            Properties = new ResultPropertyCollection(entry.Cache);
            Properties.Add("adspath", new List<object> { entry.Path });
        }

        public ResultPropertyCollection Properties { get; private set; }

        public DirectoryEntry GetDirectoryEntry()
        {
            return entry.Rebind();
        }
    }

    /// <summary>The attributes of a search result, with their names in lower case as ADSI gives them.</summary>
    public class ResultPropertyCollection
    {
        readonly Dictionary<string, ResultPropertyValueCollection> values = new Dictionary<string, ResultPropertyValueCollection>(StringComparer.OrdinalIgnoreCase);

        internal ResultPropertyCollection(Dictionary<string, List<object>> attributes)
        {
            foreach (KeyValuePair<string, List<object>> pair in attributes) Add(pair.Key, pair.Value);
        }

        internal void Add(string name, List<object> list)
        {
            values[name.ToLowerInvariant()] = new ResultPropertyValueCollection(list);
        }

        public ResultPropertyValueCollection this[string name]
        {
            get
            {
                ResultPropertyValueCollection list;
                return values.TryGetValue(name, out list) ? list : new ResultPropertyValueCollection(new List<object>());
            }
        }

        public ICollection PropertyNames
        {
            get { return values.Keys; }
        }

        public bool Contains(string propertyName)
        {
            return values.ContainsKey(propertyName);
        }
    }

    public class ResultPropertyValueCollection : IEnumerable
    {
        readonly List<object> list;

        internal ResultPropertyValueCollection(List<object> list)
        {
            this.list = list;
        }

        public object this[int index]
        {
            get { return list[index]; }
        }

        public IEnumerator GetEnumerator()
        {
            return list.GetEnumerator();
        }
    }
}
