/*
 * Holds one bank transaction record and fills its fields either from a dictionary keyed by field
 * name or from a fixed-width 188-character line. The dictionary constructor expects dates as
 * day.month.year and plain decimal amounts. The line constructor cuts fixed offsets, reads dates
 * as yymmdd and reads the amount with two implied decimals. Both constructors share the private
 * converters: a date that cannot be parsed becomes today, while a bad number throws out of the
 * constructor. The public properties then read and overwrite the fields without any checks.
 */
using log4net;
using System;
using System.Collections.Generic;
namespace asiakashallinta
{
    public class Pankkitapahtuma
    {
        /// <summary>
        /// One logger per declaring type, found by reflection; in this class it is used only to
        /// warn about unknown dictionary keys.
        /// </summary>
        private static ILog log = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType);

        private string aineistotunnus = "";
        private string tietuetunnus = "";
        private int tietueen_pituus;
        private int tapahtuman_numero;
        private string arkistointitunnus = "";
        /// <summary>
        /// The date fields start at DateTime.Now, which includes the time of day. So a date key
        /// missing from the dictionary leaves the current moment, but an unparsable date gives
        /// DateTime.Today at midnight.
        /// </summary>
        private DateTime kirjauspaiva = DateTime.Now;
        private DateTime arvopaiva = DateTime.Now;
        private DateTime  maksupaiva = DateTime.Now;
        private string tapahtumatunnus = "";
        private string kirjausselite_koodi = "";
        private string kirjausselite_teksti = "";
        private double tapahtuman_rahamaara;
        private string kuittikoodi = "";
        private string valitystapa="" ;
        private string saaja_maksaja_nimi = "";
        private string saaja_maksaja_nimen_lahde = "";
        private string saajan_tili_numero = "";
        private string saajan_tili_muuttunut = "";
        private string viite = "";
        private string lomakkeen_numero = "";
        private string tasotunnus = "";

