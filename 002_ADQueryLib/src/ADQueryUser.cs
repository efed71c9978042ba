using System;
using System.Text;
using System.Security;
using System.Security.Permissions;
using System.DirectoryServices;
using ActiveDs;

namespace ADQueryLib
{
	public class ADQueryUser
	{
		/// <summary>
		/// Escapes the characters that LDAP search filters treat as special (backslash, asterisk,
		/// parentheses, NUL) as a backslash plus two hex digits, so an account name is matched
		/// literally. For example "j*(x)" becomes "j\2a\28x\29". Null comes back as null, which the
		/// filter concatenation then turns into an empty value.
		/// </summary>
		private static string EscapeFilterValue(string value)
		{
			if(value == null)
			{
				return value;
			}
			StringBuilder escaped = new StringBuilder();
			foreach(char c in value)
			{
				switch(c)
				{
					case '\\':
						escaped.Append("\\5c");
						break;
					case '*':
						escaped.Append("\\2a");
						break;
					case '(':
						escaped.Append("\\28");
						break;
					case ')':
						escaped.Append("\\29");
						break;
					case '\0':
						escaped.Append("\\00");
						break;
					default:
						escaped.Append(c);
						break;
				}
			}
			return escaped.ToString();
		}

		public static string GetStringProperty(string PropertyName,string ADUserName,String DomainName,String DomainUser,String DomainPassword)
		{
			try
			{
				DirectoryEntry ADEntry = null;
				// Only an exact empty string selects default binding; any other value, null
				// included, takes the credentialed branch with the given password.
				if(DomainUser != "")
				{
					ADEntry=new DirectoryEntry("LDAP://" + DomainName,DomainUser,DomainPassword,AuthenticationTypes.Secure);
				}
				else
				{
					ADEntry=new DirectoryEntry("LDAP://" + DomainName);
				}
				using DirectoryEntry RootEntry=ADEntry;
				using DirectorySearcher Searcher=new DirectorySearcher(ADEntry);
				Searcher.Filter="(&(objectClass=user)(sAMAccountName=" + EscapeFilterValue(ADUserName) + "))";
				Searcher.SearchScope=SearchScope.Subtree;
				using SearchResultCollection Result=Searcher.FindAll();
				// With several matches only the first returned result is used; with none, indexing
				// the empty collection throws and the catch below wraps the error.
				SearchResult SearchEntry=Result[0];
				using DirectoryEntry PersonEntry=SearchEntry.GetDirectoryEntry();
				// An absent attribute and one whose first value is an empty string both come back
				// as "".
				if(PersonEntry.Properties.Contains(PropertyName))
				{
					return PersonEntry.Properties[PropertyName][0].ToString();
				}
				else
				{
					return "";
				}
			}
			catch(Exception e)
			{
				// The wrapper keeps the original exception as its inner exception and puts the
				// method name in the message, e.g.
				// "[ADQueryUser].[GetStringProperty].[<message>]".
				throw new Exception("[ADQueryUser].[GetStringProperty].[" + e.Message + "]",e);
			}
		}
		/// <summary>
		/// Uses the logon domain from the UserDomain environment variable and default binding, so
		/// the query runs as the current process identity.
		/// </summary>
		public static string GetStringProperty(string PropertyName,string ADUserName)
		{
			try
			{
				return ADQueryUser.GetStringProperty(PropertyName,ADUserName,Environment.GetEnvironmentVariable("UserDomain"),"","");
			}
			catch(Exception ex)
			{
				// Only the message is carried over: the new exception has no inner exception, so
				// the original type and stack trace are not available to callers of this overload.
				throw new Exception(ex.Message);
			}
		}
		/// <summary>
		/// Targets the account of the current process user, named by the UserName environment
		/// variable.
		/// </summary>
		public static string GetStringProperty(string PropertyName)
		{
			try
			{
				return ADQueryUser.GetStringProperty(PropertyName,Environment.GetEnvironmentVariable("UserName"),Environment.GetEnvironmentVariable("UserDomain"),"","");
			}
			catch(Exception ex)
			{
				throw new Exception(ex.Message);
			}
		}

