/*
 * Varaus holds one booking as plain fields: links to worker, customer, location and service, start
 * and end times, status flags, free text and number fields, and recurrence settings. It is read
 * from a DataRow with lueDataRow and written back with annaDataRow, and both use the column names
 * that tableTyyppi creates. The display methods build a label from tauko or from a local customer
 * lookup. onkoValilla and laskeSolujenMaara place the booking onto calendar cells of a given
 * length. The base-class overrides give the synchronisation code the id, the timestamp and the
 * dependencies, and paivitaRiippuvuus rewrites local ids to remote ones.
 */
namespace asiakashallinta {
	using System;
	using System.Data;
	using System.Collections.Generic;
	using System.Drawing;

	public class Varaus : Tietotyyppi {

		/// <summary>
		/// varaus_id is -1 in a new empty booking. onkoSynkronoitavissa checks the other four ids
		/// against -2.
		/// </summary>
		private int varaus_id, tyontekija_id, asiakas_id, toimipiste_id, palvelu_id;
		// Varauksen alkaminen ja päättyminen
		private DateTime aika_alkaa, aika_paattyy, aikatunniste;
		/// <summary>
		/// tauko chooses the label: 1 to 4 give a fixed break label or setting text, and 0 makes
		/// the display methods use the customer's name.
		/// </summary>
		private int poistettu, eisaapunut, tauko;
		private int muistutus;
		// IP
		private string IP = "0.0.0.0";
		// Tekstit
		private string teksti1, teksti2, teksti3, teksti4, teksti5, teksti6, teksti7, teksti8;
		private string isoteksti1, isoteksti2;
		/// <summary>
		/// luku2 is also used as a bit set by VapaaValintainen and AsetaVapaaValintainen.
		/// </summary>
		private int luku1, luku2, luku3;
		// Päiväystyypit
		private DateTime paiva1, paiva2;
		// Toistuvat varaukset
		private int toistuva_id = 0, toistuva_jakso = 0, toistuva_vali = 1;

		/// <summary>
		/// validoi appends messages here and never resets it, so repeated failing calls keep the
		/// earlier lines. It starts null, so annaVirheilmoitus returns null until a check fails.
		/// </summary>
		private String virheet;
		public int ongelma;
		/// <summary>
		/// ToString fills this cache on first use and keeps reusing it afterwards.
		/// </summary>
		public Asiakas asiakas;
		public List<Color> LisaVarit = new List<Color>();
		public string tooltip_lisat = "";

		/// <summary>
		/// Tyhjän varauksen luominen, asetetaan oletusarvot muuttujille
		/// </summary>
		public Varaus() {
			// The time fields keep DateTime.MinValue, so validoi fails on a fresh booking until
			// the end time is set after the start. toistuva_vali gets 1 from its field
			// initializer.
			varaus_id = -1; // ei löytynyt
			poistettu = 0; // varaus ei poistettu
			asiakas_id = 0; // varaus ei-asiakkaalle; ei-ilmoitettu
			eisaapunut = 0;
			tauko = 0;
			palvelu_id = 0; // ei-ilmoitettu
			toistuva_id = 0; // ei-toistuva
		}

