/*
 * Forwards calls from managed code to the exports of a native handwriting recognizer library
 * through P/Invoke. The class holds no fields, so each wrapper calls its native export directly.
 * Most wrappers catch every exception, such as a missing library or entry point, and fall back to
 * false, "(NG)" or doing nothing. The recognition result arrives as a pointer to a zero-terminated
 * Shift_JIS byte string and is decoded into a .NET string. The custom-filter methods have no
 * catch, so their exceptions reach the caller.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Runtime.InteropServices;

namespace LORRALOR.COMMON
{

    public static class MultiRecog
    {

        /// <summary>
        /// The library is found by this file name on the first call to any of its imports; if it
        /// cannot be loaded, that call throws DllNotFoundException, which most wrappers below
        /// catch.
        /// </summary>
        private const string RECOG_DLL = "HandsInkRecognizer.DLL";

        [DllImport("Kernel32", EntryPoint = "LoadLibrary")]
        private extern static int LoadLibrary(string lpFileName);

        [DllImport("Kernel32", EntryPoint = "FreeLibrary")]
        private extern static int FreeLibrary(int Handle);

        [DllImport(RECOG_DLL)]
        private extern static bool HandsInkInitialize();

        [DllImport(RECOG_DLL)]
        private extern static void HandsInkClose();

        [DllImport(RECOG_DLL)]
        private extern static void HandsInkSetHiragana(bool flag);

        [DllImport(RECOG_DLL)]
        private extern static void HandsInkSetKatakana(bool flag);

        [DllImport(RECOG_DLL)]
        private extern static void HandsInkSetAlphabet(bool flag);

        [DllImport(RECOG_DLL)]
        private extern static void HandsInkSetJis1Kanji(bool flag);

        [DllImport(RECOG_DLL)]
        private extern static void HandsInkSetJis2Kanji(bool flag);

        [DllImport(RECOG_DLL)]
        private extern static void HandsInkSetNumeric(bool flag);

        [DllImport(RECOG_DLL)]
        private extern static void HandsInkSetSymbol(bool flag);

        [DllImport(RECOG_DLL)]
        private extern static void HandsInkSetGreek(bool flag);

        [DllImport(RECOG_DLL)]
        private extern static void HandsInkSetPunctuation(bool flag);

        [DllImport(RECOG_DLL)]
        private extern static bool HandsInkGetHiragana();

        [DllImport(RECOG_DLL)]
        private extern static bool HandsInkGetKatakana();

        [DllImport(RECOG_DLL)]
        private extern static bool HandsInkGetAlphabet();

        [DllImport(RECOG_DLL)]
        private extern static bool HandsInkGetJis1Kanji();

        [DllImport(RECOG_DLL)]
        private extern static bool HandsInkGetJis2Kanji();

        [DllImport(RECOG_DLL)]
        private extern static bool HandsInkGetNumeric();

        [DllImport(RECOG_DLL)]
        private extern static bool HandsInkGetSymbol();

        [DllImport(RECOG_DLL)]
        private extern static bool HandsInkGetGreek();

        [DllImport(RECOG_DLL)]
        private extern static bool HandsInkGetPunctuation();

        [DllImport(RECOG_DLL)]
        private extern static bool HandsInkSetResolution(int width, int height);

        [DllImport(RECOG_DLL)]
        private unsafe extern static bool HandsInkAddPoints(void* points, int count);

        [DllImport(RECOG_DLL)]
        private extern static bool HandsInkAddStroke();

        [DllImport(RECOG_DLL)]
        private extern static bool HandsInkAddPoint(int x, int y);

        [DllImport(RECOG_DLL)]
        private extern static void HandsInkClear();

        [DllImport(RECOG_DLL)]
        private unsafe extern static byte* HandsInkRecognize();

        [DllImport(RECOG_DLL)]
        private extern static void HandsInkSetCustomFilterCode(byte[] code);

        [DllImport(RECOG_DLL)]
        private extern static void HandsInkClearCustomFilter();

        public static bool HandsCharacterInitialize()
        {

            try
            {

                // Returns the native result, or false if the call throws, so a missing library
                // looks the same as a failed initialisation.
                return HandsInkInitialize();

            }
            catch (Exception)
            {
            }

            return false;

        }

        public static void HandsCharacterClose()
        {

            try
            {

                // The void wrappers swallow every exception, so a caller cannot tell whether the
                // native call ran; the setters below behave the same way.
                HandsInkClose();

            }
            catch (Exception)
            {
            }

        }

        public static void HandsCharacterSetHiragana(bool flag)
        {

            try
            {

                HandsInkSetHiragana(flag);

            }
            catch (Exception)
            {
            }

        }

        public static void HandsCharacterSetKatakana(bool flag)
        {

            try
            {

                HandsInkSetKatakana(flag);

            }
            catch (Exception)
            {
            }

        }

        public static void HandsCharacterSetAlphabet(bool flag)
        {

            try
            {

                HandsInkSetAlphabet(flag);

            }
            catch (Exception)
            {
            }

        }

        public static void HandsCharacterSetJis1Kanji(bool flag)
        {

            try
            {

                HandsInkSetJis1Kanji(flag);

            }
            catch (Exception)
            {
            }

        }

        public static void HandsCharacterSetJis2Kanji(bool flag)
        {

            try
            {

                HandsInkSetJis2Kanji(flag);

            }
            catch (Exception)
            {
            }

        }

        public static void HandsCharacterSetNumeric(bool flag)
        {

            try
            {

                HandsInkSetNumeric(flag);

            }
            catch (Exception)
            {
            }

        }

        public static void HandsCharacterSetSymbol(bool flag)
        {

            try
            {

                HandsInkSetSymbol(flag);

            }
            catch (Exception)
            {
            }

        }

        public static void HandsCharacterSetGreek(bool flag)
        {

            try
            {

                HandsInkSetGreek(flag);

            }
            catch (Exception)
            {
            }

        }

        public static void HandsCharacterSetPunctuation(bool flag)
        {

            try
            {

                HandsInkSetPunctuation(flag);

            }
            catch (Exception)
            {
            }

        }

        public static void HandsCharacterClear()
        {

            try
            {

                HandsInkClear();

            }
            catch (Exception)
            {
            }

        }

        /// <summary>
        /// The pointer and count go to the native function unchanged, so the caller must keep the
        /// memory valid and fixed in place for the whole call.
        /// </summary>
        public unsafe static bool HandsCharacterAddPoints(void* points, int count)
        {

            try
            {

                return HandsInkAddPoints(points, count);

            }
            catch (Exception)
            {
            }

            return false;

        }

        public static bool HandsCharacterSetResolution(int width, int height)
        {

            try
            {

                return HandsInkSetResolution(width, height);

            }
            catch (Exception)
            {
            }

            return false;

        }

        public static bool HandsCharacterAddStroke()
        {

            try
            {

                return HandsInkAddStroke();

            }
            catch (Exception)
            {
            }

            return false;

        }

        public static bool HandsCharacterAddPoint(int x, int y)
        {

            try
            {

                return HandsInkAddPoint(x, y);

            }
            catch (Exception)
            {
            }

            return false;

        }

        public unsafe static string HandsCharacterRecognize()
        {

            // Copies bytes until the zero terminator. Count is tested before it is incremented, so
            // the loop breaks once Count reaches 10001 and copies at most 10002 bytes when no
            // terminator is found.
            List<byte> LIST = new List<byte>();
            int Count = 0;

            try
            {

                byte* ptr = HandsInkRecognize();
                while (*ptr != 0)
                {
                    LIST.Add(*ptr++);
                    if (Count++ > 10000)
                    {
                        break;
                    }
                }

                // Any exception while reading or decoding, including a failed native call, makes
                // the method return the literal "(NG)" instead of throwing.
                Encoding encSJIS = Encoding.GetEncoding("Shift_JIS");
                return encSJIS.GetString(LIST.ToArray());

            }
            catch (Exception)
            {
            }

            return "(NG)";

        }

        public static void HandsCharacterSetCustomFilterCode(string code)
        {

            Encoding encSJIS = Encoding.GetEncoding("Shift_JIS");
            // Appending "\0" before encoding makes the byte array zero-terminated Shift_JIS.
            // Unlike most wrappers, this method has no catch, so a missing library or entry point
            // throws to the caller.
            byte[] bytCode = encSJIS.GetBytes(code + "\0");

            HandsInkSetCustomFilterCode(bytCode);

        }

        public static void HandsCharacterClearCustomFilter()
        {

            // Like the filter setter, this call has no catch, so native loading errors propagate.
            HandsInkClearCustomFilter();

        }

    }

}
