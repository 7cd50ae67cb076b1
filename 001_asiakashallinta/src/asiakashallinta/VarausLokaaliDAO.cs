/*
 * Reservation data access against the varaukset table. Simple persistence goes through a
 * per-instance GeneerinenLokaaliDAO, while the searches run through a new TableGateway each call.
 * Free-text searches are assembled in two stages: muodostaHakustring produces a "from ... where
 * (...)" fragment matching words against customer or employee names, then haeSanalla appends
 * optional time-window and employee-id conditions and prefixes "SELECT *". The date-range
 * overloads of haeLaskutetutVaraukset and haeKayntiVaraukset delegate entirely to the gateway.
 */
using MySql.Data.MySqlClient;
using System;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;


namespace asiakashallinta
{
    /// <summary>
    /// Local-database ReservationRepository; saving and lookup by id use GeneerinenLokaaliDAO, and the
    /// searches build SQL over the varaukset table.
    /// </summary>
    public class VarausLokaaliDAO : ReservationRepository
    {
        /// <summary>
        /// Non-deleted reservations of one customer; a null or empty result becomes an empty list.
        /// </summary>
        public List<Varaus> haeAsiakkaalla(int asiakas_id)
        {
            TableGateway db = new TableGateway("varaukset");
            System.Data.DataTable taulu = db.FindWhere("Asiakas_id=" + asiakas_id + " and Poistettu=0");
            List<Varaus> lista = new List<Varaus>();
            if (taulu == null) return lista;
            if (taulu.Rows.Count == 0) return lista;

            return AppUtilities.DataTableToVarausList(taulu);
        }
        /// <summary>
        /// Reservations of the customer whose Eisaapunut column is 1; this condition has no
        /// Poistettu term, so rows of any deletion state qualify.
        /// </summary>
        public List<Varaus> haePeruuttamattomat(int asiakas_id)
        {
            TableGateway db = new TableGateway("varaukset");
            System.Data.DataTable taulu = db.FindWhere("Asiakas_id=" + asiakas_id + " and Eisaapunut=1");
            List<Varaus> lista = new List<Varaus>();
            if (taulu == null) return lista;
            if (taulu.Rows.Count == 0) return lista;

            return AppUtilities.DataTableToVarausList(taulu);
        }
        /// <summary>
        /// Every reservation sharing the given Toistuva_id, with no Poistettu condition in the
        /// filter.
        /// </summary>
        public List<Varaus> haeToistuvat(int toistuva_id)
        {
            TableGateway db = new TableGateway("varaukset");
            System.Data.DataTable taulu = db.FindWhere("Toistuva_id=" + toistuva_id);
            List<Varaus> lista = new List<Varaus>();
            if (taulu == null) return lista;
            if (taulu.Rows.Count == 0) return lista;
            return AppUtilities.DataTableToVarausList(taulu);
        }
        /// <summary>
        /// Shared by tallenna, paivita, anna and haeUudemmat; created once per VarausLokaaliDAO.
        /// </summary>
        private GeneerinenLokaaliDAO<Varaus> genDao = new GeneerinenLokaaliDAO<Varaus>();
        public Int32 tallenna(Varaus varaus)
        {
            return genDao.tallenna(varaus);

        }
        public void tallenna(List<Varaus> talletettavat)
        {
            genDao.tallenna(talletettavat);
        }
        public void paivita(Varaus varaus)
        {
            genDao.paivita(varaus);
        }
        public Varaus anna(int id)
        {
            return genDao.annaIdlla(id);
        }
        /// <summary>
        /// The query result goes straight to DataTableToVarausList without the null and empty
        /// checks the FindWhere-based methods use.
        /// </summary>
        public List<Varaus> haeSanalla(string[] hakusanat, bool haeTyontekijaa, bool poistetut, List<int> tyontekija_idt)
        {
            string hakustring = muodostaHakustring(hakusanat, haeTyontekijaa, poistetut);
            // A null or empty id list adds no employee filter; for ids [3, 7] the fragment " and (
            // varaus.Tyontekija_id = 3 or varaus.Tyontekija_id = 7 ) " is appended after the
            // closed WHERE group.
            if (tyontekija_idt != null && tyontekija_idt.Count > 0)
            {
                hakustring += " and ( ";
                for (int i = 0; i < tyontekija_idt.Count; i++)
                {
                    hakustring += "varaus.Tyontekija_id = " + tyontekija_idt[i];
                    if (i < tyontekija_idt.Count - 1)
                        hakustring += " or ";
                }
                hakustring += " ) ";
            }
            TableGateway db = new TableGateway("varaukset");
            DataTable taulu = db.Query("SELECT * " + hakustring + ";");
            return AppUtilities.DataTableToVarausList(taulu);
        }
        public List<Varaus> haeSanalla(string[] sanat, DateTime alku, DateTime loppu, bool haeTyontekijaa, bool poistetut, List<int> tyontekija_idt)
        {
            // The window is shrunk by one second at each end because BETWEEN is inclusive; with
            // 10:00 to 11:00 the bounds become 10:00:01 and 10:59:59, so a reservation ending
            // exactly at 10:00 or starting exactly at 11:00 does not count as overlapping. The "s"
            // format gives sortable yyyy-MM-ddTHH:mm:ss text for the SQL literals.
            alku = alku.AddSeconds(Convert.ToDouble(1));
            loppu = loppu.AddSeconds(Convert.ToDouble(-1));
            string alkuString = alku.ToString("s");
            string loppuString = loppu.ToString("s");

            string hakustring = muodostaHakustring(sanat, haeTyontekijaa, poistetut);
            // A reservation matches when its start or its end falls inside the window, or when the
            // whole window lies inside the reservation, i.e. both window ends are between
            // Aika_alkaa and Aika_paattyy.
            hakustring += " and ( (varaus.Aika_alkaa between '" + alkuString + "' and '" + loppuString + "' "
                        + "or varaus.Aika_paattyy between '" + alkuString + "' and '" + loppuString + "') "
                        + "or ('" + alkuString + "' between varaus.Aika_alkaa and varaus.Aika_paattyy and '" + loppuString
                        + "' between varaus.Aika_alkaa and varaus.Aika_paattyy) )";

            if (tyontekija_idt != null && tyontekija_idt.Count > 0)
            {
                hakustring += " and ( ";
                for (int i = 0; i < tyontekija_idt.Count; i++)
                {
                    hakustring += "varaus.Tyontekija_id = " + tyontekija_idt[i];
                    if (i < tyontekija_idt.Count - 1)
                        hakustring += " or ";
                }
                hakustring += " ) ";
            }
            TableGateway db = new TableGateway("varaukset");
            DataTable taulu = db.Query("SELECT * " + hakustring + ";");
            return AppUtilities.DataTableToVarausList(taulu);

        }
        public List<Varaus> haeUudemmat(DateTime timestamp)
        {
            return genDao.haeUudemmat(timestamp);
        }
        public List<LaskutettuVaraus> haeLaskutetutVaraukset(DateTime alku, DateTime loppu)
        {
            TableGateway db = new TableGateway("varaukset");
            return db.annaLaskutetutVaraukset(alku, loppu);
        }
        public List<LaskutettuVaraus> haeKayntiVaraukset(DateTime alku, DateTime loppu)
        {
            TableGateway db = new TableGateway("varaukset");
            return db.annaKayntiVaraukset(alku, loppu);
        }

