// Stand-in for System.DirectoryServices.ActiveDirectory (Windows only). Forest.GetCurrentForest()
// stands in for the machine's domain membership: the setting ADSI_DOMAIN names this machine's
// domain, and the forest holds that domain. Only the members that the project calls are here.
using System.Collections;

namespace System.DirectoryServices.ActiveDirectory
{
    public class ActiveDirectoryOperationException : Exception
    {
        public ActiveDirectoryOperationException(string message) : base(message) { }
    }

    public class Forest : IDisposable
    {
        readonly string name;

        Forest(string name)
        {
            this.name = name;
        }

        public static Forest GetCurrentForest()
        {
            string domain = Environment.GetEnvironmentVariable("ADSI_DOMAIN");
            if (string.IsNullOrEmpty(domain))
                throw new ActiveDirectoryOperationException("Current security context is not associated with an Active Directory domain or forest.");
            return new Forest(domain);
        }

        public DomainCollection Domains
        {
            get { return new DomainCollection(new Domain(name)); }
        }

        /// <summary>Nothing to release: the forest is only a name here.</summary>
        public void Dispose()
        {
        }
    }

    public class Domain : IDisposable
    {
        internal Domain(string name)
        {
            Name = name;
        }

        public string Name { get; private set; }

        /// <summary>Nothing to release: the domain is only a name here.</summary>
        public void Dispose()
        {
        }
    }

    public class DomainCollection : ReadOnlyCollectionBase
    {
        internal DomainCollection(params Domain[] domains)
        {
            InnerList.AddRange(domains);
        }
    }
}
