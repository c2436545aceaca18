using System;
using PcdWeldetro_BasicClassLibrary;

namespace LicenceCheck
{
    // Asks the licence-check library (part 003) for the licence feature and the port lock.
    internal static class Program
    {
        private static void Main()
        {
            bool isFeatureEnabled = false;
            LMSChecker.CheckLMSFeature(ref isFeatureEnabled);
            Console.WriteLine("Licence feature enabled: " + isFeatureEnabled);
            Console.WriteLine("Port lock check: " + PortLockChecker.CheckFeature(0));
        }
    }
}
