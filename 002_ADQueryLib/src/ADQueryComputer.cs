/*
 * Reads and writes attributes of Active Directory computer objects, and lists the domains of the
 * current forest. Each full get or set overload binds to the domain root over LDAP, either with
 * the given account or as the current user when the user name is the empty string. It then
 * searches for a computer object whose Name equals the escaped computer name and works on the
 * first hit. String, '|'-joined multi-valued string, byte-array and 64-bit integer attributes each
 * have a getter and a setter. Every full overload has two shorter ones that take the domain and
 * computer from the UserDomain and ComputerName environment variables and pass empty credentials.
 */
using System;
using System.Collections;
using System.Text;
using System.DirectoryServices;
using System.DirectoryServices.ActiveDirectory;
using ActiveDs;

namespace ADQueryLib
{
    /// <summary>
    /// Every member is static and the class has no fields. Calls therefore share no state, and each
    /// one creates and disposes its own directory objects.
    /// </summary>
    public class ADQueryComputer
    {
        
        /// <summary>
        /// Returns one name string per domain of the forest that the current process belongs to, in
        /// the order the Domains collection yields them. Nothing here is caught, so a failure to
        /// reach the forest reaches the caller as the library's own exception.
        /// </summary>
        public static ArrayList EnumerateDomains()
        {
            ArrayList Domains = new ArrayList();

            using Forest CurrentForest = Forest.GetCurrentForest();

            DomainCollection Doms = CurrentForest.Domains;
            foreach (Domain dom in Doms)
            {
                // Each Domain is disposed as soon as its name has been read. The returned list
                // holds only strings, so the caller has nothing to dispose.
                using (dom) Domains.Add(dom.Name);
            }
				
            return Domains;
        }

        /// <summary>
        /// Binds to the given ADsPath and returns a text report of that connection's settings, one
        /// "Label: value" line per setting. Nothing is caught here, so a bad path or a failed read
        /// reaches the caller as thrown.
        /// </summary>
        public static string DirectoryEntryConfigurationSettings(string domainADsPath)
        {
            using DirectoryEntry DomainObj = new DirectoryEntry(domainADsPath);
            // Options exposes the settings of this particular connection. It is read before the
            // entry is disposed at the end of the method, because every line below depends on it.
            DirectoryEntryConfiguration config = DomainObj.Options;
            
            StringBuilder sb = new StringBuilder();
            sb.AppendLine("Server: " + config.GetCurrentServerName());
            sb.AppendLine("Page Size: " + config.PageSize);
            sb.AppendLine("Password Encoding: " + config.PasswordEncoding);
            sb.AppendLine("Password Port: " + config.PasswordPort);
            sb.AppendLine("Referral: " + config.Referral);
            sb.AppendLine("Security Masks: " + config.SecurityMasks);
            // Each AppendLine ends with Environment.NewLine, so the result carries one trailing
            // line break after this last setting.
            sb.AppendLine("Is Mutually Authenticated: " + config.IsMutuallyAuthenticated());

            return sb.ToString();
        }

