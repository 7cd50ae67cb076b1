using System;
using System.IO;
using Xunit;

// The program keeps static state (the local database, settings, the main window), so its
// tests run one at a time.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

/// <summary>
/// The tests run in the test folder as the program runs in its run folder: lang/ is there, and
/// the local database database.db and asetukset.cxml are made anew for each test run.
/// </summary>
static class Testiymparisto
{
    private static bool alustettu;

    public static void Alusta()
    {
        if (alustettu)
            return;
        Directory.SetCurrentDirectory(AppDomain.CurrentDomain.BaseDirectory);
        File.Delete("database.db");
        File.Delete("asetukset.cxml");
        alustettu = true;
    }
}