		/// <summary>
		/// Kopioi annetun varauksen uudeksi Varaukseksi
		/// </summary>
		/// <param name="vanha">Varaus, josta tiedot kopioidaan</param>
		public Varaus(Varaus vanha) {
			// Copies every column-backed field, but not the cached asiakas, virheet, ongelma,
			// LisaVarit or tooltip_lisat, so the copy starts with those at their defaults.
			varaus_id = vanha.varaus_id;
			tyontekija_id = vanha.tyontekija_id;
			asiakas_id = vanha.asiakas_id;
			toimipiste_id = vanha.toimipiste_id;
			aika_alkaa = vanha.aika_alkaa;
			aika_paattyy = vanha.aika_paattyy;
			aikatunniste = vanha.aikatunniste;
			poistettu = vanha.poistettu;
			eisaapunut = vanha.eisaapunut;
			tauko = vanha.tauko;
			palvelu_id = vanha.palvelu_id;
			muistutus = vanha.muistutus;
			IP = vanha.IP;
			teksti1 = vanha.teksti1;
			teksti2 = vanha.teksti2;
			teksti3 = vanha.teksti3;
			teksti4 = vanha.teksti4;
			teksti5 = vanha.teksti5;
			teksti6 = vanha.teksti6;
			teksti7 = vanha.teksti7;
			teksti8 = vanha.teksti8;
			isoteksti1 = vanha.isoteksti1;
			isoteksti2 = vanha.isoteksti2;
			luku1 = vanha.luku1;
			luku2 = vanha.luku2;
			luku3 = vanha.luku3;
			paiva1 = vanha.paiva1;
			paiva2 = vanha.paiva2;
			toistuva_id = vanha.toistuva_id;
			toistuva_jakso = vanha.toistuva_jakso;
			toistuva_vali = vanha.toistuva_vali;
		}
        /// <summary>
        /// Luo uuden Varaus tietorakenteen
        /// </summary>
        /// <param name="varausrivi">Varaus datarivi, josta tiedot luetaan</param>
        public Varaus(DataRow varausrivi) {
			lueDataRow(varausrivi);
		}

		public override void lueDataRow(DataRow varausrivi) {
			// Each value goes through ToString and then Convert. A DBNull column becomes an empty
			// string, and Convert.ToInt32 or Convert.ToDateTime throws FormatException on it, so
			// every number and date column must hold a value.
			aika_alkaa = Convert.ToDateTime(varausrivi["aika_alkaa"].ToString());
			aika_paattyy = Convert.ToDateTime(varausrivi["aika_paattyy"].ToString());
			varaus_id = Convert.ToInt32(varausrivi["varaus_id"].ToString());
			tyontekija_id = Convert.ToInt32(varausrivi["tyontekija_id"].ToString());
			asiakas_id = Convert.ToInt32(varausrivi["asiakas_id"].ToString());
			toimipiste_id = Convert.ToInt32(varausrivi["toimipiste_id"].ToString());
			aikatunniste = Convert.ToDateTime(varausrivi["aikatunniste"].ToString());
			poistettu = Convert.ToInt32(varausrivi["poistettu"].ToString());
			eisaapunut = Convert.ToInt32(varausrivi["eisaapunut"].ToString());
			tauko = Convert.ToInt32(varausrivi["tauko"].ToString());
			palvelu_id = Convert.ToInt32(varausrivi["palvelu_id"].ToString());
			muistutus = Convert.ToInt32(varausrivi["muistutus"].ToString());
			// Text columns become an empty string for DBNull, so the text fields are never null
			// after reading.
			IP = varausrivi["IP"].ToString();
			teksti1 = varausrivi["teksti1"].ToString();
			teksti2 = varausrivi["teksti2"].ToString();
			teksti3 = varausrivi["teksti3"].ToString();
			teksti4 = varausrivi["teksti4"].ToString();
			teksti5 = varausrivi["teksti5"].ToString();
			teksti6 = varausrivi["teksti6"].ToString();
			teksti7 = varausrivi["teksti7"].ToString();
			teksti8 = varausrivi["teksti8"].ToString();
			isoteksti1 = varausrivi["isoteksti1"].ToString();
			isoteksti2 = varausrivi["isoteksti2"].ToString();
			luku1 = Convert.ToInt32(varausrivi["luku1"].ToString());
			luku2 = Convert.ToInt32(varausrivi["luku2"].ToString());
			luku3 = Convert.ToInt32(varausrivi["luku3"].ToString());
			paiva1 = Convert.ToDateTime(varausrivi["paiva1"].ToString());
			paiva2 = Convert.ToDateTime(varausrivi["paiva2"].ToString());
			toistuva_id = Convert.ToInt32(varausrivi["toistuva_id"].ToString());
			toistuva_jakso = Convert.ToInt32(varausrivi["toistuva_jakso"].ToString());
			toistuva_vali = Convert.ToInt32(varausrivi["toistuva_vali"].ToString());
		}

