using System;

namespace LORRALOR.COMMON
{
    namespace DNT
    {
        //DNTファイルヘッダ情報
        public struct INK_FILE_HEADER
        {
            /// <summary>
            /// Header of a DNT pen-data file; the field order and 32-bit sizes follow the file
            /// layout, so they must not be reordered or resized.
            /// </summary>
            public UInt32 ulID;				// ファイルＩＤ	4-byte
            public UInt32 ulHard;			// ハードタイプ	4-byte
            public UInt32 ulVersion;			//内部データのバージョン
            public UInt32 ulDecVersion;			//解析データのバージョン    4-byte
            public Int32 lDotperInch;		// １ｲﾝﾁ当りのpixel数	4-byte
            public UInt32 lPageW;			// 入力page横 Pixel数
            public UInt32 lPageH;			// 入力page縦 Pixel数
            public UInt32 lRotation;		// 回転角度	4-byte
            public UInt32 ulFirmver;             //data 容量	4-byte
            public UInt32 ulStartPoint;        //開始点		4-byte
            public UInt32 ulReserved;            //予約項目	4-byte
        };
        //ペン座標記録情報
        public struct PEN_EACH_STORKE_DATA
        {
            /// <summary>
            /// Coordinates are unsigned 16-bit, giving 0 to 65535 per axis.
            /// </summary>
            public UInt16 x;		//x座標
            public UInt16 y;		//y座標
        };
        //ペン座標情報(アスキーデータ)
        public struct PMNTPAGE
        {
            public UInt16 uEvent;
            public UInt16 usColor;
            /// <summary>
            /// Signed here, unlike the stroke data, so negative values can be stored.
            /// </summary>
            public Int16 x;
            public Int16 y;
        };
    }
}
