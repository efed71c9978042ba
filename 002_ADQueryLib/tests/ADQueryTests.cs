/*
 * xUnit tests that read and write directory attributes through ADQueryUser and ADQueryComputer,
 * and check their error messages, credential handling, domain listing and connection description.
 * Each constructor writes process-wide environment variables that name the domain from ADSI_DOMAIN
 * and the default user or computer. The calls that pass no account name are expected to use those
 * defaults. Writes stay in the directory after a test, so the write tests use a second account and
 * a second computer, and the read tests on the defaults are not disturbed.
 */
using System;
using System.Linq;
using ADQueryLib;
using Xunit;

// The stand-in domain example.test: UserDomain, UserName and ComputerName name it, alice and PC01.
public class ADQueryUserTests
{
    /// <summary>
    /// xUnit builds a new instance for every test, so these variables are set again before each
    /// one; they are process-wide, so they also reach any other test that runs at the same time.
    /// </summary>
    public ADQueryUserTests()
    {
        // Copying ADSI_DOMAIN into UserDomain keeps the default domain and the explicit one passed
        // in the five-argument calls the same.
        Environment.SetEnvironmentVariable("UserDomain", Environment.GetEnvironmentVariable("ADSI_DOMAIN"));
        Environment.SetEnvironmentVariable("UserName", "alice");
    }

    [Fact]
    public void ReadsEachKindOfAttribute()
    {
        // No account name is passed, so the test expects the account that the constructor put in
        // UserName.
        Assert.Equal("alice@example.test", ADQueryUser.GetStringProperty("mail"));
        // Multi-valued reads come back joined with '|', with a separator after the last value too.
        Assert.Equal("555-0101|555-0102|", ADQueryUser.GetMultiValuedStringProperty("otherTelephone", "alice"));
        // The raw bytes go through the Guid(byte[]) constructor, which reads the first three
        // groups little-endian, so the expected text shows those groups reversed against the byte
        // order.
        Assert.Equal(new Guid("44332211-6655-8877-99aa-bbccddeeff00"), new Guid(ADQueryUser.GetByteProperty("objectGUID")));
        Assert.Equal(134247456000000000L, ADQueryUser.GetLargeIntProperty("pwdLastSet"));
        // Reads of these attributes are expected to give an empty string and 0 for this account,
        // with no exception.
        Assert.Equal("", ADQueryUser.GetStringProperty("department", "alice"));
        Assert.Equal(0L, ADQueryUser.GetLargeIntProperty("accountExpires", "alice"));
        Assert.Contains("Property - mail", ADQueryUser.GetAllProperties("bob"));
    }

    [Fact]
    public void WritesEachKindAndReadsItBack()
    {
        // All writes go to the second account, so the reads of the default account in the other
        // tests stay as they are.
        ADQueryUser.SetStringProperty("description", "Moved to support", "bob");
        ADQueryUser.SetMultiValuedStringProperty("otherTelephone", "1|2|3", "bob");
        ADQueryUser.SetByteProperty("jpegPhoto", new byte[] { 1, 2, 3, 250 }, "bob");
        // This value needs more than 32 bits, so the round trip covers both halves of the 64-bit
        // value.
        ADQueryUser.SetLargeIntProperty("accountExpires", 8589934591L, "bob");
        Assert.Equal("Moved to support", ADQueryUser.GetStringProperty("description", "bob"));
        Assert.Equal("1|2|3|", ADQueryUser.GetMultiValuedStringProperty("otherTelephone", "bob"));
        Assert.Equal(new byte[] { 1, 2, 3, 250 }, ADQueryUser.GetByteProperty("jpegPhoto", "bob"));
        Assert.Equal(8589934591L, ADQueryUser.GetLargeIntProperty("accountExpires", "bob"));
        // A list read back, with its trailing separator, is written again as it stands.
        ADQueryUser.SetMultiValuedStringProperty("otherTelephone", ADQueryUser.GetMultiValuedStringProperty("otherTelephone", "bob"), "bob");
        Assert.Equal("1|2|3|", ADQueryUser.GetMultiValuedStringProperty("otherTelephone", "bob"));
    }

    [Fact]
    public void NoMatchingAccountIsReportedWithTheMethodName()
    {
        // The five-argument overload with empty user and password is expected to wrap the lookup
        // failure, so InnerException is set; the shorter overload at 50 reports the same prefix
        // with no inner exception.
        var full = Assert.Throws<Exception>(() => ADQueryUser.GetStringProperty("mail", "nobody", Environment.GetEnvironmentVariable("ADSI_DOMAIN"), "", ""));
        Assert.StartsWith("[ADQueryUser].[GetStringProperty].[", full.Message);
        Assert.NotNull(full.InnerException);
        var shorter = Assert.Throws<Exception>(() => ADQueryUser.GetLargeIntProperty("pwdLastSet", "nobody"));
        Assert.StartsWith("[ADQueryUser].[GetLargeIntProperty].[", shorter.Message);
        Assert.Null(shorter.InnerException);
    }