		public override DataRow annaDataRow() {
			// Builds a fresh table only to get the schema. NewRow returns a row that is not yet in
			// any table, so the caller must add it.
			return annaDataRow(tableTyyppi());
		}
		/// <summary>
		/// Palauttaa Varaus-olion DataRow muodossa
		/// </summary>
		/// <returns></returns>
		public override DataRow annaDataRow(DataTable taulu) {
			DataRow varausrow = taulu.NewRow();
			// Dates are written as sortable "s" text. The column is DateTime, so the DataRow
			// converts the text back when it is assigned.
			varausrow["aika_alkaa"] = aika_alkaa.ToString("s");
			varausrow["aika_paattyy"] = aika_paattyy.ToString("s");
			varausrow["varaus_id"] = varaus_id;
			varausrow["tyontekija_id"] = tyontekija_id;
			varausrow["asiakas_id"] = asiakas_id;
			varausrow["toimipiste_id"] = toimipiste_id;
			varausrow["aikatunniste"] = aikatunniste.ToString("s");
			varausrow["poistettu"] = poistettu;
			varausrow["eisaapunut"] = eisaapunut;
			varausrow["tauko"] = tauko;
			varausrow["palvelu_id"] = palvelu_id;
			varausrow["muistutus"] = muistutus;
			varausrow["IP"] = IP;
			varausrow["teksti1"] = teksti1;
			varausrow["teksti2"] = teksti2;
			varausrow["teksti3"] = teksti3;
			varausrow["teksti4"] = teksti4;
			varausrow["teksti5"] = teksti5;
			varausrow["teksti6"] = teksti6;
			varausrow["teksti7"] = teksti7;
			varausrow["teksti8"] = teksti8;
			varausrow["isoteksti1"] = isoteksti1;
			varausrow["isoteksti2"] = isoteksti2;
			varausrow["luku1"] = luku1;
			varausrow["luku2"] = luku2;
			varausrow["luku3"] = luku3;
			varausrow["paiva1"] = paiva1.ToString("s");
			varausrow["paiva2"] = paiva2.ToString("s");
			varausrow["toistuva_id"] = toistuva_id;
			varausrow["toistuva_jakso"] = toistuva_jakso;
			varausrow["toistuva_vali"] = toistuva_vali;
			return varausrow;
		}