        /// <summary>
        /// Escapes the characters that have a meaning inside an LDAP filter value, so that a
        /// computer name cannot change the shape of the search filter. For example, "PC(1)*"
        /// becomes "PC\28" + "1" + "\29\2a". Every other character is copied unchanged.
        /// </summary>
        private static string EscapeFilterValue(string value)
        {
            // A null name is passed through as null. The string concatenation that builds the
            // filter then treats it as empty.
            if (value == null)
            {
                return null;
            }

            StringBuilder sb = new StringBuilder();
            foreach (char ch in value)
            {
                switch (ch)
                {
                    // Each character is escaped on its own, in a single pass. The backslashes
                    // added by earlier cases are never scanned again, so nothing is escaped twice.
                    case '\\': sb.Append("\\5c"); break;
                    case '*': sb.Append("\\2a"); break;
                    case '(': sb.Append("\\28"); break;
                    case ')': sb.Append("\\29"); break;
                    // A NUL character cannot appear raw inside a filter string, so it is written
                    // as the escape \00.
                    case '\0': sb.Append("\\00"); break;
                    default: sb.Append(ch); break;
                }
            }
            return sb.ToString();
        }

//----------------------------------------------------------------------------
// GET STRING PROPERTY
//----------------------------------------------------------------------------
        public static string GetStringProperty(string PropertyName, string ComputerName, string DomainName, string DomainUser, string DomainPassword)
        {
            // Returns the first value of the named attribute as a string, or the empty string when
            // the computer object lacks that attribute. It throws when no computer matches, when
            // the bind fails, or when the search fails. Every such failure is rethrown with the
            // tag "[ADQueryComputer].[GetStringProperty].[message]" and the original exception
            // attached as the inner one.
            try
            {
                DirectoryEntry domEntry = null;

                // Only the exact empty string selects the current-user bind. A null user name is
                // not equal to "", so it also takes the credentialed branch.
                if (DomainUser != "")
                {
                    domEntry = new DirectoryEntry("LDAP://" + DomainName, DomainUser, DomainPassword, AuthenticationTypes.Secure);
                }
                else
                {
                    // No credentials are given, so the bind runs under the identity of the calling
                    // process.
                    domEntry = new DirectoryEntry("LDAP://" + DomainName);
                }

                using DirectoryEntry rootEntry = domEntry;
                using DirectorySearcher Query = new DirectorySearcher(domEntry);

                // For the computer "WS01" the filter becomes
                // "(&(objectCategory=computer)(Name=WS01))". It matches on Name, not on
                // sAMAccountName, so the name must be given without the trailing "$".
                Query.Filter = "(&(objectCategory=computer)(Name=" + EscapeFilterValue(ComputerName) + "))";
                // Subtree lets the search find computer objects in any container below the domain
                // root, not only the objects directly under it.
                Query.SearchScope = SearchScope.Subtree;

                using SearchResultCollection Response = Query.FindAll();

                // Only the first match is used. If nothing matches, indexing the empty collection
                // throws, and the catch below reports that failure with the method tag.
                SearchResult SR = Response[0];
                using DirectoryEntry SingleHostInfo = SR.GetDirectoryEntry();

                // The presence check and the read both use the bound entry rather than the search
                // result. The bound entry exposes the attribute in the form ADSI returns it for
                // that object.
                if (SingleHostInfo.Properties.Contains(PropertyName))
                {
                    // Only the first value is returned, even when the attribute holds several. The
                    // value is read from the bound entry, the same one that the presence check asks.
                    return SingleHostInfo.Properties[PropertyName][0].ToString();
                }
                else
                {
                    // An attribute that is absent and an attribute whose first value is the empty
                    // string both give "", so a caller cannot tell these two cases apart.
                    return String.Empty;
                }
            }
            catch (Exception err)
            {
                // The tag names the class and method and wraps the original message, which lets
                // the error be traced through the shorter overloads. The original exception is
                // kept as the inner exception.
                throw new Exception("[ADQueryComputer].[GetStringProperty].[" + err.Message + "]", err);
            }
        }

        /// <summary>
        /// Searches the domain named by the UserDomain environment variable and binds as the
        /// current user, because it passes empty credentials.
        /// </summary>
        public static string GetStringProperty(string PropertyName, string ComputerName)
        {
            try
            {
                return GetStringProperty(PropertyName, ComputerName, Environment.GetEnvironmentVariable("UserDomain"), "", "");
            }
            catch (Exception err)
            {
                // Only the message is carried over, without an inner exception. The message still
                // holds the tag added by the full overload.
                throw (new Exception(err.Message));
            }
        }