        public Pankkitapahtuma()
        {
        }
        /// <summary>
        /// Builds the record from field-name/value pairs. A key that is missing leaves its default:
        /// empty string, zero, or the construction time for dates. Keys must match the case-labels
        /// exactly, because the switch on a string compares case-sensitively.
        /// </summary>
        public Pankkitapahtuma( Dictionary<String, String> attribuutit )
        {
                     // Repeats the field initializers. The two int fields and the amount are not
                     // reset here and stay at their default of zero unless their keys are present.
                     aineistotunnus = "";
            tietuetunnus = "";
        
             arkistointitunnus = "";
            kirjauspaiva = DateTime.Now;
           arvopaiva = DateTime.Now;
           maksupaiva = DateTime.Now;
            tapahtumatunnus = "";
           kirjausselite_koodi = "";
            kirjausselite_teksti = "";
         
            kuittikoodi = "";
            valitystapa="" ;
            saaja_maksaja_nimi = "";
            saaja_maksaja_nimen_lahde = "";
            saajan_tili_numero = "";
            saajan_tili_muuttunut = "";
            viite = "";
            lomakkeen_numero = "";
            tasotunnus = "";


            
            // Each key writes only its own field and dictionary keys are unique, so the order of
            // iteration does not change the result.
            foreach (KeyValuePair<String, String> a in attribuutit)
            {
                switch (a.Key)
                {
                    case "aineistotunnus":
                        aineistotunnus=a.Value;
                        break;
                    case "tietuetunnus":
                        tietuetunnus = a.Value;
                        break;
                    case "tietueen_pituus":
                        // A non-numeric value throws here and aborts the whole construction,
                        // unlike a bad date, which silently becomes today.
                        tietueen_pituus = Convert.ToInt32(a.Value);
                        break;
                    case "tapahtuman_numero":
                        tapahtuman_numero = Convert.ToInt32(a.Value);
                        break;
                    case "arkistointitunnus":
                        arkistointitunnus = a.Value;
                        break;
                    case "kirjauspaiva":
                        kirjauspaiva = muuta_paivaksi_tiedosto(a.Value);
                        break;
                    case "arvopaiva":
                        arvopaiva= muuta_paivaksi_tiedosto(a.Value);
                        break;
                    case "maksupaiva":
                        maksupaiva = muuta_paivaksi_tiedosto(a.Value);
                        break;
                    case "tapahtumatunnus":
                        tapahtumatunnus = a.Value;
                        break;
                    case "kirjausselite_koodi":
                        kirjausselite_koodi = a.Value;
                        break;
                    case "kirjausselite_teksti":
                        kirjausselite_teksti = a.Value;
                        break;
                    case "tapahtuman_rahamaara":
                        // Goes through the culture-dependent converter, so the decimal separator
                        // in the value must match the current culture.
                        tapahtuman_rahamaara=muuta_summaksi_tiedosto( a.Value);
                        break;
                    case "kuittikoodi":
                        kuittikoodi = a.Value;
                        break;
                    case "valitystapa":
                        valitystapa=a.Value;
                        break;
                    case "saaja_maksaja_nimi":
                        saaja_maksaja_nimi = a.Value;
                        break;
                    case "saaja_maksaja_nimen_lahde":
                        saaja_maksaja_nimen_lahde = a.Value;
                        break;
                    case "saajan_tili_numero":
                        saajan_tili_numero = a.Value;
                        break;
                    case "saajan_tili_muuttunut":
                        saajan_tili_muuttunut = a.Value;
                        break;
                    case "viite":
                        viite = a.Value;
                        break;
                    case "lomakkeen_numero":
                        lomakkeen_numero = a.Value;
                        break;
                    case "tasotunnus":
                        tasotunnus = a.Value;
                        break;

                    default:
                    // An unrecognised key is only logged and skipped; construction carries on with
                    // the remaining pairs.
                    log.Warn("Tuntematon kenttä: "+a.Key);    
                        break;
                }
            }    
        }
        /// <summary>
        /// Parses one fixed-width record line of exactly 188 characters.
        /// </summary>
        public Pankkitapahtuma(String data)
        {

            // A null line throws NullReferenceException here before the length check. A line that
            // is shorter or longer than 188 characters is rejected before any field is cut.
            if (data.Length != 188)
            {
                throw new Exception("Pankkitapahtuman pituus ei ole odotettu 188 merkkia.");
            }

            try
            {
                // The slices are contiguous, and each start equals the previous start plus its
                // length, so together they cover positions 0 to 187 with nothing skipped. Text
                // fields keep their padding, because nothing is trimmed. For example, the name is
                // always 35 characters including trailing spaces.
                aineistotunnus = data.Substring(0, 1);
                tietuetunnus = data.Substring(1, 2);
                // Only the length and number fields are converted to int; a non-digit in them
                // throws and ends construction.
                tietueen_pituus = Convert.ToInt32(data.Substring(3, 3));
                tapahtuman_numero = Convert.ToInt32(data.Substring(6, 6));

                arkistointitunnus = data.Substring(12, 18);
                // The three dates are six characters each at offsets 30, 36 and 42.
                kirjauspaiva = muuta_paivaksi_pankkiyht(data.Substring(30, 6));
                arvopaiva = muuta_paivaksi_pankkiyht(data.Substring(36, 6));
                maksupaiva = muuta_paivaksi_pankkiyht(data.Substring(42, 6));
                tapahtumatunnus = data.Substring(48, 1);
                kirjausselite_koodi = data.Substring(49, 3);
                kirjausselite_teksti = data.Substring(52, 35);
                // The amount field is 19 characters; its last two digits are the decimals.
                tapahtuman_rahamaara = muuta_summaksi_pankkiyht(data.Substring(87, 19));
                kuittikoodi = data.Substring(106, 1);
                valitystapa = data.Substring(107, 1);
                saaja_maksaja_nimi = data.Substring(108, 35);
                saaja_maksaja_nimen_lahde = data.Substring(143, 1);
                saajan_tili_numero = data.Substring(144, 14);
                saajan_tili_muuttunut = data.Substring(158, 1);
                viite = data.Substring(159, 20);
                lomakkeen_numero = data.Substring(179, 8);
                tasotunnus = data.Substring(187, 1);
            }
            catch (Exception e)
            {
                // Any exception from slicing or conversion reaches the caller, so no partly filled
                // object is returned.
                throw e;
            }
        }
        /// <summary>
        /// Reads a yymmdd date and always puts the year in 2000–2099. For example, "240315" becomes
        /// 2024-03-15. Non-digits or an impossible date, such as month 13 or day 31 in April, fall
        /// back to today.
        /// </summary>
        private DateTime muuta_paivaksi_pankkiyht( string vvkkpp )
        {
            DateTime aika;
            try
            {
                aika = new System.DateTime(Convert.ToInt32("20" + vvkkpp.Substring(0, 2)), Convert.ToInt32(vvkkpp.Substring(2, 2)), Convert.ToInt32(vvkkpp.Substring(4, 2)));
            }
            catch (Exception )
            {
                aika = System.DateTime.Today;
            }

            return   aika;
        }

