/*
 * Loads and saves a memo grid kept in the local store as separate rows, columns and cells. Reading
 * fetches all three kinds in full through generic DAOs and lets AppUtilities assemble one
 * DataTable. Saving walks such a table, whose first column holds the row id and whose columns from
 * the third on hold MuistionSolu objects, creating missing rows and inserting or updating cells.
 */
using System;
using System.Data;
using System.Collections.Generic;

namespace asiakashallinta
{
    public class MuistioLokaaliDAO : IMuistioDAO
    {
        public DataTable lueMuistio()
        {
            try
            {
                GeneerinenLokaaliDAO<MuistionRivi> rivit = new GeneerinenLokaaliDAO<MuistionRivi>();
                GeneerinenLokaaliDAO<MuistionSarake> sarakkeet = new GeneerinenLokaaliDAO<MuistionSarake>();
                GeneerinenLokaaliDAO<MuistionSolu> solut = new GeneerinenLokaaliDAO<MuistionSolu>();
                List<MuistionRivi> rivilista = rivit.annaKaikki();
                List<MuistionSarake> sarakelista = sarakkeet.annaKaikki();
                List<MuistionSolu> solulista = solut.annaKaikki();

                DataTable muistio = AppUtilities.luoMuistionDataTable(sarakelista, rivilista, solulista);
                return muistio;
            }
            catch (Exception e)
            {
                throw e;
            }
        }


        public void tallennaMuistio(DataTable muistio)
        {
            try
            {
                // The whole table is checked before anything is written, so one bad cell stops the
                // save with nothing stored.
                for (int i = 0; i < muistio.Rows.Count; i++)
                {
                    DataRow rivi = muistio.Rows[i];
                    //Tarkistetaan solusarakkeet kolmannesta sarakkeesta alkaen
                    for (int j = 2; j < rivi.ItemArray.Length; j++)
                    {
                        if (rivi[j].GetType() != typeof(MuistionSolu))
                        {
                            throw new Exception("Yritettiin tallentaa tietokantaan muistion solu jonka tyyppi on " + rivi[j].GetType().ToString() + " (rivi " + i + ", sarake " + j + ").");
                        }
                        MuistionSolu s = (MuistionSolu)rivi[j];
                        // A cell must already point at a column: Sarake_id 0 or -1 is rejected,
                        // since the save below never sets it.
                        if (s.Sarake_id == 0 || s.Sarake_id == -1)
                        {
                            throw new Exception("Yritettiin tallentaa tietokantaan muistion solu jossa virheellinen sarake_id " + s.Sarake_id + " (rivi " + i + ", sarake " + j + ").");
                        }
                    }
                }
                GeneerinenLokaaliDAO<MuistionRivi> rividao = new GeneerinenLokaaliDAO<MuistionRivi>();
                GeneerinenLokaaliDAO<MuistionSolu> soludao = new GeneerinenLokaaliDAO<MuistionSolu>();

                foreach (DataRow rivi in muistio.Rows)
                {
                    //Ensin rivi
                    if ((int)rivi[0] == 0)
                    {
                        // A row id of 0 in the first column means the row is not stored yet. The
                        // code reads mrivi.Id after the save, so it relies on tallenna writing the
                        // new id into the object.
                        MuistionRivi mrivi = new MuistionRivi();
                        rividao.tallenna(mrivi);
                        //id asetetaan myös taulukkoon JOTTEI UUSIA lisätä samoista riveistä
                        rivi[0] = mrivi.Id;
                    }
                    //Sitten sarakkeet
                    for (int j = 2; j < rivi.ItemArray.Length; j++)
                    {
                        //Asetetaan solun attribuuteiksi riviID ja HUOM SARAKE_ID:ä ei haluta asettaa
                        MuistionSolu s = (MuistionSolu)rivi[j];
                        // Each cell takes its row id from the first column, which by now holds a
                        // stored id.
                        s.Rivi_id = (int)rivi[0];
                        // Cells with Id 0 or -1 are inserted. Stored cells are updated only when
                        // muokattu is set, and the flag is then cleared so that saving the same
                        // table again skips them.
                        if (s.Id == 0 || s.Id == -1)
                        {
                            soludao.tallenna(s);
                        }
                        else
                        {
                            if (s.muokattu)
                            {
                                soludao.paivita(s);
                                s.muokattu = false;
                            }
                        }
                    }

                }
            }
            catch (Exception e)
            {
                throw e;
            }
        }
    }
}
