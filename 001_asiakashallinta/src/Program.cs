using System;
using System.Windows.Forms;
using asiakashallinta;

/// <summary>
/// Ohjelman käynnistys: lisenssi, asetukset (ensimmäisellä kerralla aloitusvelho) ja pääikkuna,
/// joka kysyy kirjautumisen, kun suojaustaso sitä vaatii.
/// </summary>
public static class Program
{
    [STAThread]
    public static void Main()
    {
        log4net.Config.BasicConfigurator.Configure();
        Application.EnableVisualStyles();
        Application.SetCompatibleTextRenderingDefault(false);
        // Käsittelemätön virhe näytetään virhelomakkeella, josta raportin voi lähettää.
        Application.ThreadException += delegate(object lahettaja, System.Threading.ThreadExceptionEventArgs e)
        {
            new ErrorDialog(e.Exception).ShowDialog();
        };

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

        Application.Run(new MainForm());
    }
}