		/// <summary>
		/// Formats every attribute the search returned for the account as a text block: a "Property
		/// - name" line, a "Values: " line, one indented line per value, then two blank lines.
		/// Values come from the search result itself, not from a bound directory entry.
		/// </summary>
		public static string GetAllProperties(string ADUserName,String DomainName,String DomainUser,String DomainPassword)
		{
		
			try
			{
				DirectoryEntry ADEntry = null;
				if(DomainUser != "")
				{
					ADEntry=new DirectoryEntry("LDAP://" + DomainName,DomainUser,DomainPassword,AuthenticationTypes.Secure);
				}
				else
				{
					ADEntry=new DirectoryEntry("LDAP://" + DomainName);
				}
				using DirectoryEntry RootEntry=ADEntry;
				using DirectorySearcher Searcher=new DirectorySearcher(ADEntry);
				// No SearchScope is set here, so the searcher's default scope applies, while the
				// other readers set Subtree explicitly.
				Searcher.Filter="(&(objectClass=user)(sAMAccountName=" + EscapeFilterValue(ADUserName) + "))";
				using SearchResultCollection Result=Searcher.FindAll();
				SearchResult SearchEntry=Result[0];
				ResultPropertyCollection ReturnBag;
				ReturnBag = SearchEntry.Properties;
				string ADOutput = "";
				foreach(string PropertyName in ReturnBag.PropertyNames)
				{
					ADOutput = ADOutput + "Property - " + PropertyName + System.Environment.NewLine;
					ADOutput = ADOutput + "Values: " + System.Environment.NewLine;
					// Each value is written with ToString, so a byte-array attribute appears as
					// its type name, not its contents.
					foreach(object PropertyValue in ReturnBag[PropertyName])
					{    
						ADOutput = ADOutput + "           " + PropertyValue.ToString() + System.Environment.NewLine;
					}
					ADOutput = ADOutput + System.Environment.NewLine + System.Environment.NewLine;
				}
				return ADOutput;
			}
			catch(Exception e)
			{
				throw new Exception("[ADQueryUser].[GetAllProperties].[" + e.Message + "]",e);
			}
		}
		public static string GetAllProperties(string ADUserName)
		{
			try
			{
				return ADQueryUser.GetAllProperties(ADUserName,Environment.GetEnvironmentVariable("UserDomain"),"","");
			}
			catch(Exception ex)
			{
				throw new Exception(ex.Message);
			}
		}
		public static string GetAllProperties()
		{
			try
			{
				return ADQueryUser.GetAllProperties(Environment.GetEnvironmentVariable("UserName"),Environment.GetEnvironmentVariable("UserDomain"),"","");
			}
			catch(Exception ex)
			{
				throw new Exception(ex.Message);
			}
		}
		/// <summary>
		/// Returns the attribute's value cast to a byte array, or an empty array when the account
		/// lacks the attribute.
		/// </summary>
		public static byte[] GetByteProperty(string PropertyName,string ADUserName,String DomainName,String DomainUser,String DomainPassword)
		{
			try
			{
				DirectoryEntry ADEntry = null;
				if(DomainUser != "")
				{
					ADEntry=new DirectoryEntry("LDAP://" + DomainName,DomainUser,DomainPassword,AuthenticationTypes.Secure);
				}
				else
				{
					ADEntry=new DirectoryEntry("LDAP://" + DomainName);
				}
				using DirectoryEntry RootEntry=ADEntry;
				using DirectorySearcher Searcher=new DirectorySearcher(ADEntry);
				Searcher.Filter="(&(objectClass=user)(sAMAccountName=" + EscapeFilterValue(ADUserName) + "))";
				Searcher.SearchScope=SearchScope.Subtree;
				using SearchResultCollection Result=Searcher.FindAll();
				SearchResult SearchEntry=Result[0];
				using DirectoryEntry PersonEntry=SearchEntry.GetDirectoryEntry();
				if(PersonEntry.Properties.Contains(PropertyName))
				{
					// Value yields the single stored value directly; if the attribute holds
					// several values or a non-binary type, the cast fails and the outer catch
					// wraps the InvalidCastException.
					return (byte[])PersonEntry.Properties[PropertyName].Value;
				}
				else
				{
					return new byte[] {};
				}
			}
			catch(Exception e)
			{
				throw new Exception("[ADQueryUser].[GetByteProperty].[" + e.Message + "]",e);
			}
		}

