/*
 * Holds one MuistionSolu cell: the text arvo, the ids of the MuistionSarake and MuistionRivi it
 * belongs to, and id, poistettu and aikatunniste. It uses the same DataRow conversion and schema
 * pattern as those two classes, with a muistion_solut table. It tells the Tietotyyppi base that it
 * depends on both types and rewrites sarake_id or rivi_id when one of them gets a new id.
 * onkoSynkronoitavissa returns false while either reference is -2 or below.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.ComponentModel;

namespace asiakashallinta
{
    /// <summary>
    /// Component-model conversions of this type go through MuistioTypeConverter.
    /// </summary>
    [TypeConverter(typeof(MuistioTypeConverter))]
    public class MuistionSolu: Tietotyyppi
    {
        private int id = 0;
        private int sarake_id = 0;
        private int rivi_id = 0;
        private int poistettu = 0;

        private string arvo = "";
        private DateTime aikatunniste;

        /// <summary>
        /// MuistioDAO.tallennaMuistio updates a cell whose Id is neither 0 nor -1 only when this is
        /// true, then sets it back to false. The flag is not among the DataRow columns.
        /// </summary>
        public Boolean muokattu = false;

        public MuistionSolu()
        {
        }

        public MuistionSolu(DataRow row)
        {
            lueDataRow(row);
        }

		/// <summary>
		/// Used when only the column is known; rivi_id stays 0 until tallennaMuistio copies the
		/// row's id into Rivi_id.
		/// </summary>
		public MuistionSolu(int uusiSarakeId)
		{
			sarake_id = uusiSarakeId;
		}

		public MuistionSolu(int uusiSarakeId, int uusiRiviId)
		{
			sarake_id = uusiSarakeId;
			rivi_id = uusiRiviId;
		}

        public override void lueDataRow(DataRow row)
        {
            id = Convert.ToInt32(row["id"].ToString());
            sarake_id = Convert.ToInt32(row["sarake_id"].ToString());
            rivi_id = Convert.ToInt32(row["rivi_id"].ToString());
            arvo = row["arvo"].ToString();
            poistettu = Convert.ToInt32(row["poistettu"].ToString());
            aikatunniste = Convert.ToDateTime(row["aikatunniste"]);
        }

        public static DataTable tableTyyppi()
        {
            String tStr = "System.Int32";
            String tString = "System.String";
            String tDateTime = "System.DateTime";

            DataTable taulu = new DataTable("muistion_solut");

            AppUtilities.CreateColumn("id", tStr, taulu, -1);
            AppUtilities.CreateColumn("sarake_id", tStr, taulu, -1);
            AppUtilities.CreateColumn("rivi_id", tStr, taulu, -1);
            AppUtilities.CreateColumn("arvo", tString, taulu, 1024);
            AppUtilities.CreateColumn("aikatunniste", tDateTime, taulu, -1);
            AppUtilities.CreateColumn("poistettu", tStr, taulu, -1);

            DataColumn[] primary = { taulu.Columns["id"] };
            taulu.PrimaryKey = primary;

            return taulu;
        }

        public override DataRow annaDataRow()
        {
            return annaDataRow(null);
        }

        public override DataRow annaDataRow(DataTable taulu)
        {
            if (taulu == null)
            {
                taulu = tableTyyppi();
            }

            DataRow row;
            row = taulu.NewRow();

            row["id"] = id;
            row["sarake_id"] = sarake_id;
            row["rivi_id"] = rivi_id;
            row["arvo"] = arvo;
            row["aikatunniste"] = aikatunniste.ToString("s");
            row["poistettu"] = poistettu;

            return row;
        }

        public override string ToString()
        {
            return arvo;
        }

        public override DataTable annaTaulu()
        {
            return tableTyyppi();
        }

        public override int annaId()
        {
            return id;
        }

        public override void asetaId(int uusiId)
        {
            id = uusiId;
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
        /// Called with the type whose id changed: a MuistionSarake change rewrites sarake_id and a
        /// MuistionRivi change rewrites rivi_id, in each case only when the current value equals
        /// lokaaliId. With Sarake_id -3, the call (MuistionSarake, -3, 57) sets it to 57, while
        /// (MuistionRivi, -3, 57) leaves it alone.
        /// </summary>
        public override void paivitaRiippuvuus(Type tyyppi, int lokaaliId, int nettiId)
        {
            if (tyyppi == typeof(MuistionSarake))
            {
                if (Sarake_id == lokaaliId)
                {
                    Sarake_id = nettiId;
                }
            }
            else if (tyyppi == typeof(MuistionRivi))
            {
                if (Rivi_id == lokaaliId)
                {
                    Rivi_id = nettiId;
                }
            }
        }

        /// <summary>
        /// A new list is built on each call, so callers may change it without affecting later
        /// calls.
        /// </summary>
        public override List<Type> annaRiippuvuudet()
        {
            List<Type> riippuvuudet = new List<Type>();
            riippuvuudet.Add(typeof(MuistionSarake));
            riippuvuudet.Add(typeof(MuistionRivi));
            return riippuvuudet;
        }

        /// <summary>
        /// Any reference of -2 or lower gives false, while 0, -1 and positive ids pass. Sarake_id
        /// -2 with Rivi_id 5 gives false; Sarake_id -1 with Rivi_id 5 gives true.
        /// </summary>
        public override Boolean onkoSynkronoitavissa()
        {
            if (Sarake_id <= -2 || Rivi_id <= -2)
            {
                return false;
            }
            return true;
        }

        public int Id
        {
            get { return id; }
            set { id = value; }
        }

        public int Sarake_id
        {
            get { return sarake_id; }
            set { sarake_id = value; }
        }

        public int Rivi_id
        {
            get { return rivi_id; }
            set { rivi_id = value; }
        }

        public string Arvo
        {
            get { return arvo; }
            set { arvo = value; }
        }

        public DateTime Aikatunniste
        {
            get { return aikatunniste; }
            set { aikatunniste = value; }
        }

        public int Poistettu
        {
            get { return poistettu; }
            set { poistettu = value; }
        }
    }
}