        /// <summary>
        /// Reads the attribute from this machine's own computer object, found through the
        /// ComputerName and UserDomain environment variables.
        /// </summary>
        public static string GetStringProperty(string PropertyName)
        {
            try
            {
                return GetStringProperty(PropertyName, Environment.GetEnvironmentVariable("ComputerName"), Environment.GetEnvironmentVariable("UserDomain"), "", "");
            }
            catch (Exception err)
            {
                throw (new Exception(err.Message));
            }
        }
//----------------------------------------------------------------------------

//----------------------------------------------------------------------------
// GET ALL PROPERTIES
//----------------------------------------------------------------------------
        public static string GetAllProperties(string ComputerName, string DomainName, string DomainUser, string DomainPassword)
        {
            // Dumps every attribute that the search returned for the first matching computer, with
            // each value on its own indented line. It binds and searches the same way as
            // GetStringProperty, and wraps failures with its own method tag.
            try
            {
                DirectoryEntry domEntry = null;

                if (DomainUser != "")
                {
                    domEntry = new DirectoryEntry("LDAP://" + DomainName, DomainUser, DomainPassword, AuthenticationTypes.Secure);
                }
                else
                {
                    domEntry = new DirectoryEntry("LDAP://" + DomainName);
                }

                using DirectoryEntry rootEntry = domEntry;
                using DirectorySearcher Query = new DirectorySearcher(domEntry);

                // No SearchScope is set here. DirectorySearcher defaults to Subtree, so the search
                // still covers the whole domain, as in the other methods.
                Query.Filter = "(&(objectCategory=computer)(Name=" + EscapeFilterValue(ComputerName) + "))";

                using SearchResultCollection Response = Query.FindAll();

                SearchResult SR = Response[0];

                // Reads from the search result itself rather than a bound entry. Values come back
                // in the form the searcher returns them, for example a large integer appears as a
                // long and not as a COM object.
                System.DirectoryServices.ResultPropertyCollection rc = SR.Properties;
                string output = "";

                // For an attribute "cn" with the one value "WS01", the block is "Property - cn",
                // then "Values: ", then the indented "WS01" line, followed by two empty lines.
                // Property names come in the order the result holds them.
                foreach (string propName in rc.PropertyNames)
                {
                    output = output + "Property - " + propName + Environment.NewLine;
                    output = output + "Values: " + Environment.NewLine;

                    foreach (object value in rc[propName])
                    {
                        // Each value is turned into text with ToString. A byte-array value
                        // therefore shows its type name and not its bytes.
                        output = output + "           " + value.ToString() + Environment.NewLine;
                    }

                    // These two line breaks put blank lines between the property blocks, which
                    // makes the text easy to split by eye.
                    output = output + Environment.NewLine + Environment.NewLine; 
                }

                return output;
            }
            catch (Exception err)
            {
                throw new Exception("[ADQueryComputer].[GetAllProperties].[" + err.Message + "]", err);
            }
        }

        public static string GetAllProperties(string ComputerName)
        {
            try
            {
                // Searches the UserDomain domain as the current user, for the given computer.
                return GetAllProperties(ComputerName, Environment.GetEnvironmentVariable("UserDomain"), "", "");
            }
            catch (Exception err)
            {
                throw (new Exception(err.Message));
            }
        }