		public static byte[] GetByteProperty(string PropertyName,string ADUserName)
		{
			try
			{
				return ADQueryUser.GetByteProperty(PropertyName,ADUserName,Environment.GetEnvironmentVariable("UserDomain"),"","");
			}
			catch(Exception ex)
			{
				throw new Exception(ex.Message);
			}
		}
		public static byte[] GetByteProperty(string PropertyName)
		{
			try
			{
				return ADQueryUser.GetByteProperty(PropertyName,Environment.GetEnvironmentVariable("UserName"),Environment.GetEnvironmentVariable("UserDomain"),"","");
			}
			catch(Exception ex)
			{
				throw new Exception(ex.Message);
			}
		}

		/// <summary>
		/// Joins every value of the attribute into one string, each followed by "|": values "a" and
		/// "b" give "a|b|". SetMultiValuedStringProperty splits on "|" and drops empty pieces, so
		/// this output can be written back as is, unless a value itself contains "|".
		/// </summary>
		public static string GetMultiValuedStringProperty(string PropertyName,string ADUserName,String DomainName,String DomainUser,String DomainPassword)
		{
			try
			{
				DirectoryEntry ADEntry = null;
				if(DomainUser != "")
				{
					ADEntry=new DirectoryEntry("LDAP://" + DomainName,DomainUser,DomainPassword,AuthenticationTypes.Secure);
				}
				else
				{
					ADEntry=new DirectoryEntry("LDAP://" + DomainName);
				}
				using DirectoryEntry RootEntry=ADEntry;
				using DirectorySearcher Searcher=new DirectorySearcher(ADEntry);
				Searcher.Filter="(&(objectClass=user)(sAMAccountName=" + EscapeFilterValue(ADUserName) + "))";
				Searcher.SearchScope=SearchScope.Subtree;
				using SearchResultCollection Result=Searcher.FindAll();
				SearchResult SearchEntry=Result[0];
				string ReturnValues = "";
				// Reads from the search result's property collection instead of binding to the
				// entry; a missing attribute gives "".
				if(SearchEntry.Properties.Contains(PropertyName))
				{
					foreach(object CurrValue in SearchEntry.Properties[PropertyName])
					{
						ReturnValues = ReturnValues + CurrValue.ToString() + "|";
					}
					return ReturnValues;
				}
				else
				{
					return "";
				}
			}
			catch(Exception e)
			{
				throw new Exception("[ADQueryUser].[GetMultiValuedStringProperty].[" + e.Message + "]",e);
			}
		}

		public static string GetMultiValuedStringProperty(string PropertyName,string ADUserName)
		{
			try
			{
				return ADQueryUser.GetMultiValuedStringProperty(PropertyName,ADUserName,Environment.GetEnvironmentVariable("UserDomain"),"","");
			}
			catch(Exception ex)
			{
				throw new Exception(ex.Message);
			}
		}
		public static string GetMultiValuedStringProperty(string PropertyName)
		{
			try
			{
				return ADQueryUser.GetMultiValuedStringProperty(PropertyName,Environment.GetEnvironmentVariable("UserName"),Environment.GetEnvironmentVariable("UserDomain"),"","");
			}
			catch(Exception ex)
			{
				throw new Exception(ex.Message);
			}
		}

