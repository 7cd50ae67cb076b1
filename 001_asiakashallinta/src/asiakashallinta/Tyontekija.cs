/*
 * Represents an employee as stored in the local tyontekijat table. The object converts itself to
 * and from DataRow values with a fixed column schema, and it exposes its id and timestamp through
 * overrides of Tietotyyppi. It lists and remaps its links to Toimipiste and Tyoryhma by id and
 * tells whether it may be synchronised. It also builds a display name, optionally with its work
 * group, and sorts by surname.
 */
using System;
using System.Data;
using System.Collections.Generic;

namespace asiakashallinta
{
    public class Tyontekija : Tietotyyppi, IComparable
    {
        private int tyontekija_id;
        private int toimipiste_id;
        private String etunimi;
        private String sukunimi;
        private Int32 tyovuororyhma_id;
        private DateTime tyosuhde_alku;
        private DateTime tyosuhde_loppu;
        private DateTime aikatunniste;
        private int poistettu;
        private int naytetaan_netissa;
        private String kayttajatunnus;
        private String salasana;
        
        /// <summary>
        /// Etsii lookup-listasta id:tä vastaavan työntekijän, null - mikäli ei löydy
        /// </summary>
        public static Tyontekija etsiTyontekija(List<Tyontekija> lista, int tyo_id)
        {
            // Linear scan that returns the first match, so with duplicate ids the earliest entry
            // wins.
            foreach (Tyontekija luppari in lista)
            {
                if (luppari.Tyontekija_id == tyo_id)
                {
                    return luppari;
                }
            }
            return null;
        }

        /// <summary>
        /// A new employee starts with id -1 and not removed; other fields keep their defaults of 0,
        /// null strings and DateTime.MinValue.
        /// </summary>
        public Tyontekija()
        {
            this.tyontekija_id = -1;
            this.poistettu = 0;
        }

        public Tyontekija(DataRow varausrivi)
        {
            lueDataRow(varausrivi);
        }

        /// <summary>
        /// Every value goes through ToString before conversion, so a DBNull becomes an empty
        /// string, which Convert.ToInt32 and Convert.ToDateTime reject with a FormatException.
        /// Dates are parsed with the current culture.
        /// </summary>
        public override void lueDataRow(DataRow varausrivi)
        {
            tyontekija_id = Convert.ToInt32(varausrivi["tyontekija_id"].ToString());
            toimipiste_id = Convert.ToInt32(varausrivi["toimipiste_id"].ToString());
            etunimi = varausrivi["etunimi"].ToString();
            sukunimi = varausrivi["sukunimi"].ToString();
            tyovuororyhma_id = Convert.ToInt32(varausrivi["tyovuororyhma_id"].ToString());
            tyosuhde_alku = Convert.ToDateTime(varausrivi["tyosuhde_alku"].ToString());
            tyosuhde_loppu = Convert.ToDateTime(varausrivi["tyosuhde_loppu"].ToString());
            aikatunniste = Convert.ToDateTime(varausrivi["aikatunniste"].ToString());
            poistettu = Convert.ToInt32(varausrivi["poistettu"].ToString());
            naytetaan_netissa = Convert.ToInt32(varausrivi["naytetaan_netissa"].ToString());
            kayttajatunnus = varausrivi["kayttajatunnus"].ToString();
            salasana = varausrivi["salasana"].ToString();
           
        }

        /// <summary>
        /// Builds a new schema table from tableTyyppi on each call; the returned row belongs to
        /// that table but is not added to its Rows.
        /// </summary>
        public override DataRow annaDataRow()
        {
            return annaDataRow(tableTyyppi());
        }

        public override DataRow annaDataRow(DataTable taulu)
        {

            DataRow varaus = taulu.NewRow();
            varaus["tyontekija_id"] = tyontekija_id;
            varaus["toimipiste_id"] = toimipiste_id;
            varaus["etunimi"] = etunimi;
            varaus["sukunimi"] = sukunimi;
            varaus["tyovuororyhma_id"] = tyovuororyhma_id;
            // Dates are written as sortable "s" text (yyyy-MM-ddTHH:mm:ss), which drops fractions
            // of a second.
            varaus["tyosuhde_alku"] = tyosuhde_alku.ToString("s");
            varaus["tyosuhde_loppu"] = tyosuhde_loppu.ToString("s");
            varaus["aikatunniste"] = aikatunniste.ToString("s");
            varaus["poistettu"] = poistettu;
            varaus["naytetaan_netissa"] = naytetaan_netissa;
            varaus["kayttajatunnus"] = kayttajatunnus;
            varaus["salasana"] = salasana;
            return varaus;
        }

        /// <summary>
        /// Palauttaa datatablen olion tyypin mukaan muodostettuna.
        /// </summary>
        /// <returns>Datatable joka vastaa työntekijän tyyppiä</returns>
        public static DataTable tableTyyppi()
        {
            String sInt = "System.Int32";
            String sString = "System.String";
            String sDateTime = "System.DateTime";

            DataTable table = new DataTable("tyontekijat");
            AppUtilities.CreateColumn("tyontekija_id", sInt, table, -1);
            AppUtilities.CreateColumn("toimipiste_id", sInt, table, -1);
            AppUtilities.CreateColumn("etunimi", sString, table, 45);
            AppUtilities.CreateColumn("sukunimi", sString, table, 45);
            AppUtilities.CreateColumn("tyovuororyhma_id", sInt, table, -1);
            AppUtilities.CreateColumn("tyosuhde_alku", sDateTime, table, -1);
            AppUtilities.CreateColumn("tyosuhde_loppu", sDateTime, table, -1);
            AppUtilities.CreateColumn("aikatunniste", sDateTime, table, -1);
            AppUtilities.CreateColumn("poistettu", sInt, table, -1);
            AppUtilities.CreateColumn("naytetaan_netissa", sInt, table, -1);
            AppUtilities.CreateColumn("kayttajatunnus", sString, table, 100);
            AppUtilities.CreateColumn("salasana", sString, table, 100);

            // Create an array for DataColumn objects.
            DataColumn[] keys = new DataColumn[1];
            // tyontekija_id is the primary key, so the table refuses a second row with the same id
            // or a null id.
            keys[0] = table.Columns["tyontekija_id"];
            table.PrimaryKey = keys;

            return table;
        }