        public static string GetAllProperties()
        {
            try
            {
                // Dumps all attributes of this machine's own computer object.
                return GetAllProperties(Environment.GetEnvironmentVariable("ComputerName"), Environment.GetEnvironmentVariable("UserDomain"), "", "");
            }
            catch (Exception err)
            {
                // Only the message is carried over, without an inner exception.
                throw (new Exception(err.Message));
            }
        }
//----------------------------------------------------------------------------

//----------------------------------------------------------------------------
// GET BYTE PROPERTY
//----------------------------------------------------------------------------
        public static byte[] GetByteProperty(string PropertyName, string ComputerName, string DomainName, string DomainUser, string DomainPassword)
        {
            // Returns a binary attribute of the matching computer as a byte array. It returns an
            // empty array when the computer object lacks the attribute.
            try
            {
                DirectoryEntry domEntry = null;

                if (DomainUser != "")
                {
                    domEntry = new DirectoryEntry("LDAP://" + DomainName, DomainUser, DomainPassword, AuthenticationTypes.Secure);
                }
                else
                {
                    domEntry = new DirectoryEntry("LDAP://" + DomainName);
                }

                using DirectoryEntry rootEntry = domEntry;
                using DirectorySearcher Query = new DirectorySearcher(domEntry);

                Query.Filter = "(&(objectCategory=computer)(Name=" + EscapeFilterValue(ComputerName) + "))";
                Query.SearchScope = SearchScope.Subtree;

                using SearchResultCollection Response = Query.FindAll();

                SearchResult SR = Response[0];
                using DirectoryEntry SingleHostInfo = SR.GetDirectoryEntry();

                if (SingleHostInfo.Properties.Contains(PropertyName))
                {
                    // Value returns the single value itself when the attribute holds exactly one
                    // value. If the attribute holds several values, Value is an object array, this
                    // cast throws, and the catch reports the failure with the method tag.
                    return (byte[])SingleHostInfo.Properties[PropertyName].Value;
                }
                else
                {
                    // A fresh zero-length array, so a missing attribute and a stored empty binary
                    // value look the same to the caller.
                    return new byte[0];
                }
            }
            catch (Exception err)
            {
                throw new Exception("[ADQueryComputer].[GetByteProperty].[" + err.Message + "]", err);
            }
        }

        public static byte[] GetByteProperty(string PropertyName, string ComputerName)
        {
            try
            {
                // Searches the UserDomain domain as the current user, for the given computer.
                return GetByteProperty(PropertyName, ComputerName, Environment.GetEnvironmentVariable("UserDomain"),  "", "");
            }
            catch (Exception err)
            {
                throw (new Exception(err.Message));
            }
        }

        public static byte[] GetByteProperty(string PropertyName)
        {
            try
            {
                // Reads from this machine's own computer object.
                return GetByteProperty(PropertyName, Environment.GetEnvironmentVariable("ComputerName"), Environment.GetEnvironmentVariable("UserDomain"), "", "");
            }
            catch (Exception err)
            {
                throw (new Exception(err.Message));
            }
        }
//----------------------------------------------------------------------------

//----------------------------------------------------------------------------
// GET MULTIVALUED STRING PROPERTY
//----------------------------------------------------------------------------
        public static string GetMultiValuedStringProperty(string PropertyName, string ComputerName, string DomainName, string DomainUser, string DomainPassword)
        {
            // Returns all values of the attribute joined into one string, with '|' after each
            // value. It returns the empty string when the attribute is absent.
            try
            {
                DirectoryEntry domEntry = null;

                if (DomainUser != "")
                {
                    domEntry = new DirectoryEntry("LDAP://" + DomainName, DomainUser, DomainPassword, AuthenticationTypes.Secure);
                }
                else
                {
                    domEntry = new DirectoryEntry("LDAP://" + DomainName);
                }

                using DirectoryEntry rootEntry = domEntry;
                using DirectorySearcher Query = new DirectorySearcher(domEntry);

                Query.Filter = "(&(objectCategory=computer)(Name=" + EscapeFilterValue(ComputerName) + "))";
                Query.SearchScope = SearchScope.Subtree;

                using SearchResultCollection Response = Query.FindAll();

                SearchResult SR = Response[0];

                string values = "";
                
                // The presence check and the values both come from the search result, not from a
                // bound entry. This method is the only getter that never calls GetDirectoryEntry.
                if (SR.Properties.Contains(PropertyName))
                {
                    
                    foreach (object value in SR.Properties[PropertyName])
                    {
                        
                        // For the values "a" and "b" the result is "a|b|", with a trailing
                        // separator. SetMultiValuedStringProperty drops the empty piece after that
                        // separator when the string is split again.
                        values = values + value.ToString() + "|";
                    }
				
                    return values;
                }
                else
                {
                    // An attribute that is absent gives "". A present attribute always gives at
                    // least one '|', so the two cases can be told apart.
                    return String.Empty;
                }
            }
            catch (Exception err)
            {
                throw new Exception("[ADQueryComputer].[GetMultiValuedStringProperty].[" + err.Message + "]", err);
            }
        }

