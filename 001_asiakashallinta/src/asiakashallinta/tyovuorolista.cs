/*
 * Models one work-shift list and converts it to and from a DataRow whose columns come from
 * tableTyyppi, so reading and writing use the same column names. Dates are written as sortable "s"
 * strings and read back with Convert.ToDateTime. ToString builds display text in one of two ways.
 * The short form is the name plus matching work-group details loaded through TyoryhmaLokaaliDAO.
 * When naytaPitkaNimi is set, it is the name plus the option name and the validity range. The
 * Tietotyyppi overrides expose the id and timestamp and can replace Ryhma_id when it matches a
 * given lokaaliId.
 */
using System;
using System.Collections.Generic;
using System.Data;

namespace asiakashallinta
{
    public class Tyovuorolista : Tietotyyppi
    {

        int tyovuoro_id;
        int ryhma_id;
        /// <summary>
        /// Default validity bounds lie far apart; until set, ToStringPitka shows these two
        /// constructor defaults in dd.MM.yyyy form.
        /// </summary>
        DateTime voimassaolo_alkaa = new DateTime(2000, 1, 1, 0, 0, 0);
        DateTime voimassaolo_paattyy = new DateTime(3000, 1, 1, 0, 0, 0);
        int vaihtoehto_id;
        /// <summary>
        /// Takes the local time at construction; lueDataRow overwrites it with the stored value.
        /// </summary>
        DateTime aikatunniste = DateTime.Now;
        int poistettu;
        string nimi = "Uusi ty\u00F6vuorolista";
        /// <summary>
        /// Public switch read by ToString to choose between the short text and ToStringPitka.
        /// </summary>
        public bool naytaPitkaNimi;
       

        public Tyovuorolista()
        {
        }

        public Tyovuorolista(System.Data.DataRow row)
        {
            lueDataRow(row);
        }


        /// <summary>
        /// Reads each column written by annaDataRow, looked up by name. An int column holding
        /// DBNull becomes an empty string, which Convert.ToInt32 rejects with a FormatException.
        /// </summary>
        public override void lueDataRow(DataRow row)
        {          
            tyovuoro_id = Convert.ToInt32(row["tyovuoro_id"].ToString());
            ryhma_id = Convert.ToInt32(row["ryhma_id"].ToString());                            
            voimassaolo_alkaa = Convert.ToDateTime(row["voimassaolo_alkaa"]);
            voimassaolo_paattyy = Convert.ToDateTime(row["voimassaolo_paattyy"]);        
            vaihtoehto_id = Convert.ToInt32(row["vaihtoehto_id"].ToString());
            aikatunniste = Convert.ToDateTime(row["aikatunniste"]);
            poistettu = Convert.ToInt32(row["poistettu"].ToString());
            nimi = row["nimi"].ToString();

        }

        /// <summary>
        /// Builds a fresh table named tyovuorolistat on every call. The locals only carry .NET type
        /// names for AppUtilities.CreateColumn, and the one named DateTime hides the type name
        /// inside this method.
        /// </summary>
        public static DataTable tableTyyppi()
        {
            string Int = "System.Int32";
            string varchar = "System.String";
            string DateTime = "System.DateTime";

            DataTable taulu = new DataTable("tyovuorolistat");
            AppUtilities.CreateColumn("tyovuoro_id", Int, taulu, -1);
            AppUtilities.CreateColumn("ryhma_id", Int, taulu, -1);
            AppUtilities.CreateColumn("voimassaolo_alkaa", DateTime, taulu, -1);
            AppUtilities.CreateColumn("voimassaolo_paattyy", DateTime, taulu, -1);
            AppUtilities.CreateColumn("vaihtoehto_id", Int, taulu, -1);
            AppUtilities.CreateColumn("aikatunniste", DateTime, taulu, -1);
            AppUtilities.CreateColumn("poistettu", Int, taulu, -1);
            AppUtilities.CreateColumn("nimi", varchar, taulu, 250);

            // With tyovuoro_id as primary key, rows added to the same table must have distinct
            // ids.
            taulu.PrimaryKey = new DataColumn[] { taulu.Columns["tyovuoro_id"] };

            return taulu;
        }

        /// <summary>
        /// Each call makes a new table, so the row belongs to its own detached table; use the
        /// overload to put several rows in one table.
        /// </summary>
        public override DataRow annaDataRow()
        {
            return annaDataRow(tableTyyppi());
        }

        /// <summary>
        /// NewRow gives a row with the table's schema but does not add it; the caller must add it.
        /// The "s" format writes yyyy-MM-ddTHH:mm:ss regardless of culture and drops fractions of a
        /// second.
        /// </summary>
        public override DataRow annaDataRow(DataTable taulu)
        {
            DataRow rivi = taulu.NewRow();
            rivi["tyovuoro_id"] = tyovuoro_id;
            rivi["ryhma_id"] = ryhma_id;
            rivi["voimassaolo_alkaa"] = voimassaolo_alkaa.ToString("s");
            rivi["voimassaolo_paattyy"] = voimassaolo_paattyy.ToString("s");
            rivi["vaihtoehto_id"] = vaihtoehto_id;
            rivi["aikatunniste"] = aikatunniste.ToString("s");
            rivi["poistettu"] = poistettu;
            rivi["nimi"] = nimi;
            return rivi;                         
        }

