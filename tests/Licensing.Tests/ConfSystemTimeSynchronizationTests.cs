/*
 * Checks that Clone copies all four settings into a separate, equal object, and that CompareTo
 * weighs the initial delay, period and maximum difference before the time server.
 */
using System;
using Bririvo.Licensing.Clm;
using Xunit;

namespace Licensing.Tests
{
    public class ConfSystemTimeSynchronizationTests
    {
        private static ConfSystemTimeSynchronization Sync(uint initialDelay, uint period, uint maxDifference, string timeServer)
        {
            ConfSystemTimeSynchronization sync = new ConfSystemTimeSynchronization();
            sync.InitialDelay = initialDelay;
            sync.Period = period;
            sync.MaxDifference = maxDifference;
            sync.TimeServer = timeServer;
            return sync;
        }

        [Fact]
        public void Clone_CopiesEveryField()
        {
            ConfSystemTimeSynchronization sync = Sync(1, 60, 30, "ntp.local");
            ConfSystemTimeSynchronization copy = (ConfSystemTimeSynchronization)sync.Clone();

            Assert.NotSame(sync, copy);
            Assert.Equal(0, sync.CompareTo(copy));
            Assert.Equal("ntp.local", copy.TimeServer);
        }

        [Fact]
        public void CompareTo_OrdersByTheNumbersThenTheTimeServerIgnoringCase()
        {
            // The numbers decide before the time server: 3 - 5 gives -2 even though "b" sorts
            // after "a", and likewise 62 - 60 gives 2 and 28 - 30 gives -2.
            Assert.Equal(-2, Sync(3, 60, 30, "b").CompareTo(Sync(5, 60, 30, "a")));
            Assert.Equal(2, Sync(1, 62, 30, "a").CompareTo(Sync(1, 60, 30, "b")));
            Assert.Equal(-2, Sync(1, 60, 28, "b").CompareTo(Sync(1, 60, 30, "a")));
            Assert.True(Sync(1, 60, 30, "a").CompareTo(Sync(1, 60, 30, "b")) < 0);
            // When all the numbers match, the time server decides and its case is ignored.
            Assert.Equal(0, Sync(1, 60, 30, "NTP.local").CompareTo(Sync(1, 60, 30, "ntp.local")));

            // CompareTo rejects null, while Compare puts null first.
            Assert.Throws<ArgumentNullException>(() => Sync(1, 60, 30, "a").CompareTo(null));
            Assert.Equal(0, ConfSystemTimeSynchronization.Compare(null, null));
            Assert.Equal(-1, ConfSystemTimeSynchronization.Compare(null, Sync(1, 60, 30, "a")));
            Assert.Equal(1, ConfSystemTimeSynchronization.Compare(Sync(1, 60, 30, "a"), null));
        }
    }
}
