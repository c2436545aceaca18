// Stand-in for the licence vendor's client (ClmFactory and the object behind ClmFactory.Clm), written
// from the callers in part 003 (LMSCheck.cs). There is no licence server here: Checkout always refuses.
using System;

namespace Bririvo.Licensing.Clm
{
    public sealed class ClmFactory : IDisposable
    {
        public Clm Clm { get; private set; }

        public void InitializeLocal(Conf conf, bool option)
        {
            Clm = new Clm();
        }

        public void Dispose()
        {
            Clm = null;
        }
    }

    public sealed class Clm
    {
        internal Clm()
        {
        }

        public IClmHandle CreateFeature(string name, string version)
        {
            return new Feature();
        }

        // Refuses every checkout: returns false and no licence handle.
        public bool Checkout(ConfJob job, IClmHandle feature, int count, object context, ClmCheckoutDup dup, ref IClmHandle handle)
        {
            handle = null;
            return false;
        }

        // A null handle (nothing checked out) is accepted.
        public void Checkin(IClmHandle handle)
        {
        }

        public void FreeFeature(IClmHandle handle)
        {
        }

        private sealed class Feature : IClmHandle
        {
        }
    }
}
