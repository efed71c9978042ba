// Stand-in for ADSI's ActiveDs type library: the large-integer object in which ADSI hands
// over 64-bit directory values (lastLogon, pwdLastSet, ...) as two signed 32-bit halves.
namespace ActiveDs
{
    public interface IADsLargeInteger
    {
        int HighPart { get; set; }
        int LowPart { get; set; }
    }

    public interface LargeInteger : IADsLargeInteger
    {
    }

    public class LargeIntegerClass : LargeInteger
    {
        public int HighPart { get; set; }
        public int LowPart { get; set; }
    }
}
