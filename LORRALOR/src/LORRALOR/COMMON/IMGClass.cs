using System;
using System.Drawing.Imaging;

namespace LORRALOR.COMMON
{
    /// <summary>
    /// アイテムクラスが扱うタイプ
    /// </summary>
    public enum IMGType
    {
        /// <summary>BMP</summary>
        BMP = 0,
        /// <summary>JPEG</summary>
        JPEG,
        /// <summary>GIF</summary>
        GIF,
        /// <summary>TIFF</summary>
        TIFF,
        /// <summary>PNG</summary>
        PNG
    };

    /// <summary>
    /// 画像データ
    /// </summary>
    public class IMGTypeData
    {
        public IMGType Type;
        public ImageFormat Format;
        public bool WithBackground;

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public IMGTypeData()
        {
            // The default is BMP without a background, with Type and Format kept in agreement.
            Type = IMGType.BMP;
            Format = ImageFormat.Bmp;
            WithBackground = false;
        }
        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="data">コピーするデータ</param>
        public IMGTypeData(IMGTypeData data)
        {
            // This copies field by field; Format refers to the same ImageFormat object as the
            // source.
            Type = data.Type;
            Format = data.Format;
            WithBackground = data.WithBackground;
        }
        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="type">タイプ</param>
        /// <param name="format">画像フォーマット</param>
        public IMGTypeData(IMGType type, ImageFormat format)
        {
            // Type and Format are set separately; nothing here checks that they name the same
            // format.
            Type = type;
            Format = format;
            WithBackground = false;
        }
        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="type">タイプ</param>
        /// <param name="format">画像フォーマット</param>
        /// <param name="withBackground">背景を描画するか</param>
        public IMGTypeData(IMGType type, ImageFormat format, bool withBackground)
        {
            Type = type;
            Format = format;
            WithBackground = withBackground;
        }
    }
}