        public static string GetMultiValuedStringProperty(string PropertyName, string ComputerName)
        {
            try
            {
                return GetMultiValuedStringProperty(PropertyName, ComputerName, Environment.GetEnvironmentVariable("UserDomain"), "", "");
            }
            catch (Exception err)
            {
                throw (new Exception(err.Message));
            }
        }

        public static string GetMultiValuedStringProperty(string PropertyName)
        {
            try
            {
                return GetMultiValuedStringProperty(PropertyName, Environment.GetEnvironmentVariable("ComputerName"), Environment.GetEnvironmentVariable("UserDomain"), "", "");
            }
            catch (Exception err)
            {
                throw (new Exception(err.Message));
            }
        }
//----------------------------------------------------------------------------

//----------------------------------------------------------------------------
// GET LARGE INT PROPERTY
//----------------------------------------------------------------------------
        public static long GetLargeIntProperty(string PropertyName, string ComputerName, string DomainName, string DomainUser, string DomainPassword)
        {
            // Returns a 64-bit integer attribute as a long, built from the high and low 32-bit
            // halves that ADSI exposes. It returns 0 when the attribute is absent.
            try
            {
                DirectoryEntry domEntry = null;

                if (DomainUser != "")
                {
                    domEntry = new DirectoryEntry("LDAP://" + DomainName, DomainUser, DomainPassword, AuthenticationTypes.Secure);
                }
                else
                {
                    domEntry = new DirectoryEntry("LDAP://" + DomainName);
                }

                using DirectoryEntry rootEntry = domEntry;
                using DirectorySearcher Query = new DirectorySearcher(domEntry);

                Query.Filter = "(&(objectCategory=computer)(Name=" + EscapeFilterValue(ComputerName) + "))";
                Query.SearchScope = SearchScope.Subtree;

                using SearchResultCollection Response = Query.FindAll();

                SearchResult SR = Response[0];
                using DirectoryEntry SingleHostInfo = SR.GetDirectoryEntry();
                
                if (SingleHostInfo.Properties.Contains(PropertyName))
                {
                    // ADSI hands large integers to a bound entry as a COM object with two 32-bit
                    // halves, not as a .NET long. This is why the cast goes through the interface.
                    IADsLargeInteger largeInt = (IADsLargeInteger)SingleHostInfo.Properties[PropertyName].Value;
                    // The HighPart is multiplied as a long by 2^32. The LowPart is cast to uint so
                    // that its sign bit is not extended. For example, HighPart 1 and LowPart -1
                    // give 4294967296 + 4294967295 = 8589934591.
                    return largeInt.HighPart * 4294967296 + (uint)largeInt.LowPart;
                }
                else
                {
                    // An attribute that is absent and a stored value of 0 both return 0.
                    return 0;
                }
            }
            catch (Exception err)
            {
                throw new Exception("[ADQueryComputer].[GetLargeIntProperty].[" + err.Message + "]", err);
            }
        }

        public static long GetLargeIntProperty(string PropertyName, string ComputerName)
        {
            try
            {
                return GetLargeIntProperty(PropertyName, ComputerName, Environment.GetEnvironmentVariable("UserDomain"), "", "");
            }
            catch (Exception err)
            {
                throw (new Exception(err.Message));
            }
        }

