/*
 * Holds one service record and copies it to and from a DataRow in a table called "palvelut", whose
 * columns are built by tableTyyppi. lueDataRow parses each column from its string form, and
 * annaDataRow writes the raw fields into a new row. When a service type id other than 0 or -1 is
 * set, the Nimi, Kesto, Hinta, Alv and Jarjestys_id getters return the values of the matching
 * entry in Valimuisti.Palvelutyypit. They fall back to the service's own field when no entry
 * matches. The dependency methods let a caller swap local ids of the location, employee and
 * service type for net ids, and annaPalvelut filters a list by location and employee.
 */
namespace asiakashallinta
{
using System;
using System.Data;
using System.Collections.Generic;
using log4net;
 
public class Palvelu : Tietotyyppi {
    private static ILog log = LogManager.GetLogger(typeof(Palvelu));
    private int        palvelu_id;
    private string     nimi;
    private double     hinta;
    private int        kesto;
    private int        poistettu;
    private DateTime   aikatunniste;
    private int        alv;
    private int        toimipiste_id;
    private int        tyontekija_id;
    private int        jarjestys_id;
    private int        palvelutyyppi_id;
    private int        ei_nettivaraus;
 
    public Palvelu() : base() {
        palvelu_id      = 0;
        hinta           = 0;
        // Duration and VAT defaults come from Settings; nimi stays null and aikatunniste stays
        // DateTime.MinValue until they are set or read from a row.
        kesto           = Settings.BookingUnit;
        poistettu       = 0;
        alv             = Settings.ServiceVat;
        toimipiste_id   = 0;
        tyontekija_id   = 0;
        jarjestys_id    = 0;
        palvelutyyppi_id= 0;
        ei_nettivaraus  = 0;
    }
    /// <summary>
    /// Tietojen lukeminen datasetista.
    /// </summary>
    /// <param name="palvelu">DataTablesta palvelut</param>
    public Palvelu(DataRow palvelu) {
        lueDataRow(palvelu);
    }
    public override void lueDataRow(DataRow palvelu) {
        // Each cell goes through ToString, so a DBNull cell becomes an empty string and the
        // Convert call throws FormatException; every column must be present and filled.
        palvelu_id      = Convert.ToInt32(palvelu["palvelu_id"].ToString());
        nimi            = palvelu["nimi"].ToString();
        hinta           = Convert.ToDouble(palvelu["hinta"].ToString());
        kesto           = Convert.ToInt32(palvelu["kesto"].ToString());
        poistettu       = Convert.ToInt32(palvelu["poistettu"].ToString());
        aikatunniste    = Convert.ToDateTime(palvelu["aikatunniste"].ToString());
        alv             = Convert.ToInt32(palvelu["alv"].ToString());
        toimipiste_id   = Convert.ToInt32(palvelu["toimipiste_id"].ToString());
        tyontekija_id   = Convert.ToInt32(palvelu["tyontekija_id"].ToString());
        jarjestys_id    = Convert.ToInt32(palvelu["jarjestys_id"].ToString());
        palvelutyyppi_id= Convert.ToInt32(palvelu["palvelutyyppi_id"].ToString());
        ei_nettivaraus  = Convert.ToInt32(palvelu["ei_nettivaraus"].ToString());
    }
    /// <summary>
    /// Tietojen siirto olion sisalta rivin tietoihin.
    /// </summary>
    /// <returns>DataRow rivi palvelut taulusta</returns>
    public override DataRow annaDataRow() {
        // A fresh schema table is made on each call, and the returned row is detached from it.
        return annaDataRow(tableTyyppi());
    }
    public override DataRow annaDataRow(DataTable taulu) {
        // NewRow only gives a detached row with the table's schema; the caller must add it to
        // Rows.
        DataRow palvelu         = taulu.NewRow();
        palvelu["palvelu_id"]   = palvelu_id;
        // The raw fields are written, not the properties, so values a linked service type
        // overrides are not stored in the row.
        palvelu["nimi"]         = nimi;
        palvelu["kesto"]        = kesto;
        palvelu["hinta"]        = hinta;
        palvelu["poistettu"]    = poistettu;
        // The sortable "s" pattern (yyyy-MM-ddTHH:mm:ss) drops fractions of a second.
        palvelu["aikatunniste"] = aikatunniste.ToString("s");
        palvelu["alv"]          = alv;
        palvelu["toimipiste_id"]= toimipiste_id;
        palvelu["tyontekija_id"]= tyontekija_id;
        palvelu["jarjestys_id"] = jarjestys_id;
        palvelu["palvelutyyppi_id"] = palvelutyyppi_id;
        palvelu["ei_nettivaraus"]=ei_nettivaraus;
        return palvelu;
    }
    /// <summary>
    /// Staattinen taulun muoto.
    /// </summary>
    /// <returns></returns>
    public static DataTable tableTyyppi() {
        string intTyyppi    = "System.Int32";
        string doubleTyyppi = "System.Double";
        string stringTyyppi = "System.String";
        string dateTyyppi   = "System.DateTime";
        DataTable taulu     = new DataTable("palvelut");
        lisaaDataColumnTableen("palvelu_id",    intTyyppi,      taulu, -1);
        // Only nimi gets a length limit of 35 characters; -1 means no limit, because
        // lisaaDataColumnTableen sets MaxLength only for a positive length.
        lisaaDataColumnTableen("nimi",          stringTyyppi,   taulu, 35);
        lisaaDataColumnTableen("hinta",         doubleTyyppi,   taulu, -1);
        lisaaDataColumnTableen("kesto",         intTyyppi,      taulu, -1);
        lisaaDataColumnTableen("poistettu",     intTyyppi,      taulu, -1);
        lisaaDataColumnTableen("aikatunniste",  dateTyyppi,     taulu, -1);
        lisaaDataColumnTableen("alv",           intTyyppi,      taulu, -1);
        lisaaDataColumnTableen("toimipiste_id", intTyyppi,      taulu, -1);
        lisaaDataColumnTableen("tyontekija_id", intTyyppi,      taulu, -1);
        lisaaDataColumnTableen("jarjestys_id",  intTyyppi,      taulu, -1);
        lisaaDataColumnTableen("palvelutyyppi_id",intTyyppi,    taulu, -1);
        lisaaDataColumnTableen("ei_nettivaraus",intTyyppi,      taulu, -1);
 
        // With palvelu_id as the primary key, adding two rows with the same id to one table
        // throws.
        DataColumn[] primaryKey = new DataColumn[1];
        primaryKey[0]           = taulu.Columns["palvelu_id"];
        taulu.PrimaryKey        = primaryKey;
 
        return taulu;
    }
 
