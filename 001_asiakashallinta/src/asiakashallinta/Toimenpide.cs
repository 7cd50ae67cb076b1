/*
 * Holds a Toimenpide with Koodi, Nimi and Korvaus values and keeps a process-wide static list of
 * them read from an XML file. lueToimenpiteet fills Toimenpiteet from toimenpide_tiedosto, and
 * etsiToimenpide searches that list by code, so the reader must run before any lookup can succeed.
 * The Tietotyyppi overrides convert an instance to and from a DataRow of the table built by
 * tableTyyppi.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Xml;
using log4net;
using NHibernate;
using System.Windows.Forms;
using Utils.MessageBoxExLib;

namespace asiakashallinta
{
    public class Toimenpide : Tietotyyppi
    {
        private static readonly ILog log = LogManager.GetLogger(typeof(Toimenpide));

        /// <summary>
        /// Shared by the whole process. lueToimenpiteet only appends to it, so calling the reader
        /// twice puts each entry in the list twice.
        /// </summary>
        public static List<Toimenpide> Toimenpiteet = new List<Toimenpide>();
        public static string toimenpide_tiedosto = "toimenpiteet.zml";

        private int id;
        private string koodi;
        private string nimi;
        private double korvaus;
        private DateTime aikatunniste;
        private int poistettu;

        /// <summary>
        /// Streams the XML through a small state machine: t is the object being built, and node
        /// records which field the next text node fills. For
        /// &lt;Toimenpide&gt;&lt;Id&gt;A1&lt;/Id&gt;&lt;Name&gt;B&lt;/Name&gt;&lt;/Toimenpide&gt;
        /// the result is one entry with Koodi "A1", Nimi "B", Id 0 and Korvaus 0. The file's Id
        /// element fills Koodi, and no element sets Korvaus.
        /// </summary>
        public static void lueToimenpiteet()
        {
            Toimenpide t = null;
            int node = -1;
            try
            {
                XmlTextReader tr = new XmlTextReader(Toimenpide.toimenpide_tiedosto);
                // Stops the reader from resolving external resources, such as a DTD, that the file
                // refers to.
                tr.XmlResolver = null;
                while (tr.Read())
                {
                    switch (tr.NodeType)
                    {
                        case XmlNodeType.Element:
                            if (tr.Name == "Toimenpide")
                            {
                                t = new Toimenpide();
                                break;
                            }
                            // Any element other than Id or Name clears node, so text inside
                            // unknown elements is ignored.
                            node = -1;
                            if (tr.Name == "Id")
                                node = 0;//koodi
                            else if (tr.Name == "Name")
                                node = 1;//nimi

                            break;
                        case XmlNodeType.Text:
                            switch (node)
                            {
                                case 0:
                                    t.Koodi = tr.Value;
                                    break;
                                case 1:
                                    t.Nimi = tr.Value;
                                    break;
                            }
                            // Resets after each text node, so only the first text node after Id or
                            // Name is assigned.
                            node = -1;
                            break;
                        case XmlNodeType.EndElement:
                            if (tr.Name == "Toimenpide")
                            {
                                // The object is added only when its closing tag is reached, so an
                                // entry cut off by an error is left out.
                                Toimenpide.Toimenpiteet.Add(t);
                                t = null;
                            }
                            break;
                    }
                }
            }
            catch (Exception e)
            {
                // Entries read before the failure stay in Toimenpiteet. The error is logged in
                // full and a translated message box is shown instead of rethrowing.
                log.Error(e.ToString());
                MessageBoxEx ex = ServiceFactory.CreateMessageBox();
                ex.Caption = Translator.Translate("Toimenpide", "luku_virhe_otsikko");
                ex.Text = Translator.Translate("Toimenpide", "luku_virhe");
                ex.Show();
            }
        }

        /// <summary>
        /// Does a linear search by Koodi with ordinal, case-sensitive string equality. It returns
        /// the first match, or null when no entry has that code or the list has not been read yet.
        /// </summary>
        public static Toimenpide etsiToimenpide(string id)
        {
            foreach (Toimenpide toimenpide_ in Toimenpiteet)
            {
                if (toimenpide_.Koodi == id)
                    return toimenpide_;
            }
            return null;
        }

        /// <summary>
        /// Starts with empty strings and zero numbers, so Koodi and Nimi are not null for a new
        /// object unless a caller assigns null.
        /// </summary>
        public Toimenpide()
        {
            this.Nimi = "";
            this.Koodi = "";
            this.Id = 0;
            this.Korvaus = 0;
            this.Poistettu = 0;
        }

        public Toimenpide(String uusiKoodi, String uusiNimi) : this()
        {
            this.Koodi = uusiKoodi;
            this.Nimi = uusiNimi;
        }

        public override DataRow annaDataRow()
        {
            return (annaDataRow(null));
        }

        /// <summary>
        /// A null table is replaced by a fresh one from tableTyyppi. NewRow only creates a detached
        /// row with the table's schema, and the caller must add it to the table's Rows to keep it.
        /// </summary>
        public override DataRow annaDataRow(DataTable taulu)
        {
            if (taulu == null)
                taulu = tableTyyppi();
            DataRow rivi = taulu.NewRow();

            rivi["id"] = this.id;
            rivi["koodi"] = this.koodi;
            rivi["nimi"] = this.nimi;
            rivi["korvaus"] = this.korvaus;
            rivi["poistettu"] = this.poistettu;
            // Written in the sortable "s" form (date, T, time to whole seconds), so fractional
            // seconds are dropped before the DateTime column converts the string back.
            rivi["aikatunniste"] =aikatunniste.ToString("s");

            return rivi;
        }

        /// <summary>
        /// Lukee datarivin tiedot, olettaen, että kyseessä on toimenpidetaulun rivi.
        /// </summary>
        /// <param name="luettava">Luettava datarivi.</param>
        public override void lueDataRow(DataRow luettava)
        {
            // Numbers pass through ToString and Convert with the current culture, so an empty or
            // DBNull numeric field throws FormatException.
            this.nimi = luettava["nimi"].ToString();
            this.koodi = luettava["koodi"].ToString();
            this.id = Convert.ToInt32(luettava["id"].ToString());
            this.korvaus = Convert.ToDouble(luettava["korvaus"].ToString());
            this.poistettu = Convert.ToInt32(luettava["poistettu"].ToString());
            aikatunniste = Convert.ToDateTime(luettava["aikatunniste"]);
        }

        /// <summary>
        /// Luo tietokantaan tallennettaviksi sopivan datataulun
        /// </summary>
        /// <returns>Luotu datataulu</returns>
        public static DataTable tableTyyppi()
        {
            string integerTyyppi = "System.Int32";
            string stringTyyppi = "System.String";
            string dateTimeTyyppi = "System.DateTime";
            string doubleTyyppi = "System.Double";
            // The table is named toimenpiteet and keyed on id, so adding two rows with the same id
            // to it throws a ConstraintException.
            DataTable toimenpiteet = new DataTable("toimenpiteet");

            AppUtilities.CreateColumn("id", integerTyyppi, toimenpiteet, -1);
            AppUtilities.CreateColumn("koodi", stringTyyppi, toimenpiteet, 30);
            AppUtilities.CreateColumn("nimi", stringTyyppi, toimenpiteet, 200);
            AppUtilities.CreateColumn("korvaus", doubleTyyppi, toimenpiteet, -1);
            AppUtilities.CreateColumn("aikatunniste", dateTimeTyyppi, toimenpiteet, -1);
            AppUtilities.CreateColumn("poistettu", integerTyyppi, toimenpiteet, -1);

            DataColumn[] PrimaryKeyColumns = new DataColumn[1];
            PrimaryKeyColumns[0] = toimenpiteet.Columns["id"];
            toimenpiteet.PrimaryKey = PrimaryKeyColumns;

            return toimenpiteet;
        }

        public override string ToString()
        {
            // Joins code and name with a space; the default object therefore yields a single
            // space.
            return (this.Koodi + " " + this.Nimi);
        }

        public override DataTable annaTaulu()
        {
            return tableTyyppi();
        }
        ///<inheritdoc/>
        public override int annaId() { return id; }
        ///<inheritdoc/>
        public override void asetaId(int uusiId) { id = uusiId; }
        ///<inheritdoc/>
        public override DateTime annaAikatunniste() { return aikatunniste; }
        ///<inheritdoc/>
        public override void asetaAikatunniste(DateTime uusiAikatunniste) { aikatunniste = uusiAikatunniste; }
        #region Getterit ja setterit

        public int Id
        {
            get
            {
                return id;
            }
            set
            {
                id = value;
            }
        }

        public string Koodi
        {
            get
            {
                return koodi;
            }
            set
            {
                koodi = value;
            }
        }

        public string Nimi
        {
            get
            {
                return nimi;
            }
            set
            {
                nimi = value;
            }
        }

        public double Korvaus
        {
            get
            {
                return korvaus;
            }
            set
            {
                korvaus = value;
            }
        }

        public DateTime Aikatunniste
        {
            get
            {
                return aikatunniste;
            }
            set
            {
                aikatunniste = value;
            }
        }

        public int Poistettu
        {
            get
            {
                return poistettu;
            }
            set
            {
                poistettu = value;
            }
        }
        #endregion
    }
}
