// Stand-in for ADSI's property cache (System.DirectoryServices exists only on Windows): the
// attributes of a DirectoryEntry, read once from the stand-in directory and written back by
// CommitChanges. Only the members that the project calls are here.
using System.Collections;
using System.Collections.Generic;

namespace System.DirectoryServices
{
    /// <summary>
    /// Both collections work on the entry's Cache dictionary: reading an absent name stores an
    /// empty list for it (Contains does not), every write calls MarkChanged with the name before
    /// changing the list, and enumeration walks a copy of the values.
    /// </summary>
    public class PropertyCollection
    {
        readonly DirectoryEntry entry;

        internal PropertyCollection(DirectoryEntry entry)
        {
            this.entry = entry;
        }

        public PropertyValueCollection this[string propertyName]
        {
            get { return new PropertyValueCollection(entry, propertyName); }
        }

        public bool Contains(string propertyName)
        {
            List<object> values;
            return entry.Cache.TryGetValue(propertyName, out values) && values.Count > 0;
        }
    }

    public class PropertyValueCollection : IEnumerable
    {
        readonly DirectoryEntry entry;
        readonly string name;

        internal PropertyValueCollection(DirectoryEntry entry, string name)
        {
            this.entry = entry;
            this.name = name;
        }

        List<object> Values
        {
            get
            {
                List<object> values;
                if (!entry.Cache.TryGetValue(name, out values))
                    entry.Cache[name] = values = new List<object>();
                return values;
            }
        }

        List<object> Changing()
        {
            entry.MarkChanged(name);
            return Values;
        }

        public int Count
        {
            get { return Values.Count; }
        }

        /// <summary>Nothing, the single value, or an array of all values.</summary>
        public object Value
        {
            get { return Values.Count == 0 ? null : Values.Count == 1 ? Values[0] : Values.ToArray(); }
            set
            {
                List<object> values = Changing();
                values.Clear();
                if (value is object[]) values.AddRange((object[])value);
                else if (value != null) values.Add(value);
            }
        }

        public object this[int index]
        {
            get { return Values[index]; }
            set { Changing()[index] = value; }
        }

        public int Add(object value)
        {
            Changing().Add(value);
            return Values.Count - 1;
        }

        public void AddRange(object[] value)
        {
            Changing().AddRange(value);
        }

        public void Clear()
        {
            Changing().Clear();
        }

        public IEnumerator GetEnumerator()
        {
            return Values.ToArray().GetEnumerator();
        }
    }
}