    /// <summary>
    /// Type.GetType resolves the plain System type names used above; with a null table the column
    /// is only built and returned.
    /// </summary>
    private static DataColumn lisaaDataColumnTableen(string sarakkeen_nimi, string tietotyyppi, DataTable table, int pituus) {
        DataColumn colum    = new DataColumn();
        colum.DataType      = System.Type.GetType(tietotyyppi);
        colum.ColumnName    = sarakkeen_nimi;
        if(pituus > 0) {
            colum.MaxLength = pituus;
        }
        if(table!=null) {
            table.Columns.Add(colum);
        }
        return colum;
    }
 
    /// <summary>
    /// Returns a new list in input order; tp_id or tt_id 0 matches anything, and a service with id
    /// 0 or -1 matches any filter. Example: tp_id 3, tt_id 0 keeps services at location 3, 0 or -1
    /// and drops location 5.
    /// </summary>
    public static List<Palvelu> annaPalvelut(List<Palvelu> lista, int tp_id, int tt_id) {
        List<Palvelu> palvelut = new List<Palvelu>();
        foreach (Palvelu palvelu in lista) {
            if(tp_id == 0 || palvelu.Toimipiste_id == 0 || palvelu.Toimipiste_id == -1 || tp_id == palvelu.Toimipiste_id) {
                if(tt_id == 0 || palvelu.Tyontekija_id == 0 || palvelu.Tyontekija_id == -1 || tt_id == palvelu.Tyontekija_id) {
                    palvelut.Add(palvelu);
                }
            }
        }
        return palvelut;
    }
    /// <summary>
    /// Like annaTaulu, each call gives a new empty table rather than a shared one.
    /// </summary>
    public DataTable annaDataTableTyyppi() {
        return tableTyyppi();
    }
 
    public override DataTable annaTaulu() {
        return tableTyyppi();
    }
    public override int annaId() {
        return palvelu_id;
    }
    public override void asetaId(int uusiId) {
        palvelu_id = uusiId;
    }
    #region IAikaleima Members
    public override DateTime annaAikatunniste() {
        return aikatunniste;
    }
    public override void asetaAikatunniste(DateTime uusiAikatunniste) {
        aikatunniste = uusiAikatunniste;
    }
    #endregion
 
    #region IPaivitettava Members
 
    /// <summary>
    /// At most one branch runs, and only when the current id equals lokaaliId; other types are
    /// ignored.
    /// </summary>
    public override void paivitaRiippuvuus(Type riippuvuusTyyppi, int lokaaliId, int nettiId) {
        if(riippuvuusTyyppi==typeof(Toimipiste) && Toimipiste_id == lokaaliId) {
            Toimipiste_id = nettiId;
        } else if(riippuvuusTyyppi==typeof(Tyontekija) && Tyontekija_id == lokaaliId) {
            Tyontekija_id = nettiId;
        }else if(riippuvuusTyyppi==typeof(Palvelutyyppi) && Palvelutyyppi_id == lokaaliId) {
            Palvelutyyppi_id = nettiId;
        }
    }
 
