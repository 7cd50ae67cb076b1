/*
 * Holds a start and an end DateTime for each weekday plus a toimipiste_id, and maps them to and
 * from a DataRow with the columns tableTyyppi defines. annaAlku and annaLoppu pick the stored pair
 * for the weekday of a given date. For synchronisation, annaRiippuvuudet names Toimipiste as the
 * only dependency. paivitaRiippuvuus swaps a local toimipiste id for the server one, and
 * onkoSynkronoitavissa allows the object through only when that id is -1 or more.
 */
using System;
using System.Collections.Generic;
using System.Data;
using MySql.Data.MySqlClient;
using log4net;

namespace asiakashallinta
{
	public class Aukiolo : Tietotyyppi
	{
		/// <summary>
		/// Set to -1 by the parameterless constructor; the DataRow constructor replaces it with the
		/// row's value.
		/// </summary>
		private int aukiolo_id;			
		private int toimipiste_id;
		/// <summary>
		/// Monday to Friday default to 08:00 start and 16:00 end; all these initialisers share the
		/// same fixed date and differ only in time of day.
		/// </summary>
		private DateTime ma_alkaa = new DateTime(2000,1,1,8,0,0);
		private DateTime ma_loppuu = new DateTime(2000, 1, 1, 16, 0, 0);
		private DateTime ti_alkaa = new DateTime(2000, 1, 1, 8, 0, 0);
		private DateTime ti_loppuu = new DateTime(2000, 1, 1, 16, 0, 0);
		private DateTime ke_alkaa = new DateTime(2000, 1, 1, 8, 0, 0);
		private DateTime ke_loppuu = new DateTime(2000, 1, 1, 16, 0, 0);
		private DateTime to_alkaa = new DateTime(2000, 1, 1, 8, 0, 0);
		private DateTime to_loppuu = new DateTime(2000, 1, 1, 16, 0, 0);
		private DateTime pe_alkaa = new DateTime(2000, 1, 1, 8, 0, 0);
		private DateTime pe_loppuu = new DateTime(2000, 1, 1, 16, 0, 0);
		/// <summary>
		/// Saturday and Sunday default to AppConstants.FarFutureStartDate for both start and end,
		/// unlike the weekday defaults.
		/// </summary>
		private DateTime la_alkaa = AppConstants.FarFutureStartDate;
		private DateTime la_loppuu = AppConstants.FarFutureStartDate;
		private DateTime su_alkaa = AppConstants.FarFutureStartDate;
		private DateTime su_loppuu = AppConstants.FarFutureStartDate;
        private int poistettu;
        private DateTime aikatunniste;
        
        /// <summary>
        /// Only the id is set here; the hour fields keep their initialiser values, toimipiste_id
        /// and poistettu stay 0 and aikatunniste stays DateTime.MinValue.
        /// </summary>
        public Aukiolo()
        {
            aukiolo_id = -1;
        }

        /// <summary>
        /// Field initialisers still run first, but lueDataRow overwrites every field, so none of
        /// the defaults survive.
        /// </summary>
        public Aukiolo(DataRow rivi)
        {
            lueDataRow(rivi);
        }

        public override void lueDataRow(DataRow rivi)
        {
            // Every cell goes through ToString before conversion, so a DBNull cell becomes an
            // empty string and the conversion throws FormatException; a column name absent from
            // the row makes the indexer throw ArgumentException.
            aukiolo_id = Convert.ToInt32(rivi["aukiolo_id"].ToString());
            toimipiste_id = Convert.ToInt32(rivi["toimipiste_id"].ToString());
            ma_alkaa = Convert.ToDateTime(rivi["ma_alkaa"].ToString());
            ma_loppuu = Convert.ToDateTime(rivi["ma_loppuu"].ToString());
            ti_alkaa = Convert.ToDateTime(rivi["ti_alkaa"].ToString());
            ti_loppuu = Convert.ToDateTime(rivi["ti_loppuu"].ToString());
            ke_alkaa = Convert.ToDateTime(rivi["ke_alkaa"].ToString());
            ke_loppuu = Convert.ToDateTime(rivi["ke_loppuu"].ToString());
            to_alkaa = Convert.ToDateTime(rivi["to_alkaa"].ToString());
            to_loppuu = Convert.ToDateTime(rivi["to_loppuu"].ToString());
            pe_alkaa = Convert.ToDateTime(rivi["pe_alkaa"].ToString());
            pe_loppuu = Convert.ToDateTime(rivi["pe_loppuu"].ToString());
            la_alkaa = Convert.ToDateTime(rivi["la_alkaa"].ToString());
            la_loppuu = Convert.ToDateTime(rivi["la_loppuu"].ToString());
            su_alkaa = Convert.ToDateTime(rivi["su_alkaa"].ToString());
            su_loppuu = Convert.ToDateTime(rivi["su_loppuu"].ToString());
            poistettu = Convert.ToInt32(rivi["poistettu"].ToString());
            aikatunniste = Convert.ToDateTime(rivi["aikatunniste"].ToString());
        }

