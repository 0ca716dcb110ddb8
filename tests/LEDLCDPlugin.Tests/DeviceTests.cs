using System;
using GameEx;
using Xunit;

/// <summary>
/// The LCD devices' own rules: BetaBrite's tables and frame, and LCDFunctions' layout for each
/// display size.
/// </summary>
public class DeviceTests : IDisposable
{
    public DeviceTests()
    {
        Global.BetaBrite = new BetaBrite();
        Global.BPP440 = new BPP440();
        Global.CrystalFontz631 = new CrystalFontz631();
        Global.CrystalFontz632 = new CrystalFontz632();
        Global.PJRC = new PJRC();
        Global.ProLite = new ProLite();
    }

    public void Dispose()
    {
        foreach (LCDDevice lcd in new LCDDevice[] { Global.BetaBrite, Global.BPP440, Global.CrystalFontz631, Global.CrystalFontz632, Global.PJRC, Global.ProLite })
            lcd.Close();
    }

    [Fact]
    public void BetaBriteStartsOnTheFormsDefaultsAndFramesTextWithModeColourAndGraphic()
    {
        BetaBrite sign = Global.BetaBrite;
        Assert.Equal(new[] { 12, 11, 0 }, new[] { sign.GetModeIndex(), sign.GetColorIndex(), sign.GetGraphicsIndex() });
        Assert.Equal(BetaBrite.ModeNames.Length, BetaBrite.ModeNamesValues.Length);
        Assert.Equal(BetaBrite.ColorNames.Length, BetaBrite.ColorValues.Length);
        Assert.Equal(BetaBrite.SpecialGraphicsName.Length, BetaBrite.SpecialGraphicsValues.Length);

        sign.DisplayMode = BetaBrite.ModeNamesValues[Array.IndexOf(BetaBrite.ModeNames, "Hold")];
        sign.TextColor = BetaBrite.ColorValues[Array.IndexOf(BetaBrite.ColorNames, "Green")];
        sign.SpecialGraphics = BetaBrite.SpecialGraphicsValues[Array.IndexOf(BetaBrite.SpecialGraphicsName, "Welcome")];
        sign.Initialize();
        sign.SendText(new[] { "Pac-Man" });
        Assert.Equal("\0\0\0\0\0\x01Z00\u0002AA\x1b n8\x1b b\x1c" + "2Pac-Man\x04", sign.Port.LastWrite);
    }

    // What a plain display is sent: form feed, then every row padded to the width.
    static string Screen(int columns, int rows, params string[] lines)
    {
        string[] all = new string[rows];
        for (int i = 0; i < rows; i++)
            all[i] = (i < lines.Length ? lines[i] : "").PadRight(columns);
        return "\f" + String.Join("\r\n", all);
    }

    [Fact]
    public void TextIsLaidOutForEachEnabledDisplaysSize()
    {
        Global.CrystalFontz631.LCDSize = LCDDevice.LCDSizeType.Size20x4;
        Global.CrystalFontz631.Initialize();
        Global.PJRC.PortNum = 2;
        Global.PJRC.Initialize();
        LCDFunctions lcd = new LCDFunctions();

        lcd.SendLCDButtons(null, "<All>", "Donkey Kong", "Joy", new[] { "B1", "B2", "Start", "B4", "B5", "B6", "B7", "B8" });
        Assert.Equal(Screen(20, 4, "Donkey Kong", "Joy", "B1   B2   Star B4", "B5   B6   B7   B8"), Global.CrystalFontz631.Port.LastWrite);
        Assert.Equal(Screen(24, 8, "Donkey Kong", "Joy", "B1          B2", "Start       B4", "B5          B6", "B7          B8"),
            Global.PJRC.Port.LastWrite);
        Assert.Null(Global.BPP440.Port.LastWrite);

        lcd.SendLCDText(null, "CrystalFontz 631", "Insert coin to play this game");
        Assert.Equal(Screen(20, 4, "Insert coin to play ", "this game"), Global.CrystalFontz631.Port.LastWrite);
        Assert.Equal(Screen(24, 8, "Donkey Kong", "Joy", "B1          B2", "Start       B4", "B5          B6", "B7          B8"),
            Global.PJRC.Port.LastWrite);
    }
}
