using System;
using System.Collections.Generic;
using System.Data;
using NHibernate;

namespace asiakashallinta
{
    /// <summary>
    /// Reads and writes the notes grid: rows, columns and cells stored as separate entities.
    /// </summary>
    public class MuistioDAO : IMuistioDAO
    {
        /// <summary>
        /// Loads all rows, columns and cells and builds one DataTable from them.
        /// </summary>
        public DataTable lueMuistio()
        {
            // Lue sarakkeet, rivit ja solut tietokannasta.
            GeneerinenDAO<MuistionRivi> rivitor = new GeneerinenDAO<MuistionRivi> ();
			GeneerinenDAO<MuistionSarake> sarakkeetDAO = new GeneerinenDAO<MuistionSarake>();
			GeneerinenDAO<MuistionSolu> soluetDAO = new GeneerinenDAO<MuistionSolu>();

			List<MuistionRivi> rivit;
			List<MuistionSarake> sarakkeet;
			List<MuistionSolu> solut;

            try
            {
                rivit = rivitor.annaKaikki();
                sarakkeet = sarakkeetDAO.annaKaikki();
                solut = soluetDAO.annaKaikki();
            }
            catch (Exception ex)
            {
                throw ex;
            }

            // muodosta data taulukko
			DataTable taulu = AppUtilities.luoMuistionDataTable(sarakkeet, rivit, solut);

            return taulu;
        }
        // Tallenna muistio tietokantaan.
        public void tallennaMuistio(DataTable muistio)
        {
            // Tallennuksessa on tehty makroilla virheitä, jotka sekoittavat tietokantarakenteen joskus. 
            // Tämän koodin tarkoitus on tunnistaa nämä virheet ja aiheuttaa niissä exceptionia.
            try
            {
                for (int i = 0; i < muistio.Rows.Count; i++)
                {
                    DataRow rivi = muistio.Rows[i];

                    // Columns 0 and 1 are not cells; column 0 holds the row id and cells start at
                    // index 2.
                    for (int j = 2; j < rivi.ItemArray.Length; j++)
                    {
                        // Kaikkien solujen tulee olla nimenomaan MuistionSolu tyyppiä
                        if (rivi[j].GetType() != typeof(MuistionSolu))
                        {
                            throw new Exception("Yritettiin tallentaa tietokantaan muistion solu jonka tyyppi on "
                                + rivi[j].GetType().ToString() + " (rivi " + i + ", sarake " + j + ").");
                        }
                        else
                        {
                            // Kaikkien solujen tulee kuulua johonkin sarakkeeseen

                            if (((MuistionSolu)rivi[j]).Sarake_id == 0 || ((MuistionSolu)rivi[j]).Sarake_id == -1)
                            {
                                throw new Exception("Yritettiin tallentaa tietokantaan muistion solu jossa virheellinen sarake_id " + ((MuistionSolu)rivi[j]).Sarake_id
                                    + " (rivi " + i + ", sarake " + j + ").");
                            }
                        }
                    }
                }

                var rivitor = new GeneerinenDAO<MuistionRivi>();
                var sarakkeetDAO = new GeneerinenDAO<MuistionSolu>();

                // käy läpi muiston rivit
                foreach (DataRow row in muistio.Rows)
                {
                    // jos id = 0 lisätään muistioon uusi rivi jolle haetaan uusi ID
                    if ((int)row[0] == 0)
                    {
                        MuistionRivi uusi = new MuistionRivi();
                        rivitor.tallenna(uusi);
                        row[0] = uusi.Id;
                    }
                    // Asta soluille rivien id
                    for ( int i = 2; i < row.ItemArray.Length; i++ )
                    {
                        MuistionSolu solu = (MuistionSolu)row[i];
                        // Every cell gets the current row id, so cells in a new row point to the
                        // id that was just generated.
                        solu.Rivi_id = (int)row[0];

                        // Lisää solu tietokantaan jos se on uusi, muuten päivitä jos sitä on muokattu
                        if ( solu.Id == 0 || solu.Id == -1 )
                        {
                            sarakkeetDAO.tallenna(solu);
                        }
                        else if (solu.muokattu)
                        {
                            sarakkeetDAO.paivita(solu);
							// The flag is cleared only after a successful update, so an exception
							// leaves it set and the cell is saved again next time.
							solu.muokattu = false;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
    }
}