		/// <summary>
		/// Reads a 64-bit integer attribute held as an ADSI large integer and rebuilds the long
		/// from its two 32-bit halves; a missing attribute gives 0.
		/// </summary>
		public static long GetLargeIntProperty(string PropertyName,string ADUserName,String DomainName,String DomainUser,String DomainPassword)
		{
			try
			{
				DirectoryEntry ADEntry = null;
				if(DomainUser != "")
				{
					ADEntry=new DirectoryEntry("LDAP://" + DomainName,DomainUser,DomainPassword,AuthenticationTypes.Secure);
				}
				else
				{
					ADEntry=new DirectoryEntry("LDAP://" + DomainName);
				}
				using DirectoryEntry RootEntry=ADEntry;
				using DirectorySearcher Searcher=new DirectorySearcher(ADEntry);
				Searcher.Filter="(&(objectClass=user)(sAMAccountName=" + EscapeFilterValue(ADUserName) + "))";
				Searcher.SearchScope=SearchScope.Subtree;
				using SearchResultCollection Result=Searcher.FindAll();
				SearchResult SearchEntry=Result[0];
				using DirectoryEntry PersonEntry=SearchEntry.GetDirectoryEntry();
				if(PersonEntry.Properties.Contains(PropertyName))
				{
					IADsLargeInteger lint;
					lint = (IADsLargeInteger) PersonEntry.Properties[PropertyName].Value;	 
					// Casting LowPart to uint stops its sign bit from spreading into the high
					// half. Example: HighPart 1 and LowPart -1 give 4294967296 + 4294967295 =
					// 8589934591; HighPart -1 and LowPart -1 give -4294967296 + 4294967295 = -1.
					return lint.HighPart * (long)Math.Pow(2,32) + (uint)lint.LowPart;
				}
				else
				{
					return 0;
				}
			}
			catch(Exception e)
			{
				throw new Exception("[ADQueryUser].[GetLargeIntProperty].[" + e.Message + "]",e);
			}
		}
		public static long GetLargeIntProperty(string PropertyName,string ADUserName)
		{
			try
			{
				return ADQueryUser.GetLargeIntProperty(PropertyName,ADUserName,Environment.GetEnvironmentVariable("UserDomain"),"","");
			}
			catch(Exception ex)
			{
				throw new Exception(ex.Message);
			}
		}
		public static long GetLargeIntProperty(string PropertyName)
		{
			try
			{
				return ADQueryUser.GetLargeIntProperty(PropertyName,Environment.GetEnvironmentVariable("UserName"),Environment.GetEnvironmentVariable("UserDomain"),"","");
			}
			catch(Exception ex)
			{
				throw new Exception(ex.Message);
			}
		}

		/// <summary>
		/// Replaces only the first value of the attribute, or adds one when the attribute has none;
		/// any further values stay as they were. Nothing reaches the directory until CommitChanges.
		/// </summary>
		public static void SetStringProperty(string PropertyName,string Value,string ADUserName,String DomainName,String DomainUser,String DomainPassword)
		{
			try
			{
				DirectoryEntry ADEntry = null;
				if(DomainUser != "")
				{
					ADEntry=new DirectoryEntry("LDAP://" + DomainName,DomainUser,DomainPassword,AuthenticationTypes.Secure);
				}
				else
				{
					ADEntry=new DirectoryEntry("LDAP://" + DomainName);
				}
				using DirectoryEntry RootEntry=ADEntry;
				using DirectorySearcher Searcher=new DirectorySearcher(ADEntry);
				Searcher.Filter="(&(objectClass=user)(sAMAccountName=" + EscapeFilterValue(ADUserName) + "))";
				Searcher.SearchScope=SearchScope.Subtree;
				using SearchResultCollection Result=Searcher.FindAll();
				SearchResult SearchEntry=Result[0];
				using DirectoryEntry PersonEntry=SearchEntry.GetDirectoryEntry();
				try 
				{
					if(PersonEntry.Properties[PropertyName].Count > 0)
					{
						PersonEntry.Properties[PropertyName][0] = Value;
					}
					else
					{
						PersonEntry.Properties[PropertyName].Add(Value);
					}
					PersonEntry.CommitChanges(); //save the changed attribute
				} 
				catch (Exception SetPropertyException )
				{
					// Errors here are wrapped twice, so the final message reads
					// "[ADQueryUser].[SetStringProperty].[Error occured while setting property.
					// <message>]", and the original exception is attached to neither wrapper.
					throw new Exception("Error occured while setting property. " + SetPropertyException.Message);
				}
			}
			catch(Exception e)
			{
				throw new Exception("[ADQueryUser].[SetStringProperty].[" + e.Message + "]",e);
			}

		}
		public static void SetStringProperty(string PropertyName,string Value,string ADUserName)
		{
			try
			{
				SetStringProperty(PropertyName,Value,ADUserName,Environment.GetEnvironmentVariable("UserDomain"),"","");
			}
			catch(Exception ex)
			{
				throw new Exception(ex.Message);
			}
		}
		/// <summary>
		/// Writes to the current process user's own account in the UserDomain domain using default
		/// binding.
		/// </summary>
		public static void SetStringProperty(string PropertyName,string Value)
		{
			try
			{
				SetStringProperty(PropertyName,Value,Environment.GetEnvironmentVariable("UserName"),Environment.GetEnvironmentVariable("UserDomain"),"","");
			}
			catch(Exception ex)
			{
				throw new Exception(ex.Message);
			}
		}