        public override DataRow annaDataRow()
        {
            // Builds a fresh schema on every call, so the returned row belongs to a throwaway
            // table and has not been added to it.
            return annaDataRow(tableTyyppi());
        }

        public override DataRow annaDataRow(DataTable taulu)
        {
            // The row gets taulu's schema but is not added to it; when taulu comes from
            // tableTyyppi, adding a row with a duplicate aukiolo_id later throws
            // ConstraintException.
            DataRow rivi = taulu.NewRow();
            rivi["aukiolo_id"] = aukiolo_id;
            rivi["toimipiste_id"] = toimipiste_id;
            // Times are written with the culture-independent "s" pattern, which keeps the stored
            // date part and drops fractional seconds.
            rivi["ma_alkaa"] = ma_alkaa.ToString("s");
            rivi["ma_loppuu"] = ma_loppuu.ToString("s");
            rivi["ti_alkaa"] = ti_alkaa.ToString("s");
            rivi["ti_loppuu"] = ti_loppuu.ToString("s");
            rivi["ke_alkaa"] = ke_alkaa.ToString("s");
            rivi["ke_loppuu"] = ke_loppuu.ToString("s");
            rivi["to_alkaa"] = to_alkaa.ToString("s");
            rivi["to_loppuu"] = to_loppuu.ToString("s");
            rivi["pe_alkaa"] = pe_alkaa.ToString("s");
            rivi["pe_loppuu"] = pe_loppuu.ToString("s");
            rivi["la_alkaa"] = la_alkaa.ToString("s");
            rivi["la_loppuu"] = la_loppuu.ToString("s");
            rivi["su_alkaa"] = su_alkaa.ToString("s");
            rivi["su_loppuu"] = su_loppuu.ToString("s");
            rivi["poistettu"] = poistettu;
            rivi["aikatunniste"] = aikatunniste.ToString("s");
            return rivi;
        }

        public static DataTable tableTyyppi()
        {
            string iType = typeof(int).ToString();
            string dateType = typeof(DateTime).ToString();

            // These column names must match the keys used in lueDataRow and annaDataRow exactly,
            // or those indexers throw ArgumentException.
            DataTable table = new DataTable("aukiolot");
            AppUtilities.CreateColumn("aukiolo_id", iType, table, -1);
            AppUtilities.CreateColumn("toimipiste_id", iType, table, -1);
            AppUtilities.CreateColumn("ma_alkaa", dateType, table, -1);
            AppUtilities.CreateColumn("ma_loppuu", dateType, table, -1);
            AppUtilities.CreateColumn("ti_alkaa", dateType, table, -1);
            AppUtilities.CreateColumn("ti_loppuu", dateType, table, -1);
            AppUtilities.CreateColumn("ke_alkaa", dateType, table, -1);
            AppUtilities.CreateColumn("ke_loppuu", dateType, table, -1);
            AppUtilities.CreateColumn("to_alkaa", dateType, table, -1);
            AppUtilities.CreateColumn("to_loppuu", dateType, table, -1);
            AppUtilities.CreateColumn("pe_alkaa", dateType, table, -1);
            AppUtilities.CreateColumn("pe_loppuu", dateType, table, -1);
            AppUtilities.CreateColumn("la_alkaa", dateType, table, -1);
            AppUtilities.CreateColumn("la_loppuu", dateType, table, -1);
            AppUtilities.CreateColumn("su_alkaa", dateType, table, -1);
            AppUtilities.CreateColumn("su_loppuu", dateType, table, -1);
            AppUtilities.CreateColumn("poistettu", iType, table, -1);
            AppUtilities.CreateColumn("aikatunniste", dateType, table, -1);

            DataColumn[] pk = new DataColumn[1];
            pk[0] = table.Columns["aukiolo_id"];
            table.PrimaryKey = pk;

            return table;
        }

        /// <summary>
        /// Only the day of week of paiva is used. For example, any Wednesday returns ke_alkaa
        /// whatever its time. The result keeps the stored value's own date, not the date of paiva.
        /// </summary>
        public DateTime annaAlku(DateTime paiva)
        {
            DayOfWeek viikonpaiva = paiva.DayOfWeek;
            switch (viikonpaiva)
            {
                case DayOfWeek.Sunday:
                    return su_alkaa;
                case DayOfWeek.Monday:
                    return ma_alkaa;
                case DayOfWeek.Tuesday:
                    return ti_alkaa;
                case DayOfWeek.Wednesday:
                    return ke_alkaa;
                case DayOfWeek.Thursday:
                    return to_alkaa;
                case DayOfWeek.Friday:
                    return pe_alkaa;
                case DayOfWeek.Saturday:
                    return la_alkaa;
            }

            // DateTime.DayOfWeek always yields one of the seven cases above, but C# still needs a
            // return after the switch; the value equals the weekday default start.
            return new DateTime(2000, 1, 1, 8, 0, 0);
        }

