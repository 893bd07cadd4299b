/*
 * Starts the application: it exits with the EXECUTABLE code when a previous instance is found,
 * then loads path, system, application and caption information and initializes the recognition
 * engine. Next it parses the command line and either runs the main form's message loop or performs
 * a silent conversion, whose result becomes the process exit code.
 */
using LORRALOR.COMMON;
using System;
using System.Windows.Forms;

namespace CALLAVIA
{
    internal static class Program
    {
        private static Arguments arguments = new Arguments();

        private static XDlgCDKey cdkey;

        [STAThread]
        private static void Main(string[] args)
        {
            //二重起動判定
            if (CClsProcess.ShowPrevProcess())
                System.Environment.Exit((int)ExitCodes.EXECUTABLE);

            //各種システム情報取得
            CClsPath.GetPath();
            CClsSysInfo.GetSysInfo();
            XClsAppInfo.GetAppInfo();
            CClsCaption.Init(CClsSysInfo.Language);
            MultiRecog.HandsCharacterInitialize();

            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);

            //IFHのコマンドライン引数解析
            int exitcode = arguments.ParseArgument(args);
            // A non-zero result from ParseArgument ends the process here, before any form is
            // created.
            if (exitcode != 0)
            {
                System.Environment.Exit(exitcode);
            }
            XFrmMain frm = new XFrmMain(args);
            frm.Arguments = arguments;
            if (!arguments.Silent)
            {//-silentオプションなしの場合(通常処理)
                Application.Run(frm);
            }
            else
            {//-silentオプションありの場合は、サイレント出力処理
                // Silent mode never starts a message loop, so the form is used only for its
                // conversion method.
                ExitCodes returncode = frm.SilentConvert();
                System.Environment.ExitCode = (int)returncode;
            }
            frm.Dispose();
            frm = null;
            // The recognition engine is closed after the form is disposed, pairing with the
            // initialization before argument parsing.
            MultiRecog.HandsCharacterClose();
            return;
        }

        private static void cdkey_FormClosed(object sender, FormClosedEventArgs e)
        {
            Program.cdkey.FormClosed -= new FormClosedEventHandler(Program.cdkey_FormClosed);
            Program.cdkey.Dispose();
            Program.cdkey = null;
        }
    }
}