        /// <summary>
        /// Returns a fragment starting with "from" and leaving the caller to add SELECT and further
        /// "and" conditions. Every word must match the first or last name of the same person: the
        /// OR joins names within one word, the AND joins the words, so "anna virta" needs both
        /// substrings on one customer or employee.
        /// </summary>
        private string muodostaHakustring(string[] sanat, bool haeTyontekijaa, bool poistetut)
        {
            string hakustring;
            bool eiAsiakasta = false;
            // A single empty search word marks a search with no name given; only the customer
            // branch uses this flag.
            if (sanat.Length == 1 && sanat[0].Length == 0)
            {
                eiAsiakasta = true;
            }
            
            if (haeTyontekijaa)
            {
                hakustring = "from varaukset as varaus where ( "
                    + "varaus.Tyontekija_id in "
                    + "(select tekija.Tyontekija_id from tyontekijat as tekija where ( ";

                for (int i = 0; i < sanat.Length; i++)
                {
                    // A null word is treated as empty and each single quote is doubled so the word
                    // stays inside the SQL string literal; an empty word gives like '%%', which
                    // matches any non-null name.
                    string sana = (sanat[i] ?? "").Replace("'", "''");
                    hakustring += "( tekija.Etunimi like '%" + sana + "%' "
                        + "or tekija.Sukunimi like '%" + sana + "%' )";

                    if (i != sanat.Length - 1)
                        hakustring += " and ";

                }

                // The closing parentheses end the name condition, the subquery and the outer WHERE
                // group; without poistetut the Poistettu <> 1 term is added inside that outer
                // group.
                if (poistetut)
                    hakustring += " ) ) )";
                else
                    hakustring += " ) ) and varaus.Poistettu <> 1 )";
            }
            else
            {
                hakustring = "from varaukset as varaus where ( ( varaus.Asiakas_id in "
                   + "(select asiakas.Asiakas_id from asiakkaat as asiakas where (";
                for (int i = 0; i < sanat.Length; i++)
                {
                    string sana = (sanat[i] ?? "").Replace("'", "''");
                    hakustring += "( asiakas.Etunimi like '%" + sana + "%' "
                        + "or asiakas.Sukunimi like '%" + sana + "%' ) ";

                    if (i != sanat.Length - 1)
                        hakustring += " and ";
                }

                // With an empty search word, reservations whose Asiakas_id is 0 or -1 are also
                // included, since the name subquery alone would not return them.
                hakustring += " ) ) " + ((eiAsiakasta) ? "or varaus.Asiakas_id = 0 or varaus.Asiakas_id = -1" : "") + " ) ";

                if (poistetut)
                    hakustring += " )";
                else
                    hakustring += " and varaus.Poistettu <> 1 )";
            }

            return hakustring;
        }
    }
}
