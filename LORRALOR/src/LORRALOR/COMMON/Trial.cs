/*
 * Tracks a trial period and a saved product key under one local-machine registry key. Each public
 * query reads every value through GetRegData, which also writes an "already run" flag on each
 * call. After that write succeeds, later calls to FirstExecute return false. A saved key turns off
 * the day limit; without one, the limit is counted from the stored install date.
 */
using Microsoft.Win32;
using System;
using System.Windows.Forms;

namespace LORRALOR.COMMON
{
    public class Trial
    {
        private static string RegKey = "SOFTWARE\\NORVETIX\\LORRALOR2";

        /// <summary>
        /// This is the number of days allowed after InstallDate.
        /// </summary>
        private static int TrialDays = 90;

        public static bool FirstExecute(bool IsPro)
        {
            bool bFirstExecute = false;
            Trial.RegData data = Trial.GetRegData(IsPro);
            if (!data.AlreadyExecutable)
                bFirstExecute = true;
            return bFirstExecute;
        }

        public static bool TrialLimitOver(bool IsPro)
        {
            bool bTrialLimitOver = false;
            Trial.RegData data = Trial.GetRegData(IsPro);
            if (string.IsNullOrEmpty(data.CDKey))
            {
                // For example, an install 100 days ago gives 100 > 90, so the limit is over, while
                // exactly 90 days is not. A missing date stays at DateTime.MinValue, which makes
                // the difference huge, so the limit is over.
                if ((System.DateTime.Today - data.InstallDate).Days > Trial.TrialDays)
                    bTrialLimitOver = true;
            }
            return bTrialLimitOver;
        }

        public static bool SavedCDKey(bool IsPro)
        {
            bool bSavedCDKey = false;
            Trial.RegData data = Trial.GetRegData(IsPro);
            if (!string.IsNullOrEmpty(data.CDKey))
                bSavedCDKey = true;
            return bSavedCDKey;
        }

        public static int GetTrialLimit(bool IsPro)
        {
            int nTrialLimit = 0;
            Trial.RegData data = Trial.GetRegData(IsPro);
            // This ignores any saved key. An install 30 days ago gives 60, and a date past the
            // limit is clamped to 0.
            nTrialLimit = Trial.TrialDays - (DateTime.Today - data.InstallDate).Days;
            if (nTrialLimit < 0) nTrialLimit = 0;
            return nTrialLimit;
        }

        public static void StoreCDKey(bool IsPro, string cdkey)
        {
            RegistryKey regMachine = Registry.LocalMachine;
            // Any failure while creating or writing the key is swallowed, and the caller gets no
            // result to check.
            try
            {
                RegistryKey hccregKey = regMachine.CreateSubKey(RegKey);
                hccregKey.SetValue("CDKey", cdkey);
            }
            catch (System.Exception)
            {
                ;
            }
        }

        private struct RegData
        {
            public string CDKey;
            public string InstallPath;
            public DateTime InstallDate;
            public bool AlreadyExecutable;
        }

        private static Trial.RegData GetRegData(bool IsPro)
        {
            Trial.RegData regData = new Trial.RegData();
            RegistryKey regMachine = Registry.LocalMachine;
            // These defaults remain when the key is absent: OpenSubKey then returns null,
            // GetValueNames throws, and the catch keeps them.
            regData.InstallDate = System.DateTime.MinValue;
            regData.AlreadyExecutable = false;
            try
            {
                RegistryKey hccregKey = regMachine.OpenSubKey(RegKey);
                foreach (string nm in hccregKey.GetValueNames())
                {
                    object val = hccregKey.GetValue(nm);
                    switch (nm)
                    {
                        case "CDKey":
                            regData.CDKey = val.ToString();
                            break;
                        case "InstallPath":
                            regData.InstallPath = val.ToString();
                            break;
                        case "InstallDate":
                            // An unparsable value sets the field to TryParse's failure value,
                            // DateTime.MinValue or false.
                            DateTime.TryParse(val.ToString(), out regData.InstallDate);
                            break;
                        case "AlreadyExecutable":
                            bool.TryParse(val.ToString(), out regData.AlreadyExecutable);
                            break;
                    }
                }
            }
            catch (System.Exception)
            {
                ;
            }
            // The flag is written after reading, so the current call still sees the value stored
            // before it.
            Trial.SaveAlreadyExecutable();
            return regData;
        }
        private static void SaveAlreadyExecutable()
        {
            RegistryKey regMachine = Registry.LocalMachine;
            try
            {
                RegistryKey hccregKey = regMachine.CreateSubKey(Trial.RegKey);
                hccregKey.SetValue("AlreadyExecutable", bool.TrueString);
            }
            catch (System.Exception)
            {
                ;
            }
        }
    }
}