    [Fact]
    public void FilterCharactersInANameMatchLiterally()
    {
        // Neither a wildcard nor a ")(" sequence may widen the search, so both names are expected
        // to find no account and throw.
        Assert.Throws<Exception>(() => ADQueryUser.GetStringProperty("mail", "ali*"));
        Assert.Throws<Exception>(() => ADQueryUser.GetStringProperty("mail", "alice)(sAMAccountName=bob"));
    }

    [Fact]
    public void CredentialsBindAndWrongOnesFail()
    {
        string domain = Environment.GetEnvironmentVariable("ADSI_DOMAIN");
        // The overload with a user and password is expected to bind with them, and a wrong
        // password surfaces the directory's "Invalid Credentials" text in the message.
        Assert.Equal("bob@example.test", ADQueryUser.GetStringProperty("mail", "bob", domain, "Administrator", "Secret123"));
        var e = Assert.Throws<Exception>(() => ADQueryUser.GetStringProperty("mail", "bob", domain, "Administrator", "wrong"));
        Assert.Contains("Invalid Credentials", e.Message);
    }
}

public class ADQueryComputerTests
{
    /// <summary>
    /// Sets the default computer name in the same way that the user tests set the default user
    /// name.
    /// </summary>
    public ADQueryComputerTests()
    {
        Environment.SetEnvironmentVariable("UserDomain", Environment.GetEnvironmentVariable("ADSI_DOMAIN"));
        Environment.SetEnvironmentVariable("ComputerName", "PC01");
    }

    [Fact]
    public void ReadsAndWritesAComputer()
    {
        Assert.Equal("Windows 10 Pro", ADQueryComputer.GetStringProperty("operatingSystem"));
        Assert.True(ADQueryComputer.GetLargeIntProperty("lastLogon") > 0);
        // A GUID attribute is expected to come back as exactly 16 bytes.
        Assert.Equal(16, ADQueryComputer.GetByteProperty("objectGUID").Length);
        Assert.Contains("Property - dnshostname", ADQueryComputer.GetAllProperties());
        // The writes go to a second computer, so the default one that the reads above use is not
        // changed.
        ADQueryComputer.SetMultiValuedStringProperty("servicePrincipalName", "HOST/pc02|HOST/pc02.example.test", "PC02");
        Assert.Equal("HOST/pc02|HOST/pc02.example.test|", ADQueryComputer.GetMultiValuedStringProperty("servicePrincipalName", "PC02"));
        // Writing back the joined text, with its trailing '|', is expected to give the same list
        // and not add an empty value.
        ADQueryComputer.SetMultiValuedStringProperty("servicePrincipalName", ADQueryComputer.GetMultiValuedStringProperty("servicePrincipalName", "PC02"), "PC02");
        Assert.Equal("HOST/pc02|HOST/pc02.example.test|", ADQueryComputer.GetMultiValuedStringProperty("servicePrincipalName", "PC02"));
        ADQueryComputer.SetStringProperty("description", "Spare", "PC02");
        Assert.Equal("Spare", ADQueryComputer.GetStringProperty("description", "PC02"));
    }

    [Fact]
    public void ANameWithFilterCharactersFindsNothing()
    {
        var e = Assert.Throws<Exception>(() => ADQueryComputer.GetStringProperty("operatingSystem", "PC*"));
        Assert.StartsWith("[ADQueryComputer].[GetStringProperty].[", e.Message);
    }

    [Fact]
    public void ListsTheForestsDomains()
    {
        // EnumerateDomains returns a non-generic collection, so Cast<string> is needed before the
        // comparison with the one expected domain name.
        Assert.Equal(new[] { "example.test" }, ADQueryComputer.EnumerateDomains().Cast<string>().ToArray());
    }

    [Fact]
    public void DescribesTheConnectionOptions()
    {
        // The description is expected to name the server from ADSI_SERVER and to report the port
        // and authentication options, one per line.
        string text = ADQueryComputer.DirectoryEntryConfigurationSettings("LDAP://" + Environment.GetEnvironmentVariable("ADSI_DOMAIN"));
        Assert.Contains("Server: " + Environment.GetEnvironmentVariable("ADSI_SERVER"), text);
        Assert.Contains("Password Port: 636", text);
        Assert.Contains("Is Mutually Authenticated: False", text);
    }
}