		/// <summary>
		/// Palauttaa varaustaulun muodon.
		/// </summary>
		/// <returns></returns>
		public static DataTable tableTyyppi() {
			// The column names must match the ones read in lueDataRow and written in annaDataRow,
			// or those calls fail on a missing column.
			string inttype = "System.Int32", stringtype = "System.String", datetype = "System.DateTime";
			DataTable taulu = new DataTable("varaukset");
			AppUtilities.CreateColumn("aika_alkaa", datetype, taulu, -1);
			AppUtilities.CreateColumn("aika_paattyy", datetype, taulu, -1);
			AppUtilities.CreateColumn("varaus_id", inttype, taulu, -1);
			AppUtilities.CreateColumn("tyontekija_id", inttype, taulu, -1);
			AppUtilities.CreateColumn("asiakas_id", inttype, taulu, -1);
			AppUtilities.CreateColumn("toimipiste_id", inttype, taulu, -1);
			AppUtilities.CreateColumn("aikatunniste", datetype, taulu, -1);
			AppUtilities.CreateColumn("poistettu", inttype, taulu, -1);
			AppUtilities.CreateColumn("eisaapunut", inttype, taulu, -1);
			AppUtilities.CreateColumn("tauko", inttype, taulu, -1);
			AppUtilities.CreateColumn("palvelu_id", inttype, taulu, -1);
			AppUtilities.CreateColumn("muistutus", inttype, taulu, -1);
			AppUtilities.CreateColumn("IP", stringtype, taulu, 15);
			AppUtilities.CreateColumn("teksti1", stringtype, taulu, 250);
			AppUtilities.CreateColumn("teksti2", stringtype, taulu, 250);
			AppUtilities.CreateColumn("teksti3", stringtype, taulu, 250);
			AppUtilities.CreateColumn("teksti4", stringtype, taulu, 250);
			AppUtilities.CreateColumn("teksti5", stringtype, taulu, 250);
			AppUtilities.CreateColumn("teksti6", stringtype, taulu, 250);
			AppUtilities.CreateColumn("teksti7", stringtype, taulu, 250);
			AppUtilities.CreateColumn("teksti8", stringtype, taulu, 250);
			AppUtilities.CreateColumn("isoteksti1", stringtype, taulu, 4096);
			AppUtilities.CreateColumn("isoteksti2", stringtype, taulu, 4096);
			AppUtilities.CreateColumn("luku1", inttype, taulu, -1);
			AppUtilities.CreateColumn("luku2", inttype, taulu, -1);
			AppUtilities.CreateColumn("luku3", inttype, taulu, -1);
			AppUtilities.CreateColumn("paiva1", datetype, taulu, -1);
			AppUtilities.CreateColumn("paiva2", datetype, taulu, -1);
			AppUtilities.CreateColumn("toistuva_id", inttype, taulu, -1);
			AppUtilities.CreateColumn("toistuva_jakso", inttype, taulu, -1);
			AppUtilities.CreateColumn("toistuva_vali", inttype, taulu, -1);
			// Määritä primary key varaus_id
			DataColumn[] keys = new DataColumn[1];
			// varaus_id is the primary key, so adding a second row with the same id to this table
			// throws ConstraintException.
			keys[0] = taulu.Columns["varaus_id"];
			taulu.PrimaryKey = keys;
			return taulu;
		}

		/// <summary>
		/// Validoi varauksen tiedot.
		/// </summary>
		/// <returns></returns>
		public bool validoi() {
			bool palautettava = true;
			// An end equal to the start also fails, so a zero-length booking such as 10:00–10:00
			// is rejected.
			if (aika_paattyy.CompareTo(aika_alkaa) <= 0) {
				virheet += Translator.Translate("Varaus", "virheellinen_aika") + "\r\n";
				palautettava = false;
			}
			return palautettava;
		}

		/// <summary>
		/// Palauttaa varauksen kanssa tapahtuneet virheet (validoi-metodin jälkeen) yhtenä Stringinä
		/// </summary>
		/// <returns>Virheilmoitus</returns>
		public string annaVirheilmoitus() { return this.virheet; }

		public string annaTietoString() {
			// Break bookings (tauko 1–4) return only their label. Any other value falls through to
			// the customer text below.
			if (tauko == 1)
				return Translator.Translate("Yleiset", "ruokatauko");
			else if (tauko == 2)
				return Translator.Translate("Yleiset", "tauko");
			else if (tauko == 3)
				return Settings.Editable1;
			else if (tauko == 4)
				return Settings.Editable2;
			// asiakkaan nimi
			Asiakas nainenasiakas = Asiakas.haeLokaalista(asiakas_id);
			// If the customer is not found locally, both names become empty and only the
			// separators remain.
			string asiakas_etunimi = (nainenasiakas == null) ? "" : nainenasiakas.Etunimi;
			string asiakas_sukunimi = (nainenasiakas == null) ? "" : nainenasiakas.Sukunimi;
			// Only the start shows day and month; the end shows just the clock time, so a booking
			// that runs past midnight does not show its end day.
			return "\r\nAjankohta: " + Aika_alkaa.ToString("dd.MM klo HH:mm") + " - " + Aika_paattyy.ToString("HH:mm")
				+ ", Asiakas: " + asiakas_etunimi + " " + asiakas_sukunimi + ", Työntekijä: " + ServiceFactory.annaTyontekijaStr(Tyontekija_id);
		}

