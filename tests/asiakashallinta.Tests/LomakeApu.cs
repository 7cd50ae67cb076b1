using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using asiakashallinta;

// Drives the program's forms as a user would: fields filled, buttons pressed, and each dialog
// answered by a timer on the test's own thread, so that nothing waits for a user: MessageBoxEx by
// the Value of a button, any other window handed to the test (Ikkuna) or closed.
sealed class LomakeApu : IDisposable
{
    static bool ladattu;
    readonly Queue<string> vastaukset = new Queue<string>();
    readonly Timer ajastin = new Timer();
    readonly DateTime raja = DateTime.Now.AddSeconds(60);
    public readonly List<string> Viestit = new List<string>();

    /// <summary>
    /// Gets the topmost window that is no message box (the program's main window too) and tells
    /// whether the test keeps it; one it does not keep, or any after 60 s, is closed.
    /// </summary>
    public Func<Form, bool> Ikkuna = f => !f.Modal;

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
        Form f = Application.OpenForms.Cast<Form>().LastOrDefault(l => l.Visible && !l.IsMdiChild);
        if (f == null) return;
        if (f.Name == "MessageBoxEx")
        {
            Viestit.Add(f.Controls.Find("label_teksti", true)[0].Text);
            Control[] nappi = f.Controls.Find(vastaukset.Count > 0 ? vastaukset.Dequeue() : "ok", true);
            if (nappi.Length > 0) ((Button)nappi[0]).PerformClick(); else f.Close();
        }
        else if (DateTime.Now > raja || !Ikkuna(f))
        {
            Viestit.Add(f.Text);
            f.Close();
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

    public static void Kirjoita(Form lomake, string nimi, string teksti)
    {
        Kentta<Control>(lomake, nimi).Text = teksti;
    }

    public static void Paina(Form lomake, string nappi)
    {
        Kentta<Button>(lomake, nappi).PerformClick();
    }

    /// <summary>Runs a handler the designer hooks to a control that is hidden on this screen.</summary>
    public static void Kutsu(object olio, string nimi, params object[] parametrit)
    {
        olio.GetType().GetMethod(nimi, BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.Instance).Invoke(olio, parametrit);
    }

    /// <summary>Lets the window loop run a moment, or until the condition holds (at most 20 s).</summary>
    public static bool Pumppaa(Func<bool> ehto = null)
    {
        for (int i = 0; ehto == null ? i < 20 : !ehto() && i < 2000; i++)
        {
            Application.DoEvents();
            System.Threading.Thread.Sleep(10);
        }
        return ehto == null || ehto();
    }

    [DllImport("libX11.so.6")]
    static extern IntPtr XOpenDisplay(string nimi);
    [DllImport("libX11.so.6")]
    static extern int XCloseDisplay(IntPtr naytto);
    [DllImport("libX11.so.6")]
    static extern int XFlush(IntPtr naytto);
    [DllImport("libX11.so.6")]
    static extern byte XKeysymToKeycode(IntPtr naytto, IntPtr symboli);
    [DllImport("libXtst.so.6")]
    static extern int XTestFakeKeyEvent(IntPtr naytto, uint nappain, bool alas, IntPtr viive);

    /// <summary>
    /// Types small letters and spaces on the X keyboard as a user does: each key goes to the
    /// control that has the program's keyboard focus, and the window loop runs after it.
    /// </summary>
    public static void Nappaile(string teksti)
    {
        IntPtr naytto = XOpenDisplay(null);
        foreach (char merkki in teksti)
        {
            uint nappain = XKeysymToKeycode(naytto, (IntPtr)merkki);
            XTestFakeKeyEvent(naytto, nappain, true, IntPtr.Zero);
            XTestFakeKeyEvent(naytto, nappain, false, IntPtr.Zero);
            XFlush(naytto);
            Pumppaa();
        }
        XCloseDisplay(naytto);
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

    /// <summary>A site put into the local database as input (no screen creates sites).</summary>
    public static Toimipiste UusiToimipiste()
    {
        Toimipiste t = new Toimipiste();
        t.Nimi = "T" + Guid.NewGuid().ToString("N").Substring(0, 8);
        t.Osoite = ""; t.Puhelin = ""; t.Sahkoposti = ""; t.Lisatiedot = "";
        ServiceFactory.GetToimipisteDAO().tallenna(t);
        return t;
    }

    [DllImport("gdiplus.dll")]
    static extern int GdipGetPostScriptGraphicsContext(string tiedosto, int leveys, int korkeus, double dpiX, double dpiY, ref IntPtr grafiikka);

    /// <summary>
    /// Draws one A4 page onto the surface that Mono's PrintDocument draws on for a CUPS printer
    /// (libgdiplus's PostScript page, measured in points) and returns the PostScript file.
    /// </summary>
    public static string tulostimelle(Action<PrintPageEventArgs> piirra, bool vaaka = false)
    {
        string ps = Path.GetTempFileName();
        IntPtr kahva = IntPtr.Zero;
        Size a4 = vaaka ? new Size(1169, 827) : new Size(827, 1169);
        GdipGetPostScriptGraphicsContext(ps, a4.Width * 72 / 100, a4.Height * 72 / 100, 300, 300, ref kahva);
        using (Graphics g = Graphics.FromHdc(kahva))
            piirra(new PrintPageEventArgs(g, new Rectangle(100, 100, a4.Width - 200, a4.Height - 200), new Rectangle(Point.Empty, a4), new PageSettings()));
        return ps;
    }

    /// <summary>
    /// The texts on a printed page: each a TJ array of (glyphs) and kerning or one (string) Tj,
    /// its octal escapes read as Latin-1. Text wholly off the page or clipped away is not written
    /// into the file.
    /// </summary>
    public static List<string> sivunTekstit(string ps)
    {
        return sivunTekstitPaikoin(ps).Select(t => t.Item1).ToList();
    }

    /// <summary>
    /// Where the first text of a printed page that starts with the given letters begins; (0, 0)
    /// when no such text is on the page.
    /// </summary>
    public static PointF tekstinPaikka(string ps, string alku)
    {
        return sivunTekstitPaikoin(ps).Where(t => t.Item1.StartsWith(alku)).Select(t => t.Item2).FirstOrDefault();
    }

    /// <summary>
    /// The texts of a printed page, each with the left end of its baseline in points from the
    /// page's top left corner and its font size in points. Each Tm sets the text origin and font
    /// size, each Td moves it in ems.
    /// </summary>
    public static List<Tuple<string, PointF, float>> sivunTekstitPaikoin(string ps)
    {
        List<Tuple<string, PointF, float>> tekstit = new List<Tuple<string, PointF, float>>();
        float x = 0, y = 0, koko = 0;
        Func<Group, float> luku = r => float.Parse(r.Value, System.Globalization.CultureInfo.InvariantCulture);
        foreach (Match m in Regex.Matches(File.ReadAllText(ps), @"(\S+) 0 0 \S+ (\S+) (\S+) Tm|(\S+) (\S+) Td|\[[^\]]*\]\s*TJ|\([^)]*\)\s*Tj"))
        {
            if (m.Groups[1].Success) { koko = luku(m.Groups[1]); x = luku(m.Groups[2]); y = luku(m.Groups[3]); }
            else if (m.Groups[4].Success) { x += koko * luku(m.Groups[4]); y -= koko * luku(m.Groups[5]); }
            else
            {
                string teksti = string.Concat(Regex.Matches(m.Value, @"\(([^)]*)\)").Cast<Match>().Select(o => o.Groups[1].Value));
                teksti = Regex.Replace(teksti, @"\\([0-7]{3})", o => ((char)Convert.ToInt32(o.Groups[1].Value, 8)).ToString());
                tekstit.Add(Tuple.Create(teksti, new PointF(x, y), koko));
            }
        }
        return tekstit;
    }

    public void Dispose()
    {
        ajastin.Stop();
        ajastin.Dispose();
    }
}