    /// <summary>
    /// Lists the three types whose ids paivitaRiippuvuus can replace, in a new list each call.
    /// </summary>
    public override List<Type> annaRiippuvuudet() {
        List<Type> tyypit = new List<Type>();
        tyypit.Add(typeof(Toimipiste));
        tyypit.Add(typeof(Tyontekija));
        tyypit.Add(typeof(Palvelutyyppi));
        return tyypit;
    }
 
    public override bool onkoSynkronoitavissa() {
        // An id of -2 or below blocks synchronizing, while 0 and -1 are allowed. Example:
        // Tyontekija_id -2 gives false.
        return (Toimipiste_id>-2 && Tyontekija_id>-2 && Palvelutyyppi_id > -2);
    }
 
    #endregion
 
    /// <summary>
    /// A deleted service (poistettu not 0) is shown in parentheses, and the name goes through Nimi,
    /// so a linked type's name is used.
    /// </summary>
    public override string ToString() {
        if(poistettu==0) {
            return Nimi;
        }
        return "("+Nimi+")";
    }
 
    #region get-set metodit
    public int Palvelu_id {
        get { return this.palvelu_id; }
        set { this.palvelu_id = value; }
    }
 
    public int Poistettu {
        get { return this.poistettu; }
        set { this.poistettu = value; }
    }
 
    public string Nimi {
        get {
            // Scans the cached service types linearly on each get and returns the first with the
            // same id.
            if(Palvelutyyppi_id != 0 && Palvelutyyppi_id != -1) {
                foreach(Palvelutyyppi ptyyppi in Valimuisti.Palvelutyypit) {
                    if(Palvelutyyppi_id==ptyyppi.Palvelutyyppi_id) {
                        return ptyyppi.Nimi;
                    }
                }
            }
            return this.nimi;
        }
        // The setter changes only the own field, so while a matching type is linked, a value set
        // here is not seen through Nimi.
        set { this.nimi = value; }
    }
 
    /// <summary>
    /// Same lookup as Nimi: a linked, cached type's duration wins over the own field.
    /// </summary>
    public int Kesto {
        get {
            if(Palvelutyyppi_id != 0 && Palvelutyyppi_id != -1) {
                foreach(Palvelutyyppi ptyyppi in Valimuisti.Palvelutyypit) {
                    if(Palvelutyyppi_id==ptyyppi.Palvelutyyppi_id) {
                        return ptyyppi.Kesto;
                    }
                }
            }
            return this.kesto;
        }
        set { this.kesto = value; }
    }
 
    /// <summary>
    /// Price follows the same rule, so Hinta can differ from the value annaDataRow writes.
    /// </summary>
    public double Hinta {
        get {
            if(Palvelutyyppi_id != 0 && Palvelutyyppi_id != -1) {
                foreach(Palvelutyyppi ptyyppi in Valimuisti.Palvelutyypit) {
                    if(Palvelutyyppi_id==ptyyppi.Palvelutyyppi_id) {
                        return ptyyppi.Hinta;
                    }
                }
            }
            return this.hinta;
        }
        set { this.hinta = value; }
    }
 
    public DateTime Aikatunniste {
        get { return this.aikatunniste; }
        set { this.aikatunniste = value; }
    }
    /// <summary>
    /// VAT follows the same type lookup; the own field starts from Settings.ServiceVat.
    /// </summary>
    public int Alv {
        get {
            if(Palvelutyyppi_id != 0 && Palvelutyyppi_id != -1) {
                foreach(Palvelutyyppi ptyyppi in Valimuisti.Palvelutyypit) {
                    if(Palvelutyyppi_id==ptyyppi.Palvelutyyppi_id) {
                        return ptyyppi.Alv;
                    }
                }
            }
            return this.alv;
        }
        set { this.alv = value; }
    }
    public int Toimipiste_id {
        get { return this.toimipiste_id; }
        set { this.toimipiste_id = value; }
    }
    public int Tyontekija_id {
        get { return this.tyontekija_id; }
        set { this.tyontekija_id = value; }
    }
    /// <summary>
    /// Ordering follows the same type lookup before the own field.
    /// </summary>
    public int Jarjestys_id {
        get {
            if(Palvelutyyppi_id != 0 && Palvelutyyppi_id != -1) {
                foreach(Palvelutyyppi ptyyppi in Valimuisti.Palvelutyypit) {
                    if(Palvelutyyppi_id==ptyyppi.Palvelutyyppi_id) {
                        return ptyyppi.Jarjestys_id;
                    }
                }
            }
            return this.jarjestys_id;
        }
        set { this.jarjestys_id = value; }
    }
    /// <summary>
    /// Changing this id switches where all five overridden getters take their values from.
    /// </summary>
    public int Palvelutyyppi_id {
        get { return this.palvelutyyppi_id; }
        set { this.palvelutyyppi_id = value; }
    }
 
    /// <summary>
    /// Stored and copied like the other int flags; nothing in this class reads it.
    /// </summary>
    public int Ei_nettivaraus {
        get { return this.ei_nettivaraus; }
        set { this.ei_nettivaraus = value; }
    }
 
    #endregion
} // Palvelu
} // asiakashallinta