		/// <summary>
		/// Palauttaa varauksen esittelemisessä käytettävän muodon
		/// </summary>
		/// <returns>string-muotoinen varaus</returns>
		public override string ToString() {
			// If tauko is not between 0 and 4, no branch matches and the label stays empty, so
			// only Teksti2 can appear.
			string palautettava = "";
			if (tauko == 1)
				palautettava = Translator.Translate("Yleiset", "ruokatauko");
			else if (tauko == 2)
				palautettava = Translator.Translate("Yleiset", "tauko");
			else if (tauko == 3)
				palautettava = Settings.Editable1;
			else if (tauko == 4)
				palautettava = Settings.Editable2;
			// asiakkaan nimi
			if (tauko == 0) {
				// The lookup runs only while the cache is null. After it succeeds, a later change
				// to asiakas_id does not change the name shown.
				if (asiakas == null) {
					asiakas = Asiakas.haeLokaalista(asiakas_id);
				}
				if (asiakas != null) {
					// A customer with blank first and last names but a non-empty Teksti6 is shown
					// by that text instead.
					if (asiakas.Etunimi.Trim().Length == 0 && asiakas.Sukunimi.Trim().Length == 0 && asiakas.Teksti6.Trim().Length > 0) {
						palautettava = asiakas.Teksti6;
					}
					else {
						// Any NameDisplayMode other than 0, 1 or 2 leaves the label empty. Mode 2
						// gives the "Sukunimi, Etunimi" form.
						switch (Settings.NameDisplayMode) {
							case 0: // Etunimi Sukunimi
								palautettava = asiakas.Etunimi + " " + asiakas.Sukunimi;
								break;
							case 1: // Sukunimi Etunimi
								palautettava = asiakas.Sukunimi + " " + asiakas.Etunimi;
								break;
							case 2:
								palautettava = asiakas.Sukunimi + ", " + asiakas.Etunimi;
								break;
						}
					}

					// A deleted customer (1) is always shown in parentheses. A hidden customer (2)
					// gets brackets only when Poistettu_sulut_vnakyma is set.
					if (asiakas.Poistettu == 1) { // asiakas on poistettu
						palautettava = "(" + palautettava + ")";
					}
					else if (asiakas.Poistettu == 2 && Settings.Poistettu_sulut_vnakyma) { // asiakas on piilotettu
						palautettava = "[" + palautettava + "]";
					}
				}
				else {
					palautettava = Translator.Translate("Varaus", "tuntematon");
				}

			}

			// Teksti2 is appended when ShowBookingDetails is on. The comma goes in only if there
			// is already a label before it.
			if (Settings.ShowBookingDetails && Teksti2 != null && Teksti2.Length > 0) {
				if (palautettava.Length > 0)
					palautettava = palautettava + ", ";
				palautettava = palautettava + Teksti2;
			}

			return palautettava;
		}

