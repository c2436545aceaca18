/*
 * Answers two licensing questions for this library. LMSChecker builds a configuration, which
 * includes the build date read from this assembly's PE header. It initializes a local ClmFactory,
 * then checks out one feature and checks it straight back in; the feature's name and version are
 * decrypted at run time with DALTATOCryptographer. The checkout result goes to the caller's flag,
 * and any exception makes the flag false. PortLockChecker calls an ordinal export of a native DLL,
 * choosing the x64 or x86 build by pointer size, and returns its integer status.
 */
using System;
using Bririvo.Licensing.Clm;
using System.IO;
using System.Reflection;
using System.Runtime.InteropServices;

namespace PcdWeldetro_BasicClassLibrary
{
    public class LMSChecker
    {
        /// <summary>
        /// The caller's flag is overwritten on every path: it holds the checkout result, or false
        /// if anything throws.
        /// </summary>
        public static void CheckLMSFeature(ref bool isFeatureEnabled)
        {
            ClmFactory clmFactory = null;
            try
            {
                clmFactory = new ClmFactory();
                // A null server means no local license server host is added to the default job.
                Conf conf=CeateConf(null);
                clmFactory.InitializeLocal(conf,false);

                DALTATOCryptographer daltatoCryptographer = new DALTATOCryptographer();
                IClmHandle clmFeature = null;
                IClmHandle clmhandle = null;
                try
                {
                    clmFeature = clmFactory.Clm.CreateFeature(daltatoCryptographer.Unboxing("vAAkrM48t3jkNbyNET4NEXwz4IAS7FfM"), daltatoCryptographer.Unboxing("J20rFJpvBSI="));
                    // The flag is set before Checkin and FreeFeature run. If either of them
                    // throws, the inner catch resets the flag to false even after a successful
                    // checkout.
                    isFeatureEnabled=clmFactory.Clm.Checkout(null, clmFeature, 2, null, ClmCheckoutDup.SameProcWithContext, ref clmhandle);
                    clmFactory.Clm.Checkin(clmhandle);
                    clmFactory.Clm.FreeFeature(clmFeature);
                }
                catch (Exception)
                {
                    isFeatureEnabled = false;
                }
            }
            catch (Exception)
            {
                isFeatureEnabled = false;
            }
            finally
            {
                // Null only when the ClmFactory constructor itself threw.
                if (clmFactory != null)
                {
                    clmFactory.Dispose();
                }
            }
        }

        private static Conf CeateConf(string licenseServer)
        {
            Conf conf = new Conf();

            conf.AppProduct = "WELDETRO";
            conf.AppVersion = "2010.0101";
            conf.AppBuildDate = RetrieveLinkerTimestamp();
            conf.VMPermittedOperations = ClmOperation.VMDetectAll;
            conf.DefaultJob = new ConfJob();
            conf.DefaultJob.DefaultFeatureVersion = "2011.0101";
            conf.UrlFNOServices = "https://licensing.example/flexnet/services"; 

            if (!string.IsNullOrEmpty(licenseServer))
            {
                // The host is prefixed with "@", so "srv" becomes "@srv".
                conf.DefaultJob.LocalLicenseServerHosts = @"@" + licenseServer;
            }

            return conf;
        }

        private static DateTime RetrieveLinkerTimestamp()
        {
            String filePath = System.Reflection.Assembly.GetCallingAssembly().Location;
            // In the DOS header, offset 60 (0x3C) holds the file offset of the PE signature. The
            // linker timestamp sits 8 bytes after that signature, past the 4-byte signature, the
            // machine field and the section count.
            const int c_PeHeaderOffset = 60;
            const int c_LinkerTimestampOffset = 8;

            byte[] b = new byte[2048];
            System.IO.Stream s = null;

            try
            {
                s = new System.IO.FileStream(filePath, System.IO.FileMode.Open, System.IO.FileAccess.Read);
                // Only the first 2048 bytes are read, so the PE header has to fall inside them.
                s.Read(b, 0, 2048);
            }
            finally
            {
                if (s != null)
                {
                    s.Close();
                }
            }

            int i = System.BitConverter.ToInt32(b, c_PeHeaderOffset);
            // For example, if bytes 60..63 hold 128, the timestamp is read from bytes 136..139 as
            // seconds since the Unix epoch.
            int secondsSince1970 = System.BitConverter.ToInt32(b, i + c_LinkerTimestampOffset);
            DateTime dt = new DateTime(1970, 1, 1, 0, 0, 0);
            dt = dt.AddSeconds(secondsSince1970);
            // Only whole hours of the local UTC offset are added, so a +5:30 zone shifts the time
            // by 5 hours.
            dt = dt.AddHours(TimeZone.CurrentTimeZone.GetUtcOffset(dt).Hours);
            return dt;
        }

    }



    public class PortLockChecker
    {

        /* This function will be called to check if the specified feature is present
         * Function MYHASPIsFeatureEnabled2(ModuleName As Integer, notused As Single, ModuleData As Integer) as long
        */
        [DllImport("MYHASP_x86.dll", EntryPoint = "#3", CallingConvention = CallingConvention.Cdecl)]
        public extern static int IsFeatureEnabled_x86(int ModuleName, ref float notused, ref int ModuleData);

        /* Check HASP drive status.*/
        [DllImport("MYHASP_x86.dll", EntryPoint = "#1", CallingConvention = CallingConvention.Cdecl)]
        public extern static int HASPIsOK_x86();

        /* This function will be called to check if the specified feature is present
         * Function MYHASPIsFeatureEnabled2(ModuleName As Integer, notused As Single, ModuleData As Integer) as long
        */
        [DllImport("MYHASP_x64.dll", EntryPoint = "#3", CallingConvention = CallingConvention.Cdecl)]
        public extern static int IsFeatureEnabled_x64(int ModuleName, ref float notused, ref int ModuleData);

        /* Check HASP drive status.*/
        [DllImport("MYHASP_x64.dll", EntryPoint = "#1", CallingConvention = CallingConvention.Cdecl)]
        public extern static int HASPIsOK_x64();
        

        /// <summary>
        /// True for a 64-bit process, which selects the x64 DLL.
        /// </summary>
        private static bool isWow64Application()
        {
            return IntPtr.Size == 8;
            
        }

        /// <summary>
        /// Returns the native status. The value written to data is discarded, and notused is passed
        /// in as 1.0.
        /// </summary>
        public static int CheckFeature(int module) 
        {
            float notused = 1.0f;
            int data = 0;

            // Stays -1 when the native call throws, for example if the DLL or its entry point
            // cannot be loaded.
            int checkResult = -1;
            try
            {
                if (isWow64Application())
                {
                    checkResult = IsFeatureEnabled_x64(module, ref notused, ref data);
                }
                else
                {
                    checkResult = IsFeatureEnabled_x86(module, ref notused, ref data);
                }
            }
            catch (Exception)
            {
                return checkResult;
            }
            




            return checkResult;
        }

        


	}
}
