// Stand-in for the licence vendor's client (its handle type and enums), written from the callers in
// part 003 (LMSCheck.cs).
namespace Bririvo.Licensing.Clm
{
    public interface IClmHandle
    {
    }

    public enum ClmCheckoutDup
    {
        SameProcWithContext
    }

    public enum ClmOperation
    {
        VMDetectAll
    }
}