		/// <summary>
		/// Palauttaa true, jos annettu aikaväli osuu annettuna päivänä kokonaan tämän varauksen sisälle.
		/// </summary>
		/// <param name="paiva">Pävämäärä DateTime-muodossa</param>
		/// <param name="aika">Aikavälin alkamisen kellonaika muodossa hh:mm</param>
		/// <param name="kesto">Intervallin kesto</param>
		/// <returns></returns>
		public bool onkoValilla(DateTime paiva, string aika, TimeSpan kesto) {
			// muuta käytettävät ajat verrattavaksi
			int tunnit = Convert.ToInt32(aika.Substring(0, 2));
			// aika must have at least five characters. Characters 0–1 are the hours and 3–4 the
			// minutes, and the separator is not checked.
			int minuutit = Convert.ToInt32(aika.Substring(3, 2));
			TimeSpan aloitusaika = new TimeSpan(0, tunnit, minuutit, 0);
			TimeSpan lopetusaika = aloitusaika.Add(kesto);
			// Selvitetään varauksen alku- ja loppuaika annettuna päivänä
			TimeSpan varausalkaa, varaustaalla;
			// For a booking that spans days, the branches clip it to paiva: on its start day it
			// runs to 24:00, on its end day it starts at 00:00, and on any other day it covers the
			// whole day.
			if (Aika_alkaa.Date == Aika_paattyy.Date) {
				varausalkaa = Aika_alkaa.TimeOfDay;
				varaustaalla = Aika_paattyy.TimeOfDay;
			}
			else if (Aika_alkaa.Date == paiva.Date) {
				varausalkaa = Aika_alkaa.TimeOfDay;
				varaustaalla = new TimeSpan(1, 0, 0, 0); // päivä = 24tuntia == 1pv
			}
			else if (Aika_paattyy.Date == paiva.Date) {
				varausalkaa = new TimeSpan(0, 0, 0, 00);
				varaustaalla = Aika_paattyy.TimeOfDay;
			}
			else {
				varausalkaa = new TimeSpan(0, 0, 0, 00);
				varaustaalla = new TimeSpan(1, 0, 0, 0); // päivä = 24tuntia == 1pv
			}
			// Example: a 09:00–10:00 booking with aika "09:30" and a 30-minute kesto gives an
			// interval of 09:30–10:00, which fits, so the result is true. With a 45-minute kesto
			// the interval ends at 10:15, so the result is false.
			if (varausalkaa <= aloitusaika && varaustaalla >= lopetusaika) { // palautetaan true jos aikaväli osuu varauksen sisälle
				return true;
			}
			else {
				return false;
			}
		}

		/// <summary>
		/// Laskee montako kalenterin solua tähän varaukseen tulisi
		/// </summary>
		/// <param name="kesto"></param>
		/// <returns></returns>
		public int laskeSolujenMaara(TimeSpan kesto) {
			int tulos = 0;
			// Counts steps of kesto from the start while still before the end, so a part-filled
			// last cell counts as a whole one. Example: 09:00–10:10 with 30 minutes steps through
			// 09:00, 09:30 and 10:00, which gives 3. kesto must be positive for the loop to
			// advance. An end at or before the start gives 0.
			for (DateTime t = Aika_alkaa; t.CompareTo(Aika_paattyy) < 0; t = t.Add(kesto))
				tulos++;
			return tulos;
		}

		public override DataTable annaTaulu() {
			return tableTyyppi();
		}

		public override int annaId() {
			return varaus_id;
		}

		public override void asetaId(int uusiId) {
			this.varaus_id = uusiId;
		}

		public override DateTime annaAikatunniste() {
			return aikatunniste;
		}

		public override void asetaAikatunniste(DateTime uusiAikatunniste) {
			aikatunniste = uusiAikatunniste;
		}

		public override void paivitaRiippuvuus(Type riippuvuusTyyppi, int lokaaliId, int nettiId) {
			// Replaces a local id with the remote one. Only the first branch whose type and id
			// both match runs, so at most one field changes per call. Example: Asiakas with
			// lokaaliId 5 and nettiId 120 turns an asiakas_id of 5 into 120.
			if (riippuvuusTyyppi == typeof(Asiakas) && Asiakas_id == lokaaliId) {
				Asiakas_id = nettiId;
			}
			else if (riippuvuusTyyppi == typeof(Tyontekija) && Tyontekija_id == lokaaliId) {
				Tyontekija_id = nettiId;
			}
			else if (riippuvuusTyyppi == typeof(Varaus) && Toistuva_id == lokaaliId) {
				Toistuva_id = nettiId;
			}
			else if (riippuvuusTyyppi == typeof(Toimipiste) && Toimipiste_id == lokaaliId) {
				Toimipiste_id = nettiId;
			}
			else if (riippuvuusTyyppi == typeof(Palvelu) && Palvelu_id == lokaaliId) {
				Palvelu_id = nettiId;
			}
		}

		public override List<Type> annaRiippuvuudet() {
			// These types match the branches in paivitaRiippuvuus. Varaus lists itself because of
			// toistuva_id.
			List<Type> riippuvuudet = new List<Type>();
			riippuvuudet.Add(typeof(Tyontekija));
			riippuvuudet.Add(typeof(Asiakas));
			riippuvuudet.Add(typeof(Toimipiste));
			riippuvuudet.Add(typeof(Varaus));
			riippuvuudet.Add(typeof(Palvelu));
			return riippuvuudet;
		}