        public static long GetLargeIntProperty(string PropertyName)
        {
            try
            {
                return GetLargeIntProperty(PropertyName, Environment.GetEnvironmentVariable("ComputerName"), Environment.GetEnvironmentVariable("UserDomain"), "", "");
            }
            catch (Exception err)
            {
                throw (new Exception(err.Message));
            }
        }
//----------------------------------------------------------------------------

//----------------------------------------------------------------------------
// SET STRING PROPERTY
//----------------------------------------------------------------------------
        public static void SetStringProperty(string PropertyName, string Value, string ComputerName, string DomainName, string DomainUser, string DomainPassword)
        {
            // Writes a string into the named attribute of the matching computer and commits the
            // change. It searches and binds the same way as the getters.
            try
            {
                DirectoryEntry domEntry = null;

                if (DomainUser != "")
                {
                    domEntry = new DirectoryEntry("LDAP://" + DomainName, DomainUser, DomainPassword, AuthenticationTypes.Secure);
                }
                else
                {
                    domEntry = new DirectoryEntry("LDAP://" + DomainName);
                }

                using DirectoryEntry rootEntry = domEntry;
                using DirectorySearcher Query = new DirectorySearcher(domEntry);

                Query.Filter = "(&(objectCategory=computer)(Name=" + EscapeFilterValue(ComputerName) + "))";
                Query.SearchScope = SearchScope.Subtree;

                using SearchResultCollection Response = Query.FindAll();

                SearchResult SR = Response[0];
                using DirectoryEntry SingleHostInfo = SR.GetDirectoryEntry();

                try
                {
                    // Indexing Properties with a name the entry does not hold yields an empty
                    // collection rather than throwing. This is what lets the Count check choose
                    // between replacing a value and adding one.
                    if (SingleHostInfo.Properties[PropertyName].Count > 0)
                    {
                        // Only the first value is replaced. Any further values of a multi-valued
                        // attribute are kept.
                        SingleHostInfo.Properties[PropertyName][0] = Value;
                    }
                    else
                    {
                        SingleHostInfo.Properties[PropertyName].Add(Value);
                    }

                    // The change exists only in the local property cache until CommitChanges
                    // writes it to the directory. Without this call the write is lost when the
                    // entry is disposed.
                    SingleHostInfo.CommitChanges();
                }
                catch (Exception err)
                {
                    // This message drops the inner exception. The outer catch then adds the method
                    // tag around the text "Error occured while setting property.".
                    throw (new Exception("Error occured while setting property. " + err.Message));
                }
            }
            catch (Exception err)
            {
                // The inner exception here is the one built just above, not the original directory
                // error.
                throw new Exception("[ADQueryComputer].[SetStringProperty].[" + err.Message + "]", err);
            }
        }

        public static void SetStringProperty(string PropertyName, string Value, string ComputerName)
        {
            try
            {
                // Writes to the given computer in the UserDomain domain as the current user.
                SetStringProperty(PropertyName, Value, ComputerName, Environment.GetEnvironmentVariable("UserDomain"), "", "");
            }
            catch (Exception err)
            {
                throw (new Exception(err.Message));
            }
        }

        public static void SetStringProperty(string PropertyName, string Value)
        {
            try
            {
                // Writes to this machine's own computer object.
                SetStringProperty(PropertyName, Value, Environment.GetEnvironmentVariable("ComputerName"), Environment.GetEnvironmentVariable("UserDomain"), "", "");
            }
            catch (Exception err)
            {
                throw (new Exception(err.Message));
            }
        }
//----------------------------------------------------------------------------

//----------------------------------------------------------------------------
// SET BYTE PROPERTY
//----------------------------------------------------------------------------
        public static void SetByteProperty(string PropertyName, byte[] Value, string ComputerName, string DomainName, string DomainUser, string DomainPassword)
        {
            // Replaces the whole named attribute with one binary value and commits the change.
            try
            {
                DirectoryEntry domEntry = null;

                if (DomainUser != "")
                {
                    domEntry = new DirectoryEntry("LDAP://" + DomainName, DomainUser, DomainPassword, AuthenticationTypes.Secure);
                }
                else
                {
                    domEntry = new DirectoryEntry("LDAP://" + DomainName);
                }

                using DirectoryEntry rootEntry = domEntry;
                using DirectorySearcher Query = new DirectorySearcher(domEntry);

                Query.Filter = "(&(objectCategory=computer)(Name=" + EscapeFilterValue(ComputerName) + "))";
                Query.SearchScope = SearchScope.Subtree;

                using SearchResultCollection Response = Query.FindAll();

                SearchResult SR = Response[0];
                using DirectoryEntry SingleHostInfo = SR.GetDirectoryEntry();

                try
                {
                    // Clear followed by Add leaves exactly one value, so any earlier values are
                    // removed. Add stores the whole array as a single value, not one value per
                    // byte.
                    SingleHostInfo.Properties[PropertyName].Clear();
                    SingleHostInfo.Properties[PropertyName].Add(Value);

                    // Both the clear and the add reach the directory together in this one commit.
                    SingleHostInfo.CommitChanges();
                }
                catch (Exception err)
                {
                    throw (new Exception("Error Occured While Setting Property. " + err.Message));
                }
            }
            catch (Exception err)
            {
                throw new Exception("[ADQueryComputer].[SetByteProperty].[" + err.Message + "]", err);
            }
        }