        /// <summary>
        /// Uses the same weekday mapping as annaAlku, so a day's start and end always come from the
        /// same pair of fields; the two switches must stay in step.
        /// </summary>
        public DateTime annaLoppu(DateTime paiva)
        {
            DayOfWeek viikonpaiva = paiva.DayOfWeek;
            switch (viikonpaiva)
            {
                case DayOfWeek.Sunday:
                    return su_loppuu;
                case DayOfWeek.Monday:
                    return ma_loppuu;
                case DayOfWeek.Tuesday:
                    return ti_loppuu;
                case DayOfWeek.Wednesday:
                    return ke_loppuu;
                case DayOfWeek.Thursday:
                    return to_loppuu;
                case DayOfWeek.Friday:
                    return pe_loppuu;
                case DayOfWeek.Saturday:
                    return la_loppuu;
            }

            // Reached only for the same reason as the return in annaAlku; the value equals the
            // weekday default end.
            return new DateTime(2000, 1, 1, 16, 0, 0);
        }

        public override DataTable annaTaulu()
        {
            return tableTyyppi();
        }

        public override int annaId()
        {
            return aukiolo_id;
        }

        public override void asetaId(int uusiId)
        {
            aukiolo_id = uusiId;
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
        /// Rewrites Toimipiste_id only for a Toimipiste change whose lokaaliId equals the current
        /// value. Example: with Toimipiste_id 7, the call (typeof(Toimipiste), 7, 42) sets it to
        /// 42. A call with lokaaliId 8, or for any other type, leaves it at 7.
        /// </summary>
        public override void paivitaRiippuvuus(Type tyyppi, int lokaaliId, int nettiId)
        {
            if (tyyppi == typeof(Toimipiste) && Toimipiste_id == lokaaliId)
            {
                Toimipiste_id = nettiId;
            }
        }

        /// <summary>
        /// Names Toimipiste as the single dependency, matching the one case paivitaRiippuvuus
        /// handles; a new list is built on each call.
        /// </summary>
        public override List<Type> annaRiippuvuudet()
        {
            List<Type> retval = new List<Type>();

            retval.Add(typeof(Toimipiste));
            return retval;
        }

        /// <summary>
        /// Passes for any Toimipiste_id of -1 or more: -1 and 0 pass, while -2 and lower fail. The
        /// parameterless constructor leaves it at 0, so a new object passes.
        /// </summary>
        public override bool onkoSynkronoitavissa()
        {
            return Toimipiste_id > -2;
        }

        public DateTime Su_loppuu
        {
            get { return su_loppuu; }
            set { su_loppuu = value; }
        }

        public DateTime Su_alkaa
        {
            get { return su_alkaa; }
            set { su_alkaa = value; }
        }

        public DateTime La_loppuu
        {
            get { return la_loppuu; }
            set { la_loppuu = value; }
        }

        public DateTime La_alkaa
        {
            get { return la_alkaa; }
            set { la_alkaa = value; }
        }

        public DateTime Pe_loppuu
        {
            get { return pe_loppuu; }
            set { pe_loppuu = value; }
        }

        public DateTime Pe_alkaa
        {
            get { return pe_alkaa; }
            set { pe_alkaa = value; }
        }

        public DateTime To_loppuu
        {
            get { return to_loppuu; }
            set { to_loppuu = value; }
        }

        public DateTime To_alkaa
        {
            get { return to_alkaa; }
            set { to_alkaa = value; }
        }

        public DateTime Ke_loppuu
        {
            get { return ke_loppuu; }
            set { ke_loppuu = value; }
        }

         public DateTime Ke_alkaa
        {
            get { return ke_alkaa; }
            set { ke_alkaa = value; }
        }

        public DateTime Ti_loppuu
        {
            get { return ti_loppuu; }
            set { ti_loppuu = value; }
        }

        public DateTime Ti_alkaa
        {
            get { return ti_alkaa; }
            set { ti_alkaa = value; }
        }

        public DateTime Ma_loppuu
        {
            get { return ma_loppuu; }
            set { ma_loppuu = value; }
        }

        public DateTime Ma_alkaa
        {
            get { return ma_alkaa; }
            set { ma_alkaa = value; }
        }

        public int Toimipiste_id
        {
            get { return toimipiste_id; }
            set { toimipiste_id = value; }
        }

		public int Aukiolo_id
		{
			get { return aukiolo_id; }
			set { aukiolo_id = value; }
		}

        public int Poistettu
        {
            get { return poistettu; }
            set { poistettu = value; }
        }

        public DateTime Aikatunniste
        {
            get { return aikatunniste; }
            set { aikatunniste = value; }
        }
    }
}
