using System;
using System.Collections.Generic;
using System.IO;
using System.Xml;
using log4net;

/// <summary>
/// Texts of the user interface, one XML file per language in lang\ (lang/fi.xml is Finnish,
/// id 0). A file holds sections (forms), each with texts by key:
/// &lt;kieli id="0" nimi="Suomi" tyyppi="0"&gt;&lt;osio nimi="Yleiset"&gt;&lt;teksti avain="ok"&gt;OK&lt;/teksti&gt;...
/// Each loaded file is one entry of Languages.
/// </summary>
public class Translator
{
    private static readonly ILog log = LogManager.GetLogger(typeof(Translator));

    public enum TranslationType
    {
        Language = 0
    }

    public const string Kansio = "lang";

    private static List<Translator> kielet;
    private static int nykyinen;

    private readonly Dictionary<string, string> tekstit = new Dictionary<string, string>();

    public int Id { get; private set; }
    public string Name { get; private set; }
    public int Type { get; private set; }

    public static List<Translator> Languages
    {
        get
        {
            if (kielet == null)
                Load();
            return kielet;
        }
    }

    /// <summary>Id of the language in use; the same value as Settings.Language.</summary>
    public static int CurrentLanguage
    {
        get { return nykyinen; }
        set { nykyinen = value; }
    }

    /// <summary>Reads every language file of lang\ in the working folder.</summary>
    public static void Load()
    {
        List<Translator> luetut = new List<Translator>();
        if (Directory.Exists(Kansio))
        {
            string[] tiedostot = Directory.GetFiles(Kansio, "*.xml");
            Array.Sort(tiedostot, StringComparer.Ordinal);
            foreach (string tiedosto in tiedostot)
            {
                try
                {
                    luetut.Add(lue(tiedosto));
                }
                catch (Exception e)
                {
                    log.Error("Kielitiedostoa " + tiedosto + " ei voitu lukea: " + e.Message);
                }
            }
        }
        luetut.Sort(delegate (Translator a, Translator b) { return a.Id.CompareTo(b.Id); });
        kielet = luetut;
    }

    private static Translator lue(string tiedosto)
    {
        XmlDocument doc = new XmlDocument();
        doc.Load(tiedosto);
        XmlElement juuri = doc.DocumentElement;
        Translator kieli = new Translator();
        kieli.Id = Convert.ToInt32(juuri.GetAttribute("id"));
        kieli.Name = juuri.GetAttribute("nimi");
        kieli.Type = juuri.HasAttribute("tyyppi") ? Convert.ToInt32(juuri.GetAttribute("tyyppi")) : 0;
        foreach (XmlElement osio in juuri.SelectNodes("osio"))
        {
            string nimi = osio.GetAttribute("nimi");
            foreach (XmlElement teksti in osio.SelectNodes("teksti"))
                kieli.tekstit[nimi + "/" + teksti.GetAttribute("avain")] = teksti.InnerText;
        }
        return kieli;
    }

    /// <summary>
    /// The text of the language in use, else the Finnish one; a key found in neither is given
    /// back as it is.
    /// </summary>
    public static string Translate(string osio, string avain)
    {
        string teksti = hae(osio, avain);
        if (teksti == null)
        {
            log.Warn("Käännös puuttuu: " + osio + "/" + avain);
            return avain;
        }
        return teksti;
    }

    /// <summary>True when the key has a text: menu items and tabs without one are hidden.</summary>
    public static bool ContainsLanguage(string osio, string avain)
    {
        return !String.IsNullOrEmpty(hae(osio, avain));
    }

    /// <summary>A yes/no setting held as a text: "1" or "true".</summary>
    public static bool haeBooli(string osio, string avain)
    {
        string teksti = hae(osio, avain);
        return teksti != null && (teksti.Trim() == "1" || teksti.Trim().ToLowerInvariant() == "true");
    }

    private static string hae(string osio, string avain)
    {
        string teksti;
        Translator varalla = null;
        foreach (Translator kieli in Languages)
        {
            if (kieli.Id == nykyinen && kieli.tekstit.TryGetValue(osio + "/" + avain, out teksti))
                return teksti;
            if (kieli.Id == 0)
                varalla = kieli;
        }
        if (varalla != null && varalla.tekstit.TryGetValue(osio + "/" + avain, out teksti))
            return teksti;
        return null;
    }
}