        public static void SetByteProperty(string PropertyName, byte[] Value, string ComputerName)
        {
            try
            {
                // Writes to the given computer in the UserDomain domain as the current user.
                SetByteProperty(PropertyName, Value, ComputerName, Environment.GetEnvironmentVariable("UserDomain"), "", "");
            }
            catch (Exception err)
            {
                throw (new Exception(err.Message));
            }
        }

        public static void SetByteProperty(string PropertyName, byte[] Value)
        {
            try
            {
                // Writes to this machine's own computer object.
                SetByteProperty(PropertyName, Value, Environment.GetEnvironmentVariable("ComputerName"), Environment.GetEnvironmentVariable("UserDomain"), "", "");
            }
            catch (Exception err)
            {
                throw (new Exception(err.Message));
            }
        }
//----------------------------------------------------------------------------

//----------------------------------------------------------------------------
// SET MULTIVALUED STRING PROPERTY
//----------------------------------------------------------------------------
        public static void SetMultiValuedStringProperty(string PropertyName, string Value, string ComputerName, string DomainName, string DomainUser, string DomainPassword)
        {
            // Replaces every value of the named attribute with the '|'-separated pieces of Value
            // and commits the change. It is the counterpart of GetMultiValuedStringProperty.
            try
            {
                DirectoryEntry domEntry = null;

                if (DomainUser != "")
                {
                    domEntry = new DirectoryEntry("LDAP://" + DomainName, DomainUser, DomainPassword, AuthenticationTypes.Secure);
                }
                else
                {
                    domEntry = new DirectoryEntry("LDAP://" + DomainName);
                }

                using DirectoryEntry rootEntry = domEntry;
                using DirectorySearcher Query = new DirectorySearcher(domEntry);

                Query.Filter = "(&(objectCategory=computer)(Name=" + EscapeFilterValue(ComputerName) + "))";
                Query.SearchScope = SearchScope.Subtree;

                using SearchResultCollection Response = Query.FindAll();

                SearchResult SR = Response[0];
                using DirectoryEntry SingleHostInfo = SR.GetDirectoryEntry();

                try
                {
                    // Values are split on '|', so no single value can itself hold a '|'. Empty
                    // pieces are dropped, so the trailing '|' that GetMultiValuedStringProperty
                    // produces adds no value, and "" clears the attribute.
                    object[] Values = Value.Split(new Char[] {'|'}, StringSplitOptions.RemoveEmptyEntries);

                    // The attribute is cleared first, so the result holds exactly the split
                    // pieces. If the split yields nothing, the commit removes all values of the
                    // attribute.
                    SingleHostInfo.Properties[PropertyName].Clear();
                    SingleHostInfo.Properties[PropertyName].AddRange(Values);
                    SingleHostInfo.CommitChanges();
                }
                catch (Exception err)
                {
                    throw (new Exception("Error Occured While Setting Property. " + err.Message));
                }
            }
            catch (Exception err)
            {
                throw new Exception("[ADQueryComputer].[SetMultiValuedStringProperty].[" + err.Message + "]", err);
            }
        }