        /// <summary>
        /// The short form loads every work group on each call. Ryhma_id 0 skips the lookup. Each
        /// non-deleted group with the same id appends " (number, name)", so duplicates would append
        /// more than once.
        /// </summary>
        public override string ToString()
        {
            if (naytaPitkaNimi)
            {
                return this.ToStringPitka();
            }
            else
            {
                string teksti = nimi;
            
                if (Ryhma_id!=0)
                {
                    TyoryhmaLokaaliDAO dao = new TyoryhmaLokaaliDAO();
                    List<Tyoryhma> lista = dao.annaKaikki();
                    foreach (Tyoryhma r in lista)
                    {
                        if (r.Poistettu == 0 && r.Ryhma_id == this.Ryhma_id)
                        {
                            teksti = teksti + " (" + r.Ryhma_numero + ", " + r.Ryhma_nimi + ")";
                        }
                    }
                }
                
                return teksti;
            }
        }

        /// <summary>
        /// Option ids 0 and -1 skip the lookup, and a null result leaves that part empty. For
        /// example, name A with option B gives "A (B) (start - end)".
        /// </summary>
        private string ToStringPitka()
        {
            string vaihtoehto = "";
            if (this.Vaihtoehto_id != 0 && Vaihtoehto_id!=-1)
            {
                TyovuorovaihtoehtoLokaaliDAO dao = new TyovuorovaihtoehtoLokaaliDAO();
                Tyovuorovaihtoehto voimassaOlevaVaihtoehto = dao.annaVaihtoehto(this.Vaihtoehto_id);
                if (voimassaOlevaVaihtoehto != null)
                    vaihtoehto = " ("+voimassaOlevaVaihtoehto.Nimi+")";
            }

            return Nimi+vaihtoehto+" ("+this.Voimassaolo_alkaa.ToString("dd.MM.yyyy")+" - "+this.Voimassaolo_paattyy.ToString("dd.MM.yyyy")+")";
        }

        public override DataTable annaTaulu()
        {
            return tableTyyppi();
        }

        public override int annaId()
        {
            return tyovuoro_id;
        }

        public override void asetaId(int uusiId)
        {
            tyovuoro_id = uusiId;
        }

        public override DateTime annaAikatunniste()
        {
            return aikatunniste;
        }

        public override void asetaAikatunniste(DateTime uusiAikatunniste)
        {
            aikatunniste = uusiAikatunniste;
        }

        /// <summary>
        /// Acts only for Tyoryhma, and only when Ryhma_id equals lokaaliId. For example, lokaaliId
        /// -5 and nettiId 12 turn -5 into 12.
        /// </summary>
        public override void paivitaRiippuvuus(Type riippuvuusTyyppi, int lokaaliId, int nettiId)
        {
            if (riippuvuusTyyppi == typeof(Tyoryhma))
            {
                if (this.Ryhma_id == lokaaliId)
                    this.Ryhma_id = nettiId;                
            }           

        }

        /// <summary>
        /// Lists Tyoryhma as the single dependency, the only type paivitaRiippuvuus handles.
        /// </summary>
        public override List<Type> annaRiippuvuudet()
        {
            List<Type> riippuvuudet = new List<Type>();
            riippuvuudet.Add(typeof(Tyoryhma));            
            return riippuvuudet;
        }

        /// <summary>
        /// Returns true for -1, 0 and any positive Ryhma_id; -2 and below return false.
        /// </summary>
        public override bool onkoSynkronoitavissa()
        {
            // jos ryhmä ei ole vielä synkronoitu, ei tyovuoroa voi synkronoida
            return this.Ryhma_id > -2;
        }

        /// <summary>
        /// Plain wrappers with no validation or change tracking.
        /// </summary>
        public int Tyovuoro_id { get => tyovuoro_id; set => tyovuoro_id = value; }
        public int Ryhma_id { get => ryhma_id; set => ryhma_id = value; }
        public DateTime Voimassaolo_alkaa { get => voimassaolo_alkaa; set => voimassaolo_alkaa = value; }
        public DateTime Voimassaolo_paattyy { get => voimassaolo_paattyy; set => voimassaolo_paattyy = value; }
        public int Vaihtoehto_id { get => vaihtoehto_id; set => vaihtoehto_id = value; }
        public DateTime Aikatunniste { get => aikatunniste; set => aikatunniste = value; }
        public int Poistettu { get => poistettu; set => poistettu = value; }
        public string Nimi { get => nimi; set => nimi = value; }
    }        
}
