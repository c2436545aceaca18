// Stand-in for the licence vendor's client (its configuration types Conf and ConfJob), written from
// the callers in part 003 (LMSCheck.cs): only the settings they set.
using System;

namespace Bririvo.Licensing.Clm
{
    public sealed class Conf
    {
        public string AppProduct { get; set; }
        public string AppVersion { get; set; }
        public DateTime AppBuildDate { get; set; }
        public ClmOperation VMPermittedOperations { get; set; }
        public ConfJob DefaultJob { get; set; }
        public string UrlFNOServices { get; set; }
    }

    public sealed class ConfJob
    {
        public string DefaultFeatureVersion { get; set; }
        public string LocalLicenseServerHosts { get; set; }
    }
}
