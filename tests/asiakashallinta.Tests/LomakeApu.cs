using System;
using System.Collections.Generic;
using System.Reflection;
using System.Windows.Forms;
using asiakashallinta;

// Drives the forms of invoicing, bank statements, Kela, stock and statistics as a user would:
// fields filled, buttons pressed, and each dialog answered (MessageBoxEx by the Value of a button,
// any other dialog closed) by a timer on the test's own thread, so that nothing waits for a user.
sealed class LomakeApu : IDisposable
{
    static bool ladattu;
    readonly Queue<string> vastaukset = new Queue<string>();
    readonly Timer ajastin = new Timer();
    public readonly List<string> Viestit = new List<string>();

    public LomakeApu()
    {
        Testiymparisto.Alusta();
        if (!ladattu)
        {
            Translator.Load();
            ladattu = true;
        }
        Settings.Account1Number = "FI2112345600000785";
        ajastin.Interval = 50;
        ajastin.Tick += vastaa;
        ajastin.Start();
    }

    /// <summary>The buttons (their Value) the next dialogs are answered with; "ok" after these.</summary>
    public void Vastaa(params string[] arvot)
    {
        foreach (string arvo in arvot) vastaukset.Enqueue(arvo);
    }

    void vastaa(object o, EventArgs e)
    {
        foreach (Form f in Application.OpenForms)
        {
            if (!f.Visible) continue;
            if (f.Name == "MessageBoxEx")
            {
                Control[] teksti = f.Controls.Find("label_teksti", true);
                Viestit.Add(teksti.Length > 0 ? teksti[0].Text : f.Text);
                Control[] nappi = f.Controls.Find(vastaukset.Count > 0 ? vastaukset.Dequeue() : "ok", true);
                if (nappi.Length > 0) ((Button)nappi[0]).PerformClick(); else f.Close();
                return;
            }
            if (f.Modal)
            {
                Viestit.Add(f.Text);
                f.Close();
                return;
            }
        }
    }

    public static object Kentta(object olio, string nimi)
    {
        return olio.GetType().GetField(nimi, BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.Instance).GetValue(olio);
    }

    public static T Kentta<T>(object olio, string nimi)
    {
        return (T)Kentta(olio, nimi);
    }

    /// <summary>Runs a handler the designer hooks to a control that is hidden on this screen.</summary>
    public static void Kutsu(object olio, string nimi, params object[] parametrit)
    {
        olio.GetType().GetMethod(nimi, BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.Instance).Invoke(olio, parametrit);
    }

    public static void Pumppaa()
    {
        for (int i = 0; i < 20; i++)
        {
            Application.DoEvents();
            System.Threading.Thread.Sleep(10);
        }
    }

    public static Asiakas UusiAsiakas(string sukunimi)
    {
        Asiakas a = new Asiakas();
        a.Etunimi = "Maija";
        a.Sukunimi = sukunimi;
        a.Osoite = "Katu 1, 00100 Helsinki";
        a.Sahkoposti = "maija@localhost";
        new CustomerDao().tallenna(a);
        return a;
    }

    public static Laskutapahtuma UusiRivi(Asiakas a, int lasku_id, double hinta, string selite)
    {
        Laskutapahtuma lt = new Laskutapahtuma();
        lt.Asiakas_id = a.Asiakas_id;
        lt.Lasku_id = lasku_id;
        lt.Tyyppi = 0;
        lt.Hinta = hinta;
        lt.Alv = 24;
        lt.MaaraYht = 1;
        lt.Selite = selite;
        new BillingTransactionService2().tallenna(lt);
        return lt;
    }

    public void Dispose()
    {
        ajastin.Stop();
        ajastin.Dispose();
    }
}
