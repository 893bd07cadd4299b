using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Text;

namespace LORRALOR.COMMON
{
    /// <summary>
    /// キャプション
    /// <para>The table is the text file Caption.&lt;language&gt;.txt embedded in the program: one
    /// "key=value" line per caption, "#" starts a comment line, and "\n" in a value is a line
    /// break.</para>
    /// </summary>
    public static class CClsCaption
    {
        private static Dictionary<string, string> m_Captions = new Dictionary<string, string>();

        /// <summary>
        /// 言語のキャプション表を読み込む
        /// </summary>
        public static void Init(string Language)
        {
            m_Captions.Clear();
            Stream Table = Assembly.GetExecutingAssembly().GetManifestResourceStream("Caption." + Language + ".txt");
            if (Table == null)
            {
                return;
            }
            using (StreamReader sr = new StreamReader(Table, Encoding.UTF8))
            {
                string Line;
                while ((Line = sr.ReadLine()) != null)
                {
                    int idx = Line.IndexOf('=');
                    if (Line.StartsWith("#") || idx <= 0)
                    {
                        continue;
                    }
                    m_Captions[Line.Substring(0, idx).Trim()] = Line.Substring(idx + 1).Trim().Replace("\\n", "\n");
                }
            }
        }

        /// <summary>
        /// キャプションを取得する(表にないキーは空文字列)
        /// </summary>
        public static string GetCaption(object Key)
        {
            string Caption;
            if (Key == null || !m_Captions.TryGetValue(Key.ToString(), out Caption))
            {
                return "";
            }
            return Caption;
        }
    }
}