		/// <summary>
		/// Clears the attribute and adds the whole array as its single value, so all earlier values
		/// are removed once CommitChanges runs.
		/// </summary>
		public static void SetByteProperty(string PropertyName,byte[] Value,string ADUserName,String DomainName,String DomainUser,String DomainPassword)
		{
			try
			{
				DirectoryEntry ADEntry = null;
				if(DomainUser != "")
				{
					ADEntry=new DirectoryEntry("LDAP://" + DomainName,DomainUser,DomainPassword,AuthenticationTypes.Secure);
				}
				else
				{
					ADEntry=new DirectoryEntry("LDAP://" + DomainName);
				}
				using DirectoryEntry RootEntry=ADEntry;
				using DirectorySearcher Searcher=new DirectorySearcher(ADEntry);
				Searcher.Filter="(&(objectClass=user)(sAMAccountName=" + EscapeFilterValue(ADUserName) + "))";
				Searcher.SearchScope=SearchScope.Subtree;
				using SearchResultCollection Result=Searcher.FindAll();
				SearchResult SearchEntry=Result[0];
				using DirectoryEntry PersonEntry=SearchEntry.GetDirectoryEntry();
				try 
				{
					PersonEntry.Properties[PropertyName].Clear();
					PersonEntry.Properties[PropertyName].Add(Value);
					PersonEntry.CommitChanges(); //save the changed attribute
				} 
				catch (Exception SetPropertyException )
				{
					// As in SetStringProperty, the inner wrapper keeps only the message, so the
					// outer exception's inner exception carries no original stack trace.
					throw new Exception("Error Occured While Setting Property. " + SetPropertyException.Message);
				}
			}
			catch(Exception e)
			{
				throw new Exception("[ADQueryUser].[SetByteProperty].[" + e.Message + "]",e);
			}
		}

		public static void SetByteProperty(string PropertyName,byte[] Value,string ADUserName)
		{
			try
			{
				SetByteProperty(PropertyName,Value,ADUserName,Environment.GetEnvironmentVariable("UserDomain"),"","");
			}
			catch(Exception ex)
			{
				throw new Exception(ex.Message);
			}
		}
		public static void SetByteProperty(string PropertyName,byte[] Value)
		{
			try
			{
				SetByteProperty(PropertyName,Value,Environment.GetEnvironmentVariable("UserName"),Environment.GetEnvironmentVariable("UserDomain"),"","");
			}
			catch(Exception ex)
			{
				throw new Exception(ex.Message);
			}
		}

		public static void SetMultiValuedStringProperty(string PropertyName,string Value,string ADUserName,String DomainName,String DomainUser,String DomainPassword)
		{
			try
			{
				DirectoryEntry ADEntry = null;
				if(DomainUser != "")
				{
					ADEntry=new DirectoryEntry("LDAP://" + DomainName,DomainUser,DomainPassword,AuthenticationTypes.Secure);
				}
				else
				{
					ADEntry=new DirectoryEntry("LDAP://" + DomainName);
				}
				using DirectoryEntry RootEntry=ADEntry;
				using DirectorySearcher Searcher=new DirectorySearcher(ADEntry);
				Searcher.Filter="(&(objectClass=user)(sAMAccountName=" + EscapeFilterValue(ADUserName) + "))";
				Searcher.SearchScope=SearchScope.Subtree;
				using SearchResultCollection Result=Searcher.FindAll();
				SearchResult SearchEntry=Result[0];
				using DirectoryEntry PersonEntry=SearchEntry.GetDirectoryEntry();
				try 
				{
					// The input is split on "|", so "a|b" and "a|b|" store two values, a and b;
					// empty pieces are dropped. The attribute is cleared first, so the new list
					// replaces every earlier value.
					string[] values = Value.Split(new char[] {'|'}, StringSplitOptions.RemoveEmptyEntries);
					// With Value "" or "|" the split yields no pieces, so the attribute is left
					// with no values after commit; a null Value makes Split throw before anything
					// is cleared.
					PersonEntry.Properties[PropertyName].Clear();
					PersonEntry.Properties[PropertyName].AddRange(values);
					PersonEntry.CommitChanges(); //save the changed attribute
				} 
				catch (Exception SetPropertyException )
				{
					throw new Exception("Error Occured While Setting Property. " + SetPropertyException.Message);
				}
			}
			catch(Exception e)
			{
				throw new Exception("[ADQueryUser].[SetMultiValuedStringProperty].[" + e.Message + "]",e);
			}
		}
		public static void SetMultiValuedStringProperty(string PropertyName,string Value,string ADUserName)
		{
			try
			{
				SetMultiValuedStringProperty(PropertyName,Value,ADUserName,Environment.GetEnvironmentVariable("UserDomain"),"","");
			}
			catch(Exception ex)
			{
				throw new Exception(ex.Message);
			}
		}
		public static void SetMultiValuedStringProperty(string PropertyName,string Value)
		{
			try
			{
				SetMultiValuedStringProperty(PropertyName,Value,Environment.GetEnvironmentVariable("UserName"),Environment.GetEnvironmentVariable("UserDomain"),"","");
			}
			catch(Exception ex)
			{
				throw new Exception(ex.Message);
			}
		}