		public override bool onkoSynkronoitavissa() {
			// An id of -2 or lower in any of the four links blocks synchronisation, while 0 and -1
			// pass. Example: an Asiakas_id of -3 gives false.
			return Tyontekija_id > -2 && Asiakas_id > -2 && Toimipiste_id > -2 && Palvelu_id > -2;
		}

		// Getterit ja setterit alkaa tästä
		public int Varaus_id { get { return varaus_id; } set { varaus_id = value; } }
		public int Tyontekija_id { get { return tyontekija_id; } set { tyontekija_id = value; } }
		public int Asiakas_id { get { return asiakas_id; } set { asiakas_id = value; } }
		public int Toimipiste_id { get { return toimipiste_id; } set { toimipiste_id = value; } }
		public DateTime Aika_alkaa { get { return aika_alkaa; } set { aika_alkaa = value; } }
		public DateTime Aika_paattyy { get { return aika_paattyy; } set { aika_paattyy = value; } }
		public int Poistettu { get { return poistettu; } set { poistettu = value; } }
		public DateTime Aikatunniste { get { return aikatunniste; } set { aikatunniste = value; } }
		public int Eisaapunut { get { return eisaapunut; } set { eisaapunut = value; } }
		public int Tauko { get { return tauko; } set { tauko = value; } }
		public int Palvelu_id { get { return palvelu_id; } set { palvelu_id = value; } }
		public int Muistutus { get { return muistutus; } set { muistutus = value; } }
		public string Ip { get { return IP; } set { IP = value; } }
		public string Teksti1 { get { return teksti1; } set { teksti1 = value; } }
		public string Teksti2 { get { return teksti2; } set { teksti2 = value; } }
		public string Teksti3 { get { return teksti3; } set { teksti3 = value; } }
		public string Teksti4 { get { return teksti4; } set { teksti4 = value; } }
		public string Teksti5 { get { return teksti5; } set { teksti5 = value; } }
		public string Teksti6 { get { return teksti6; } set { teksti6 = value; } }
		public string Teksti7 { get { return teksti7; } set { teksti7 = value; } }
		public string Teksti8 { get { return teksti8; } set { teksti8 = value; } }
		public string Isoteksti1 { get { return isoteksti1; } set { isoteksti1 = value; } }
		public string Isoteksti2 { get { return isoteksti2; } set { isoteksti2 = value; } }
		public int Luku1 { get { return luku1; } set { luku1 = value; } }
		public int Luku2 { get { return luku2; } set { luku2 = value; } }
		public int Luku3 { get { return luku3; } set { luku3 = value; } }
		public DateTime Paiva1 { get { return paiva1; } set { paiva1 = value; } }
		public DateTime Paiva2 { get { return paiva2; } set { paiva2 = value; } }
		public int Toistuva_id { get { return toistuva_id; } set { toistuva_id = value; } }
		public int Toistuva_jakso { get { return toistuva_jakso; } set { toistuva_jakso = value; } }
		public int Toistuva_vali { get { return toistuva_vali; } set { toistuva_vali = value; } }

		public bool VapaaValintainen(int indeksi) {
			// Tests bit indeksi of Luku2. Example: with Luku2 = 5 (binary 101), indexes 0 and 2
			// are true and index 1 is false. The int shift uses only the low five bits of indeksi,
			// so an indeksi of 32 acts as 0.
			return (Luku2 & (1 << indeksi)) != 0;
		}

		public void AsetaVapaaValintainen(int indeksi, bool arvo) {
			// Sets or clears one bit and leaves the others as they are. Example: with Luku2 = 5,
			// setting index 1 to true gives 7, and setting index 0 to false gives 4.
			if (arvo)
				Luku2 |= (1 << indeksi);
			else
				Luku2 &= ~(1 << indeksi);
		}
	}

}
