// Stand-in for the licence library that MainForm calls when it is shown. There is no licence
// server here: every check reports the product as not registered, and nothing can make it accept.
namespace LicenseControl
{
    public static class Reg
    {
        /// <summary>Checks the licence of the named product: always false (not registered).</summary>
        public static bool RegStart(string productName, int edition)
        {
            return false;
        }
    }
}