		/// <summary>
		/// Writes a long as an ADSI large integer by splitting it into signed 32-bit halves, the
		/// inverse of GetLargeIntProperty.
		/// </summary>
		public static  void SetLargeIntProperty(string PropertyName,long Value,string ADUserName,String DomainName,String DomainUser,String DomainPassword)
		{
			try
			{
				DirectoryEntry ADEntry = null;
				if(DomainUser != "")
				{
					ADEntry=new DirectoryEntry("LDAP://" + DomainName,DomainUser,DomainPassword,AuthenticationTypes.Secure);
				}
				else
				{
					ADEntry=new DirectoryEntry("LDAP://" + DomainName);
				}
				using DirectoryEntry RootEntry=ADEntry;
				using DirectorySearcher Searcher=new DirectorySearcher(ADEntry);
				Searcher.Filter="(&(objectClass=user)(sAMAccountName=" + EscapeFilterValue(ADUserName) + "))";
				Searcher.SearchScope=SearchScope.Subtree;
				using SearchResultCollection Result=Searcher.FindAll();
				SearchResult SearchEntry=Result[0];
				using DirectoryEntry PersonEntry=SearchEntry.GetDirectoryEntry();
				try 
				{
					LargeInteger liValue = new LargeIntegerClass();
					// The shift is arithmetic, so a negative value keeps its sign in HighPart. In
					// the default unchecked context, 8589934591 gives HighPart 1 and LowPart
					// (int)0xFFFFFFFF = -1, and -1 gives HighPart -1 and LowPart -1; both read
					// back unchanged.
					liValue.HighPart = (int)(Value >> 32);
					liValue.LowPart = (int)(Value & 0xFFFFFFFF);
					// Assigning Value replaces whatever the attribute held with this one value.
					PersonEntry.Properties[PropertyName].Value = liValue;
					PersonEntry.CommitChanges(); //save the changed attribute
				} 
				catch (Exception SetPropertyException )
				{
					throw new Exception("Error occured while setting property. " + SetPropertyException.Message);
				}
			}
			catch(Exception e)
			{
				throw new Exception("[ADQueryUser].[SetLargeIntProperty].[" + e.Message + "]",e);
			}
		}
		public static void SetLargeIntProperty(string PropertyName,long Value,string ADUserName)
		{
			try
			{
				// Fills in the UserDomain domain and empty credentials; only the message of any
				// failure is passed on.
				SetLargeIntProperty(PropertyName,Value,ADUserName,Environment.GetEnvironmentVariable("UserDomain"),"","");
			}
			catch(Exception ex)
			{
				throw new Exception(ex.Message);
			}
		}
		public static void SetLargeIntProperty(string PropertyName,long Value)
		{
			try
			{
				SetLargeIntProperty(PropertyName,Value,Environment.GetEnvironmentVariable("UserName"),Environment.GetEnvironmentVariable("UserDomain"),"","");
			}
			catch(Exception ex)
			{
				throw new Exception(ex.Message);
			}
		}
	}
}
