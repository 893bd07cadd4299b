namespace LORRALOR.COMMON
{
    /// <summary>
    /// アイテムタイプ
    /// <para>The .Lorralor file stores the member name. The form editor and the file reader name
    /// the kinds MultiRecog, Selection and FreeHand (OpenEnd, FileOutput), while the converter in
    /// XFrmMain names them MultiRecogItem, SelectionItem and FreeHandItem; the second names are the
    /// same values, so an item read from a file is converted.</para>
    /// </summary>
    public enum CEnmItemType
    {
        /// <summary>未設定</summary>
        Unknown = 0,
        /// <summary>文字列</summary>
        String,
        /// <summary>文字認識</summary>
        MultiRecog,
        /// <summary>選択</summary>
        Selection,
        /// <summary>手書き(画像ファイル出力)</summary>
        FreeHand,
        OpenEnd = FreeHand,
        FileOutput = FreeHand,
        MultiRecogItem = MultiRecog,
        SelectionItem = Selection,
        FreeHandItem = FreeHand
    }
}