        /// <summary>
        /// Splits on dots and reads the parts as day, month and year. For example, "15.03.2024"
        /// becomes 2024-03-15. With fewer than three parts the index fails and today is returned;
        /// any parts after the third are ignored.
        /// </summary>
        private DateTime muuta_paivaksi_tiedosto(string paiva_str)
        {
            string[] arv;
            DateTime aika;
            try
            {
                arv = paiva_str.Split('.');
                // The year is taken as written, so a two-digit year such as "24" gives year 24,
                // not 2024.
                aika = new System.DateTime(Convert.ToInt32(arv[2]), Convert.ToInt32(arv[1]), Convert.ToInt32(arv[0]));
            }
            catch (Exception)
            {
                aika = System.DateTime.Today;
            }

            return aika;
        }
        /// <summary>
        /// Turns the 19-digit field into a decimal string by putting a comma before the last two
        /// digits. For example, "0000000000000012345" becomes "00000000000000123,45" and then
        /// 123.45.
        /// </summary>
        private double muuta_summaksi_pankkiyht(String arvo )
        {
            double ret;
            try
            {
                arvo = arvo.Substring(0, 17) + "," + arvo.Substring(17, 2);
                ret = Convert.ToDouble(arvo);

            }
            catch (Exception e)
            {
                throw e;
            }
            return ret;
        }
        /// <summary>
        /// Parses the dictionary amount as written, with the current culture; a failure propagates
        /// to the caller.
        /// </summary>
        private double muuta_summaksi_tiedosto( string arvo )
        {
            double ret;
            try
            {
                ret = Convert.ToDouble(arvo);
            }
            catch (Exception e)
            {
                throw e;
            }
            return ret;

        }
        /// <summary>
        /// The properties pass values straight through, so a value set after construction is not
        /// checked against the record's field widths or formats.
        /// </summary>
        public string Aineistotunnus
        {
            get { return aineistotunnus; }
            set { aineistotunnus = value; }
        }
        public string Tietuetunnus
        {
            get { return tietuetunnus; }
            set { tietuetunnus = value; }
        }
        public int Tietueen_pituus
        {
            get { return tietueen_pituus; }
            set { tietueen_pituus = value; }
        }
        public int Tapahtuman_numero
        {
            get { return tapahtuman_numero; }
            set { tapahtuman_numero = value; }
        }
        public string Arkistointitunnus
        {
            get { return arkistointitunnus; }
            set { arkistointitunnus = value; }
        }
        public DateTime Kirjauspaiva
        {
            get { return kirjauspaiva; }
            set { kirjauspaiva = value; }
        }
        public DateTime Arvopaiva
        {
            get { return arvopaiva; }
            set { arvopaiva = value; }
        }
        public DateTime Maksupaiva
        {
            get { return maksupaiva; }
            set { maksupaiva = value; }
        }
        public string Tapahtumatunnus
        {
            get { return tapahtumatunnus; }
            set { tapahtumatunnus = value; }
        }
        public string Kirjausselite_koodi
        {
            get { return kirjausselite_koodi; }
            set { kirjausselite_koodi = value; }
        }
        public string Kirjausselite_teksti
        {
            get { return kirjausselite_teksti; }
            set { kirjausselite_teksti = value; }
        }
        public double Tapahtuman_rahamaara
        {
            get { return tapahtuman_rahamaara; }
            set { tapahtuman_rahamaara = value; }
        }
        public string Kuittikoodi
        {
            get { return kuittikoodi; }
            set { kuittikoodi = value; }
        }
        public string Valitystapa
        {
            get { return valitystapa; }
            set { valitystapa = value; }
        }
        public string Saaja_maksaja_nimi
        {
            get { return saaja_maksaja_nimi; }
            set { saaja_maksaja_nimi = value; }
        }
        public string Saaja_maksaja_nimen_lahde
        {
            get { return saaja_maksaja_nimen_lahde; }
            set { saaja_maksaja_nimen_lahde = value; }
        }
        public string Saajan_tili_numero
        {
            get { return saajan_tili_numero; }
            set { saajan_tili_numero = value; }
        }
        public string Saajan_tili_muuttunut
        {
            get { return saajan_tili_muuttunut; }
            set { saajan_tili_muuttunut = value; }
        }
        public string Viite
        {
            get { return viite; }
            set { viite = value; }
        }
        public string Lomakkeen_numero
        {
            get { return lomakkeen_numero; }
            set { lomakkeen_numero = value; }
        }
        public string Tasotunnus
        {
            get { return tasotunnus; }
            set { tasotunnus = value; }
        }
    }
}
