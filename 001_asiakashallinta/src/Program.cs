using System;
using System.Windows.Forms;
using asiakashallinta;

/// <summary>
/// Ohjelman käynnistys: lisenssi, asetukset (ensimmäisellä kerralla aloitusvelho), pääikkuna ja
/// kirjautuminen, kun suojaustaso sitä vaatii.
/// </summary>
public static class Program
{
    [STAThread]
    public static void Main()
    {
        log4net.Config.BasicConfigurator.Configure();
        Application.EnableVisualStyles();
        Application.SetCompatibleTextRenderingDefault(false);

        Translator.Load();
        LicenseForm.CheckLicense();
        // Lisenssin oletukset ensin, jotta tallennetut asetukset voittavat ne.
        Settings.lisenssistaRiippuvatOletusarvot();
        if (!Settings.Load())
        {
            new StartupWizard().ShowDialog();
            // Velho suljettiin ennen loppua: asetuksia ei ole, ohjelma ei käynnisty.
            if (!Settings.Load())
                return;
        }

        MainForm paaikkuna = new MainForm();
        if (Settings.SecurityLevel == Settings.LicenseSeats.KORKEA && !LicenseForm.IsDemo
            || Settings.SecurityLevel < Settings.LicenseSeats.KORKEA && Settings.Turv_tyontekijan_kirjautuminen)
        {
            paaikkuna.Shown += delegate
            {
                LoginForm kirjautuminen = new LoginForm();
                kirjautuminen.ParentForm = paaikkuna;
                kirjautuminen.ShowDialog(paaikkuna);
            };
        }
        Application.Run(paaikkuna);
    }
}