        public override string ToString()
        {
            String palaute;
            // A removed employee is shown in parentheses, so Etu Suku becomes (Etu Suku).
            if (poistettu == 0)
            {
                palaute = etunimi + " " + sukunimi;
            }
            else
            {
                palaute = "(" + etunimi + " " + sukunimi + ")";
            }
            // The work group is added only when Settings.ShowStaffGroup is on and the group id is
            // neither 0 nor -1; the group is looked up with a new TyoryhmaLokaaliDAO on every
            // call.
            if (Settings.ShowStaffGroup && Tyovuororyhma_id != 0 && Tyovuororyhma_id != -1)
            {
                // Any failure during the group lookup is swallowed and the name is returned
                // without the group, so this step never makes ToString throw.
                try
                {
                    TyoryhmaLokaaliDAO halinta = new TyoryhmaLokaaliDAO();
                    Tyoryhma tyo = halinta.annaTyoryhma(Tyovuororyhma_id);
                    if (tyo != null)
                    {
                        palaute = palaute + " (" + tyo.ToString() + ")";
                    }
                }
                catch (Exception)
                { 
                }
            }
            return palaute;
        }

        public override System.Data.DataTable annaTaulu()
        {
            return tableTyyppi();
        }

        public override int annaId()
        {
            return tyontekija_id;
        }
        public override void asetaId(int uusiId)
        {
            tyontekija_id = uusiId;
        }

        public override DateTime annaAikatunniste(){
            return aikatunniste;
        }

        public override void asetaAikatunniste(DateTime uusiAikatunniste){
            aikatunniste = uusiAikatunniste;
        }

        /// <summary>
        /// When a linked Toimipiste or Tyoryhma gets a new id, the matching reference is replaced.
        /// With Toimipiste_id 7, a call with Toimipiste, 7 and 130 sets it to 130; other types or
        /// ids leave the object as it is.
        /// </summary>
        public override void paivitaRiippuvuus(Type riippuvuusTyyppi, int lokaaliId, int nettiId)
        {

            if (riippuvuusTyyppi == typeof(Toimipiste) && this.Toimipiste_id == lokaaliId)
            {
                this.Toimipiste_id = nettiId;
            }else if (riippuvuusTyyppi == typeof(Tyoryhma) && this.Tyovuororyhma_id == lokaaliId)
            {
                this.Tyovuororyhma_id = nettiId;
            }
        }

        /// <summary>
        /// Returns a new list on each call, with Toimipiste before Tyoryhma, the same two types
        /// that paivitaRiippuvuus handles.
        /// </summary>
        public override List<Type> annaRiippuvuudet()
        {
            List<Type> lista = new List<Type>();

            lista.Add(typeof(Toimipiste));
            lista.Add(typeof(Tyoryhma));

            return lista;
        }

        /// <summary>
        /// True only when both Toimipiste_id and Tyovuororyhma_id are -1 or more; a value of -2 or
        /// below in either one blocks it.
        /// </summary>
        public override bool onkoSynkronoitavissa()
        {
            if (Toimipiste_id > -2 && Tyovuororyhma_id > -2)
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Orders by surname only, using the culture-sensitive string.CompareTo. An argument that
        /// is not a Tyontekija throws InvalidCastException, and a null argument or a null surname
        /// on this object throws NullReferenceException.
        /// </summary>
        public int CompareTo(Object o){
            Tyontekija p = (Tyontekija)o;
            return (sukunimi.CompareTo(p.sukunimi));
        }

        public int Poistettu
        {
            get { return poistettu; }
            set { poistettu = value; }
        }
        public String Etunimi
        {
            get { return etunimi; }
            set { etunimi = value; }
        }
        public String Sukunimi
        {
            get { return sukunimi; }
            set { sukunimi = value; }
        }
        public int Toimipiste_id
        {
            get { return toimipiste_id; }
            set { toimipiste_id = value; }
        }
        public int Tyontekija_id
        {
            get { return tyontekija_id; }
            set { tyontekija_id = value; }
        }
        public DateTime Aikatunniste
        {
            get { return aikatunniste; }
            set { aikatunniste = value; }
        }

        public DateTime Tyosuhde_alku
        {
            get { return tyosuhde_alku; }
            set { tyosuhde_alku = value; }
        }
        public DateTime Tyosuhde_loppu
        {
            get { return tyosuhde_loppu; }
            set { tyosuhde_loppu = value; }
        }
        public int Tyovuororyhma_id
        {
            get { return tyovuororyhma_id; }
            set { tyovuororyhma_id = value; }
        }
        public int Naytetaan_netissa
        {
            get { return naytetaan_netissa; }
            set { naytetaan_netissa = value; }
        }

        public String Kayttajatunnus
        {
            get { return kayttajatunnus; }
            set { kayttajatunnus = value; }
        }

        public String Salasana
        {
            get { return salasana; }
            set { salasana = value; }
        }

    }
}
