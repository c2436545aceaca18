/*
 * Asks for the licence feature flag and the port-lock result, then builds a remote licence-service
 * address and a time-synchronisation setting, and prints each to the console.
 */
using System;
using Bririvo.Licensing.Clm;
using PcdWeldetro_BasicClassLibrary;

namespace LicenceCheck
{
    // Asks the licence-check library (part 003) for the licence feature and the port lock, and
    // prints a licence-service configuration of part 002.
    internal static class Program
    {
        private static void Main()
        {
            // The flag starts false and is passed by ref, so the printed value is whatever
            // CheckLMSFeature leaves in it.
            bool isFeatureEnabled = false;
            LMSChecker.CheckLMSFeature(ref isFeatureEnabled);
            Console.WriteLine("Licence feature enabled: " + isFeatureEnabled);
            Console.WriteLine("Port lock check: " + PortLockChecker.CheckFeature(0));

            // UrlService is null until the scheme, host, path and a positive port are all set, so
            // all four are assigned before it is read.
            ConfRemote remote = new ConfRemote();
            remote.UrlServiceScheme = ConfRemote.DefaultUrlServiceScheme;
            remote.UrlServiceHostName = "localhost";
            remote.UrlServicePort = ConfRemote.DefaultUrlServicePort;
            remote.UrlServicePath = ConfRemote.DefaultUrlServicePath;
            Console.WriteLine("Licence service: " + remote.UrlService);

            ConfSystemTimeSynchronization timeSynchronization = new ConfSystemTimeSynchronization();
            timeSynchronization.TimeServer = "localhost";
            timeSynchronization.Period = 3600;
            Console.WriteLine("Time synchronisation: " + timeSynchronization);
        }
    }
}
