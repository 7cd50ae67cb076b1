using System.Drawing;
using System.IO;
using Xunit;

// The settings' storage: asetukset.cxml written by Settings.Save and read back by Settings.Load;
// and the texts of lang/.
public class AsetuksetJaKaannoksetTests
{
    public AsetuksetJaKaannoksetTests()
    {
        Testiymparisto.Alusta();
    }

    [Fact]
    public void TallennetutAsetuksetLuetaanTakaisin()
    {
        File.Delete("asetukset.cxml");
        Assert.False(Settings.Load());

        Settings.CompanyName = "Hieronta Oy";
        Settings.SecurityLevel = 2;
        Settings.DatabaseThread = true;
        Settings.Omavastuu = 13.5m;
        Settings.BookingBackColor = Color.FromArgb(255, 10, 20, 30);
        Settings.Save();

        Settings.CompanyName = "";
        Settings.SecurityLevel = 0;
        Settings.DatabaseThread = false;
        Settings.Omavastuu = 0;
        Settings.BookingBackColor = Color.Empty;
        Assert.True(Settings.Load());

        Assert.Equal("Hieronta Oy", Settings.CompanyName);
        Assert.Equal(2, Settings.SecurityLevel);
        Assert.True(Settings.DatabaseThread);
        Assert.Equal(13.5m, Settings.Omavastuu);
        Assert.Equal(Color.FromArgb(255, 10, 20, 30).ToArgb(), Settings.BookingBackColor.ToArgb());
        Settings.DatabaseThread = false;
        File.Delete("asetukset.cxml");
    }

    [Fact]
    public void PuuttuvaTekstiNaytetaanAvaimenaJaPiilottaaValikon()
    {
        Assert.Equal("Kyllä", Translator.Translate("Yleiset", "kylla"));
        Assert.Equal("ei_ole_olemassa", Translator.Translate("Yleiset", "ei_ole_olemassa"));
        Assert.False(Translator.ContainsLanguage("Yleiset", "ei_ole_olemassa"));
        Assert.Contains(Translator.Languages, k => k.Id == 0 && k.Type == (int)Translator.TranslationType.Language);
    }
}
