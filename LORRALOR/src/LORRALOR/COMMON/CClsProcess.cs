using System;
using System.Diagnostics;
using System.IO;
using System.Reflection;

namespace LORRALOR.COMMON
{
    /// <summary>
    /// プロセス情報
    /// </summary>
    public static class CClsProcess
    {
        /// <summary>
        /// 二重起動判定
        /// <para>True when another instance of this program is running. Under Mono every program
        /// runs as a "mono" process, so there the program is found in the process command
        /// line.</para>
        /// </summary>
        public static bool ShowPrevProcess()
        {
            Process current = Process.GetCurrentProcess();
            string exeName = Path.GetFileName(Assembly.GetEntryAssembly().Location);
            foreach (Process p in Process.GetProcesses())
            {
                if (p.Id == current.Id)
                {
                    continue;
                }
                try
                {
                    if (p.ProcessName == current.ProcessName)
                    {
                        return true;
                    }
                    string cmdline = "/proc/" + p.Id + "/cmdline";
                    if (p.ProcessName.StartsWith("mono") && File.Exists(cmdline))
                    {
                        foreach (string arg in File.ReadAllText(cmdline).Split('\0'))
                        {
                            if (string.Compare(Path.GetFileName(arg), exeName, true) == 0)
                            {
                                return true;
                            }
                        }
                    }
                }
                catch (Exception)
                {
                }
            }
            return false;
        }
    }
}