        public static void SetMultiValuedStringProperty(string PropertyName, string Value, string ComputerName)
        {
            try
            {
                // Writes to the given computer in the UserDomain domain as the current user.
                SetMultiValuedStringProperty(PropertyName, Value, ComputerName, Environment.GetEnvironmentVariable("UserDomain"), "", "");
            }
            catch (Exception err)
            {
                throw (new Exception(err.Message));
            }
        }

        public static void SetMultiValuedStringProperty(string PropertyName, string Value)
        {
            try
            {
                // Writes to this machine's own computer object.
                SetMultiValuedStringProperty(PropertyName, Value, Environment.GetEnvironmentVariable("ComputerName"), Environment.GetEnvironmentVariable("UserDomain"), "", "");
            }
            catch (Exception err)
            {
                throw (new Exception(err.Message));
            }
        }
//----------------------------------------------------------------------------

//----------------------------------------------------------------------------
// SET LARGE INT PROPERTY
//----------------------------------------------------------------------------
        public static void SetLargeIntProperty(string PropertyName, long Value, string ComputerName, string DomainName, string DomainUser, string DomainPassword)
        {
            // Writes a long into a 64-bit integer attribute by splitting it into the two halves
            // that ADSI expects, then commits the change.
            try
            {
                DirectoryEntry domEntry = null;

                if (DomainUser != "")
                {
                    domEntry = new DirectoryEntry("LDAP://" + DomainName, DomainUser, DomainPassword, AuthenticationTypes.Secure);
                }
                else
                {
                    domEntry = new DirectoryEntry("LDAP://" + DomainName);
                }

                using DirectoryEntry rootEntry = domEntry;
                using DirectorySearcher Query = new DirectorySearcher(domEntry);

                Query.Filter = "(&(objectCategory=computer)(Name=" + EscapeFilterValue(ComputerName) + "))";
                Query.SearchScope = SearchScope.Subtree;

                using SearchResultCollection Response = Query.FindAll();

                SearchResult SR = Response[0];
                using DirectoryEntry SingleHostInfo = SR.GetDirectoryEntry();

                try
                {
                    // A new COM large-integer object carries the value. Its two halves are filled
                    // in below.
                    ActiveDs.IADsLargeInteger dLargeInt = new ActiveDs.LargeIntegerClass();
                    // The arithmetic shift keeps the sign, so -1 gives a HighPart of -1 and
                    // 8589934591 gives a HighPart of 1.
                    dLargeInt.HighPart = (int)(Value >> 32);
                    // The mask keeps the low 32 bits, and the int cast reinterprets them in the
                    // default unchecked context. For 8589934591 the masked value 4294967295
                    // becomes a LowPart of -1, which GetLargeIntProperty reads back as the same
                    // long.
                    dLargeInt.LowPart = (int)(Value & 0xFFFFFFFF);
                    // Setting Value replaces the attribute with this single value.
                    SingleHostInfo.Properties[PropertyName].Value = dLargeInt;

                    SingleHostInfo.CommitChanges();
                }
                catch (Exception err)
                {
                    throw (new Exception("Error occured while setting property. " + err.Message));
                }
            }
            catch (Exception err)
            {
                throw new Exception("[ADQueryComputer].[SetLargeIntProperty].[" + err.Message + "]", err);
            }
        }

        public static void SetLargeIntProperty(string PropertyName, long Value, string ComputerName)
        {
            try
            {
                // Writes to the given computer in the UserDomain domain as the current user.
                SetLargeIntProperty(PropertyName, Value, ComputerName, Environment.GetEnvironmentVariable("UserDomain"), "", "");
            }
            catch (Exception err)
            {
                throw (new Exception(err.Message));
            }
        }

        public static void SetLargeIntProperty(string PropertyName, long Value)
        {
            try
            {
                // Writes to this machine's own computer object.
                SetLargeIntProperty(PropertyName, Value, Environment.GetEnvironmentVariable("ComputerName"), Environment.GetEnvironmentVariable("UserDomain"), "", "");
            }
            catch (Exception err)
            {
                throw (new Exception(err.Message));
            }
        }
//----------------------------------------------------------------------------
    }
}
