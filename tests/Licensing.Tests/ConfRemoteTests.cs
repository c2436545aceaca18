/*
 * Checks how ConfRemote builds its service URL from the scheme, host name, port and path. It also
 * checks that Clone gives an equal but separate copy, and how CompareTo and the static Compare
 * order instances. Every test builds its instances through Remote, which sets only the host name
 * and leaves the other parts as a new ConfRemote holds them.
 */
using System;
using Bririvo.Licensing.Clm;
using Xunit;

namespace Licensing.Tests
{
    public class ConfRemoteTests
    {
        private static ConfRemote Remote(string hostName)
        {
            ConfRemote remote = new ConfRemote();
            remote.UrlServiceHostName = hostName;
            return remote;
        }

        [Fact]
        public void UrlService_IsNullWhileAPartIsMissingOrThePortIsNotPositive()
        {
            // With no host the URL is null; with only the host set, the defaults give scheme
            // soap.tcp, port 19702 and path clmrd/services.
            Assert.Null(new ConfRemote().UrlService);
            Assert.Equal("soap.tcp://srv:19702/clmrd/services", Remote("srv").UrlService);

            // Each case starts from a fresh instance so only one part is broken at a time: an
            // empty scheme, port 0 and a null path each give null.
            ConfRemote remote = Remote("srv");
            remote.UrlServiceScheme = "";
            Assert.Null(remote.UrlService);
            remote = Remote("srv");
            remote.UrlServicePort = 0;
            Assert.Null(remote.UrlService);
            remote = Remote("srv");
            remote.UrlServicePath = null;
            Assert.Null(remote.UrlService);
        }

        [Fact]
        public void UrlService_DropsTheHostNamesLeadingAtAndPortAndTrimsThePath()
        {
            // The host "@@srv:27000" loses its leading @ signs and its own ":27000", so the port
            // set here, 19704, is used, and the slashes at both ends of the path are dropped.
            ConfRemote remote = Remote("@@srv:27000");
            remote.UrlServicePort = 19704;
            remote.UrlServicePath = "/clmrd/services/";
            Assert.Equal("soap.tcp://srv:19704/clmrd/services", remote.UrlService);

            // For "@:srv" the colon stays in the host, so it is not read as a port suffix, and the
            // default port is still appended.
            Assert.Equal("soap.tcp://:srv:19702/clmrd/services", Remote("@:srv").UrlService);
        }

        [Fact]
        public void Clone_CopiesEveryPartAsItIs()
        {
            ConfRemote remote = Remote("srv");
            // A null scheme and port 0 would make UrlService null, yet the clone keeps both
            // unchanged.
            remote.UrlServiceScheme = null;
            remote.UrlServicePort = 0;
            ConfRemote copy = (ConfRemote)remote.Clone();

            Assert.NotSame(remote, copy);
            Assert.Equal(0, remote.CompareTo(copy));
            Assert.Null(copy.UrlServiceScheme);
            Assert.Equal(0, copy.UrlServicePort);
        }

        [Fact]
        public void CompareTo_OrdersBySchemeHostPortAndPathOrdinally()
        {
            // Ordinal order puts "S" before "s", so case matters here.
            Assert.True(Remote("Srv").CompareTo(Remote("srv")) < 0);
            ConfRemote other = Remote("srv");
            other.UrlServicePort = 19704;
            // The ports 19702 and 19704 give -2, their difference, not just its sign.
            Assert.Equal(-2, Remote("srv").CompareTo(other));
            other = Remote("srv");
            other.UrlServicePath = "clmrd/services2";
            Assert.True(Remote("srv").CompareTo(other) < 0);

            // CompareTo rejects null, while the static Compare treats two nulls as equal and puts
            // null before any instance.
            Assert.Throws<ArgumentNullException>(() => Remote("srv").CompareTo(null));
            Assert.Equal(0, ConfRemote.Compare(null, null));
            Assert.Equal(-1, ConfRemote.Compare(null, Remote("srv")));
            Assert.Equal(1, ConfRemote.Compare(Remote("srv"), null));
        }
    }
}
