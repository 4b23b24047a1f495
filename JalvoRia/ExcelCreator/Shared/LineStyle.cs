namespace JalvoRia.ExcelCreator.Shared
{
    /// <summary>
    /// 線のスタイル (Draw.PolylineEx の style)。下位 4 ビットが破線の種類、ビット 4-7 が複線の種類。
    /// 下位 4 ビットの 2 と 10 は丸点の列で描かれ (Double / Double2 の間隔で)、9 は丸点と実線を重ねて描かれる。
    /// </summary>
    public enum LineStyle
    {
        Solid = 0x00,
        BroadDash = 0x01,       // 角点
        Double = 0x02,          // 丸点
        BroadDash2 = 0x03,      // 点線
        Dash = 0x04,            // 破線
        DashDot = 0x05,         // 一点鎖線
        LongtDash = 0x06,       // 長破線
        LongDashDot = 0x07,     // 長一点鎖線
        LongDashDotDot = 0x08,  // 長二点鎖線
        Double2 = 0x0a,         // 丸点 (9 の丸点部)
        Inset3 = 0x10,          // 二重線
        Shadow = 0x20,          // 細線＋太線
        Shadow2 = 0x30,         // 太線＋細線
        Inset6 = 0x40,          // 三重線
    }
}
