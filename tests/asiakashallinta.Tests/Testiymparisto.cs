using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using asiakashallinta;
using Xunit;

// The program keeps static state (the local database, settings, the main window), so its
// tests run one at a time.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

/// <summary>
/// The tests run in the test folder as the program runs in its run folder (lang/ is there).
/// Each test starts from the defaults of a fresh start, and each test class from an empty local
/// database (database.db) and no asetukset.cxml.
/// </summary>
static class Testiymparisto
{
    private static bool alustettu;
    private static Type edellinenLuokka;

    public static void Alusta()
    {
        if (!alustettu)
        {
            Directory.SetCurrentDirectory(AppDomain.CurrentDomain.BaseDirectory);
            alustettu = true;
        }

        Type luokka = testiluokka();
        if (luokka != edellinenLuokka)
        {
            edellinenLuokka = luokka;
            // No window of an earlier test class stays open: the main window and the booking
            // views start anew too.
            foreach (System.Windows.Forms.Form lomake in System.Windows.Forms.Application.OpenForms.Cast<System.Windows.Forms.Form>().ToList())
                lomake.Dispose();
            MainForm.Instance = null;
            AppContext.Instance = null;
            TableGateway.CloseConnection();
            File.Delete("database.db");
            File.Delete("asetukset.cxml");
            typeof(TableGateway).TypeInitializer.Invoke(null, null);
            typeof(Valimuisti).GetField("palvelutyypit", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Static).SetValue(null, null);
        }

        typeof(Settings).TypeInitializer.Invoke(null, null);
        ServiceFactory.CloseConnection();
        ServiceFactory.KirjautunutTyontekija = null;
        ServiceFactory.asetaTyontekijaKirjautuneeksi();
        Translator.CurrentLanguage = 0;
        if (MainForm.Instance != null && MainForm.Instance.IsDisposed)
            MainForm.Instance = null;
    }

    /// <summary>The test class whose test is starting.</summary>
    private static Type testiluokka()
    {
        foreach (StackFrame kehys in new StackTrace().GetFrames())
        {
            Type tyyppi = kehys.GetMethod().DeclaringType;
            if (tyyppi != null && tyyppi.Name.EndsWith("Tests"))
                return tyyppi;
        }
        return null;
    }
}
