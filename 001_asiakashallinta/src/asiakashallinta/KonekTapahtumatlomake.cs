/*
 * Lets a user attach incoming bank transactions to existing invoices by hand and save each
 * attachment as a payment record. The constructor loads invoices, invoice events and existing
 * payments, then fills the upper grid with one row per bank transaction, prefilled with the
 * invoice whose reference number matches. Selecting transaction rows fills the lower grid with
 * suggested invoices, and selecting a suggestion shows its details in the group box. Rows keep
 * their invoice and transaction objects in hidden cells, which the attach, remove and save
 * handlers read back. Saving writes one payment per ticked row that has an invoice, then closes
 * the form.
 */
using System;
using System.Windows.Forms;
using System.Collections.Generic;
using System.Data;
using log4net;

namespace asiakashallinta {

    /// <summary>
    /// pankkitapahtumien yhdistäminen olemassa oleviin laskuhin manuaalisesti
    /// </summary>
    public partial class KonekTapahtumatlomake : Form {

        /// <summary>
        /// Invoices that can take a payment, loaded by haeTietokannasta with deleted ones removed;
        /// searched for reference matches and suggestions.
        /// </summary>
        List<Lasku> laskut;
        /// <summary>
        /// Invoice events passed to the Lasku total and paid-amount methods; not the bank
        /// transactions given to the constructor.
        /// </summary>
        List<Laskutapahtuma> tapahtumat;
        /// <summary>
        /// Payments already stored, used for paid amounts and to spot duplicates of an incoming
        /// transaction.
        /// </summary>
        List<Maksusuoritus> suoritukset;

        /// <summary>
        /// Backs the suggestion grid; its column names equal the DataPropertyName values of that
        /// grid's columns, which is how the grid finds the data.
        /// </summary>
        DataTable laskutaulu = new DataTable();
        static ILog log = LogManager.GetLogger(typeof(KonekTapahtumatlomake));

        /// <summary>
        /// The order matters: InitializeComponent creates the columns that paivitaTekstit relabels,
        /// paivitaTekstit adds the table columns before the table is bound, and the data is loaded
        /// before the rows are added because matching reads laskut.
        /// </summary>
        public KonekTapahtumatlomake (List<Pankkitapahtuma> tapahtumat) {
            InitializeComponent();
            // Runs only once, from here, because it also adds columns to laskutaulu and a second
            // call would add the same column names again.
            paivitaTekstit();
            dataGridView2.DataSource = laskutaulu;
            haeTietokannasta();
            lisaaTapahtumatGridiin(tapahtumat);
        }
        
        /// <summary>
        /// formin ja siinä olevien komponenttien informaatiotekstien
        /// päivittäminen, jos kieli on vaihtunut
        /// </summary>
        private void paivitaTekstit () {
            // Every text comes from Translator under the section "KonekTapahtumatlomake", so a new
            // control text needs a key in that section.
            this.Text = Translator.Translate("KonekTapahtumatlomake", "form_otsikko");
            
            button_hylkaa.Text = Translator.Translate("KonekTapahtumatlomake", "button_hylkaa");
            button_tallenna.Text = Translator.Translate("KonekTapahtumatlomake", "button_tallenna");
            button_valitse_kaikki.Text = Translator.Translate("KonekTapahtumatlomake", "button_valitse_kaikki");
            button_poista_valinnat.Text = Translator.Translate("KonekTapahtumatlomake", "button_poista_valinnat");
            button_yhdista.Text = Translator.Translate("KonekTapahtumatlomake", "button_yhdista");
                        
            group_laskun_tiedot.Text = Translator.Translate("KonekTapahtumatlomake", "group_laskun_tiedot");
            
            label_ehdotukset.Text = Translator.Translate("KonekTapahtumatlomake", "label_ehdotukset");
            label_lasku_asiakas.Text = Translator.Translate("KonekTapahtumatlomake", "label_lasku_asiakas");
            label_lasku_numero.Text = Translator.Translate("KonekTapahtumatlomake", "label_lasku_numero");
            label_lasku_viite.Text = Translator.Translate("KonekTapahtumatlomake", "label_lasku_viite");
            label_lasku_summa.Text = Translator.Translate("KonekTapahtumatlomake", "label_lasku_summa");
            label_lasku_paiva.Text = Translator.Translate("KonekTapahtumatlomake", "label_lasku_paiva");
            label_lasku_erapaiva.Text = Translator.Translate("KonekTapahtumatlomake", "label_lasku_erapaiva");
            labelOhje.Text = Translator.Translate("KonekTapahtumatlomake", "label_ohje");
            
            dataGridView1.Columns["ColumnMaksuPaiva"].HeaderText = Translator.Translate("KonekTapahtumatlomake", "sarake_paiva");
            dataGridView1.Columns["ColumnMaksuSumma"].HeaderText = Translator.Translate("KonekTapahtumatlomake", "sarake_summa");
            dataGridView1.Columns["ColumnMaksuViite"].HeaderText = Translator.Translate("KonekTapahtumatlomake", "sarake_viite");
            dataGridView1.Columns["ColumnMaksuMaksaja"].HeaderText = Translator.Translate("KonekTapahtumatlomake", "sarake_maksaja");
            dataGridView1.Columns["ColumnMaksuMaksajanTili"].HeaderText = Translator.Translate("KonekTapahtumatlomake", "sarake_maksajan_tili");
            dataGridView1.Columns["ColumnMaksuYhdista"].HeaderText = Translator.Translate("KonekTapahtumatlomake", "sarake_yhdista");
            dataGridView1.Columns["ColumnMaksuLaskuNro"].HeaderText = Translator.Translate("KonekTapahtumatlomake", "sarake_yhdistetaan_laskuun");
            // The remove button column gets an empty header, and its buttons show a text only on
            // rows that have an invoice.
            dataGridView1.Columns["ColumnMaksuPoista"].HeaderText = "";
            // The invoice total column reuses the key "sarake_summa", so it has the same header as
            // the transaction amount column.
            dataGridView1.Columns["ColumnMaksuLaskuSumma"].HeaderText = Translator.Translate("KonekTapahtumatlomake", "sarake_summa");
            dataGridView1.Columns["ColumnMaksuLaskuMaksettu"].HeaderText = Translator.Translate("KonekTapahtumatlomake", "sarake_maksettu");
                       
            // lasku bindingin sarakkeiden otsikot tämän grin ''ylätaulussa''
            DataColumn sarake;
            // String, double and DateTime types let the grid apply the N2 and d formats set on the
            // bound columns.
            sarake = new DataColumn("ColumnLaskuNro");
            sarake.DataType = typeof(string);
            laskutaulu.Columns.Add(sarake);
            sarake = new DataColumn("ColumnLaskuMaksaja");
            sarake.DataType = typeof(string);
            laskutaulu.Columns.Add(sarake);
            sarake = new DataColumn("ColumnLaskuViite");
            sarake.DataType = typeof(string);
            laskutaulu.Columns.Add(sarake);
            sarake = new DataColumn("ColumnLaskuSumma");
            sarake.DataType = typeof(double);
            laskutaulu.Columns.Add(sarake);
            sarake = new DataColumn("ColumnLaskuMaksettu");
            sarake.DataType = typeof(double);
            laskutaulu.Columns.Add(sarake);
            sarake = new DataColumn("ColumnLaskuErapaiva");
            sarake.DataType = typeof(DateTime);
            laskutaulu.Columns.Add(sarake);
            // The column holds the Lasku object itself; the grid shows it in a hidden column, and
            // the selection handlers read the invoice back from here.
            sarake = new DataColumn("ColumnLaskuLasku");
            sarake.DataType = typeof(Lasku);
            laskutaulu.Columns.Add(sarake);
            
            dataGridView2.Columns["ColumnLaskuNro"].HeaderText = Translator.Translate("KonekTapahtumatlomake", "sarake_laskun_numero");
            dataGridView2.Columns["ColumnLaskuMaksaja"].HeaderText = Translator.Translate("KonekTapahtumatlomake", "sarake_maksaja");
            dataGridView2.Columns["ColumnLaskuViite"].HeaderText = Translator.Translate("KonekTapahtumatlomake", "sarake_viite");
            dataGridView2.Columns["ColumnLaskuSumma"].HeaderText = Translator.Translate("KonekTapahtumatlomake", "sarake_summa");
            dataGridView2.Columns["ColumnLaskuMaksettu"].HeaderText = Translator.Translate("KonekTapahtumatlomake", "sarake_maksettu");
            dataGridView2.Columns["ColumnLaskuErapaiva"].HeaderText = Translator.Translate("KonekTapahtumatlomake", "sarake_erapaiva");
        }
        

        /// <summary>
        /// haetaan laskut, tapahtumat ja maksusuoritukset tietokannasta
        /// </summary>
        private void haeTietokannasta () {
            // If any load fails, all three lists are replaced with empty ones, so the form still
            // opens, every row is left without an invoice, and the error is logged and shown.
            try {
                InvoiceRepository ldao = ServiceFactory.GetInvoiceRepository();
                IBillingTransactionService tdao = ServiceFactory.GetBillingTransactionService();
                IMaksusuoritusDAO mdao = ServiceFactory.annaMaksusuoritusDAO();
                // Invoices are filtered right after loading, so matching and suggestions never
                // offer a deleted invoice.
                laskut = ldao.annaKaikki();
                // Deleted invoices take no payments.
                laskut.RemoveAll(l => l.Poistettu == 1);
                tapahtumat = tdao.annaKaikki();
                suoritukset = mdao.annaKaikki();
            } catch (Exception e) {
                laskut = new List<Lasku>();
                tapahtumat = new List<Laskutapahtuma>();
                suoritukset = new List<Maksusuoritus>();
                log.Error(e.ToString());
                Huomiolomake huomiolomake = new Huomiolomake(e);
                huomiolomake.ShowDialog();
            }

        }

        
        /// <summary>
        /// lisätään tapahtumat siis tämän grin ''alataulussaan''
        /// </summary>
        /// <param name="tapahtumat">lisättävät pankkitapahtumat</param>
        private void lisaaTapahtumatGridiin (List<Pankkitapahtuma> tapahtumat) {
            // The parameter hides the field of the same name, which is why the invoice sums below
            // use this.tapahtumat.
            foreach (Pankkitapahtuma tapa in tapahtumat) {
                Lasku lasku = etsiYhdistettavaLasku(tapa);
                // A row is added empty and then taken as the last row so its cells can be filled
                // by column name.
                dataGridView1.Rows.Add();
                DataGridViewRow rivi = dataGridView1.Rows[dataGridView1.Rows.Count-1];

                rivi.Cells["ColumnMaksuPaiva"].Value = tapa.Kirjauspaiva;
                rivi.Cells["ColumnMaksuSumma"].Value = tapa.Tapahtuman_rahamaara;
                rivi.Cells["ColumnMaksuViite"].Value = tapa.Viite;
                rivi.Cells["ColumnMaksuMaksaja"].Value = tapa.Saaja_maksaja_nimi;
                rivi.Cells["ColumnMaksuMaksajanTili"].Value = tapa.Saajan_tili_numero; 
                
                // With no matching reference the row is left unticked, with empty invoice cells
                // and no remove button text, which is the same state the remove button restores.
                if (lasku == null) {
                    rivi.Cells["ColumnMaksuYhdista"].Value = false;
                    rivi.Cells["ColumnMaksuLaskuNro"].Value = null;
                    rivi.Cells["ColumnMaksuLaskuSumma"].Value = "";
                    rivi.Cells["ColumnMaksuLaskuMaksettu"].Value = "";
                    rivi.Cells["ColumnMaksuPoista"].Value = "";
                } else { 
                    // A row with a matching invoice is pre-ticked only if the payment passes the
                    // duplicate and already-paid checks; otherwise it shows the invoice but stays
                    // unticked.
                    if (yhdistaAutomaattisestiLaskuun(tapa, lasku)) {
                        rivi.Cells["ColumnMaksuYhdista"].Value = true;
                    } else {
                        rivi.Cells["ColumnMaksuYhdista"].Value = false;
                    }
                                
                    int lasku_id;
                    // Negative invoice ids are shown as their absolute value plus 10000, so -5
                    // appears as 10005; the same mapping is repeated wherever an invoice number is
                    // shown.
                    if (lasku.Lasku_id >= 0) {
                        lasku_id = lasku.Lasku_id;
                    } else {
                        lasku_id = -(lasku.Lasku_id) + 10000;
                    }
                    rivi.Cells["ColumnMaksuLaskuNro"].Value = lasku_id;
                    rivi.Cells["ColumnMaksuLaskuSumma"].Value = lasku.kokonaisSumma(this.tapahtumat);
                    rivi.Cells["ColumnMaksuLaskuMaksettu"].Value = lasku.maksettuYhteensa(this.tapahtumat, suoritukset);
                    rivi.Cells["ColumnMaksuPoista"].Value = Translator.Translate("KonekTapahtumatlomake", "sarake_poista");
                }
                
                // The hidden cells carry the objects that the save, remove and selection handlers
                // read back from the row.
                rivi.Cells["ColumnMaksuLasku"].Value = lasku;
                rivi.Cells["ColumnMaksuTapahtuma"].Value = tapa;
            }
        }
        
        
        /// <summary>
        /// tarkistetaan, onko tapahtuman laskuun kohdistaminen järkevä
        /// </summary>
        /// <param name="tapa">tarkistettava pankkitapahtuma</param>
        /// <param name="lasku">lasku, johon halutaan kohdistaa</param>
        /// <returns>true, jos asian laskuun kohdistaminen vaikuttaa järkevältä (kuitenkin aina ihmisen tehtävä tarkistaa), false muuten</returns>
        private bool yhdistaAutomaattisestiLaskuun (Pankkitapahtuma tapa, Lasku lasku) {
            // Returns false for an invoice already fully paid, and also when any stored payment
            // for the same invoice looks like this transaction.
            if (lasku.maksettuKokonaan(suoritukset, tapahtumat)) {
                return false;
            }
            foreach (Maksusuoritus suoritus in suoritukset) {
                if (lasku.Lasku_id == suoritus.Lasku_id) {
                    // An empty archive id never counts as a match, so two transactions without one
                    // are compared only by date and amount.
                    if (tapa.Arkistointitunnus.Length > 0 && tapa.Arkistointitunnus == suoritus.Arkistointitunnus) {
                        return false; //jos samanlainen suoritus on jo olemassa tietokannassa, ei kannata tehdä päällekkäistä
                    }
                    // Only the date part of the booking date is compared, together with an exact
                    // match of the amount.
                    if (tapa.Kirjauspaiva.Date == suoritus.Kirjaus_paiva.Date && suoritus.Summa == tapa.Tapahtuman_rahamaara) {
                        return false; //jos samanlainen suoritus on jo olemassa tietokannassa, ei kannata tehdä päällekkäistä
                    }
                }
            }
            return true;
        }
        
        
        /// <summary>
        /// lisaaLaskutGridiin Lisätään laskut tämän grin ''yläosaan'', eli riveille, 
        /// joihin tapahtumat voi ''kohdistaa'', eli merkitä maksetuiksi
        /// </summary>
        /// <param name="ehdotus_laskut">laskut, jotka lisätään ''yläosan'' grin</param>
        private void lisaaLaskutGridiin (List<Lasku> ehdotus_laskut) {
            // The table is cleared first, so the grid shows only the suggestions for the current
            // selection.
            laskutaulu.Rows.Clear();
            foreach (Lasku lasku in ehdotus_laskut) {

                DataRow rivi = laskutaulu.NewRow();
                
                // The customer is looked up for each invoice: the payer first when Maksaja_id is
                // not 0, and the invoice customer if no payer is found.
                CustomerDao adao = new CustomerDao();
                Asiakas asiakas = null;
                if (lasku.Maksaja_id != 0) {
                    asiakas = adao.annaAsiakas(lasku.Maksaja_id); //maksaja
                }
                if (asiakas == null) {
                    asiakas = adao.annaAsiakas(lasku.Asiakas_id); //asiakas
                }

                int lasku_id;
                if (lasku.Lasku_id >= 0) {
                    lasku_id = lasku.Lasku_id;
                } else {
                    lasku_id = -(lasku.Lasku_id) + 10000;
                }
                rivi["ColumnLaskuNro"] = lasku_id;
                // If neither lookup returns a customer, the name cell is left empty.
                rivi["ColumnLaskuMaksaja"] = (asiakas == null ? "" : asiakas.ToString());
                rivi["ColumnLaskuViite"] = lasku.tulostaViitenumero();
                rivi["ColumnLaskuSumma"] = lasku.kokonaisSumma(tapahtumat);
                rivi["ColumnLaskuMaksettu"] = lasku.maksettuYhteensa(tapahtumat, suoritukset);
                rivi["ColumnLaskuErapaiva"] = lasku.Erapaiva;
                rivi["ColumnLaskuLasku"] = lasku;
                
                laskutaulu.Rows.Add(rivi);
            }
        }
        
        
        /// <summary>
        /// etsitään lasku, jonka viitenumero vertailtavaa viitenumeroa vastaa
        /// </summary>
        /// <param name="tapa">pankkitapahtuma, jonka/jota viitettä etsitään</param>
        /// <returns>lasku, jolla on vastaava viitenumero, null jos ei löytynyt</returns>
        private Lasku etsiYhdistettavaLasku (Pankkitapahtuma tapa) {
            // Returns the first invoice in laskut whose reference matches, so when several
            // invoices share a reference only the earliest in the list is proposed.
            foreach (Lasku lasku in laskut) {
                if (vertaileViitenumeroja(tapa.Viite, lasku.Viitenumero)) {
                    return lasku;
                }
            }
            return null;
        }
        
        
        /// <summary>
        /// vertaillaan kahta viitenumeroa, ilman niiden alussa olevia nollia ja välilyöntejä
        /// </summary>
        /// <param name="viite1">viitenumero</param>
        /// <param name="viite2">viitenumero</param>
        /// <returns>true jos viitenumerot vastaavat toisiaan alkunollia poislukien, false jos ei</returns>
        private bool vertaileViitenumeroja (string viite1, string viite2) {
            // Leading zeros are dropped before spaces are removed, so only zeros at the very start
            // go; "00123" and "123" compare equal.
            string v1 = "";
            string v2 = "";
            foreach (char c in viite1) {
                if (c != '0' || v1.Length > 0) {
                    v1 = v1 + c;
                }
            }
            foreach (char c in viite2) {
                if (c != '0' || v2.Length > 0) {
                    v2 = v2 + c;
                }
            }
            v1 = v1.Replace(" ", "");
            v2 = v2.Replace(" ", "");
            // A reference that is empty or only zeros never matches, so "000" and "0" give false.
            if (v1.Length == 0 || v2.Length == 0) {
                return false;
            }
            return v1 == v2;
        }
        
        
        /// <summary>
        /// etsitään laskuja, joita voi ehdottaa valitulle pankkitapahtumalle
        /// </summary>
        /// <param name="valitut_tapahtumat">tapahtumat, joille haetaan ehdotuksia</param>
        /// <returns>lista laskuja, joita on hyvä tutkia mahdollisesti yhdistettäväksi annettuihin pankkitapahtumiin</returns>
        private List<Lasku> haeLaskuEhdotukset (List<Pankkitapahtuma> valitut_tapahtumat) {
            // The results for all selected transactions are merged, and each invoice appears once.
            List<Lasku> ehdotukset = new List<Lasku>();
            List<Lasku> nykyiset_ehdotukset = new List<Lasku>();
            foreach (Pankkitapahtuma tapa in valitut_tapahtumat) {
                // The per-transaction list is reused, so it is emptied before each transaction.
                nykyiset_ehdotukset.Clear();
                foreach (Lasku lasku in laskut) {
                    // An invoice matches when the open balance (total minus paid) equals the
                    // transaction amount to two decimals; for example, 120.00 total with 20.00
                    // paid matches a payment of 100.00.
                    if (tapa.Tapahtuman_rahamaara.ToString("f2") == (lasku.kokonaisSumma(tapahtumat) - lasku.maksettuYhteensa(tapahtumat, suoritukset)).ToString("f2")) { //kahden desimaalin tarkkuus
                        nykyiset_ehdotukset.Add(lasku);
                    } else if (tapa.Maksupaiva.Date >= lasku.Erapaiva.AddDays(-5).Date && tapa.Maksupaiva.Date <= lasku.Erapaiva.AddDays(5).Date
                        && Math.Round(lasku.kokonaisSumma(tapahtumat) - lasku.maksettuYhteensa(tapahtumat, suoritukset), 2) > 0) {
                        // By due date only invoices still open are suggested.
                        nykyiset_ehdotukset.Add(lasku);
                    }
                }
                foreach (Lasku lasku in nykyiset_ehdotukset) {
                    // IndexOf compares by reference here unless Lasku overrides Equals, so an
                    // invoice object already added is skipped.
                    if (ehdotukset.IndexOf(lasku) < 0) { //vältetään duplikaattilaskuihin otsikoille
                        ehdotukset.Add(lasku);
                    }
                }
            }
            return ehdotukset;
        }


        /// <summary>
        /// avulla voi poistaa valinnat päältä
        /// </summary>
        void Button_poista_valinnatClick (object sender, EventArgs e) {
            // Unticks every row but keeps the attached invoices, so a later save writes nothing
            // until rows are ticked again.
            foreach (DataGridViewRow rivi in dataGridView1.Rows) {
                rivi.Cells["ColumnMaksuYhdista"].Value = false;
            }                  
        }
        
        
        /// <summary>
        /// avulla voi valita kaikki
        /// </summary>
        void Button_valitse_kaikkiClick(object sender, EventArgs e) {
            // Ticks every row, but the save skips rows with no invoice attached.
            foreach (DataGridViewRow rivi in dataGridView1.Rows) {
                rivi.Cells["ColumnMaksuYhdista"].Value = true;
            }               
        }
        
        
        /// <summary>
        /// avulla voi yhdistää valitut tapahtumat alla valittuun laskuun
        /// </summary>
        void Button_yhdistaClick(object sender, EventArgs e) {
            // dataGridView2 allows a single selection, so SelectedRows[0] is the chosen invoice.
            // Its bound row is read, so the invoice is right also after the grid is sorted.
            if (dataGridView1.SelectedRows.Count > 0 && dataGridView2.SelectedRows.Count > 0) {
                    // The same invoice is attached to every selected transaction row, replacing
                    // any invoice the row had before, and each of those rows is ticked.
                    Lasku lasku = (Lasku)(((DataRowView)dataGridView2.SelectedRows[0].DataBoundItem)["ColumnLaskuLasku"]);
                    foreach (DataGridViewRow rivi in dataGridView1.SelectedRows) {
                    rivi.Cells["ColumnMaksuYhdista"].Value = true;
                    int lasku_id;
                    if (lasku.Lasku_id >= 0) {
                        lasku_id = lasku.Lasku_id;
                    } else {
                        lasku_id = -(lasku.Lasku_id) + 10000;
                    }
                    rivi.Cells["ColumnMaksuLaskuNro"].Value = lasku_id;
                    rivi.Cells["ColumnMaksuLaskuSumma"].Value = lasku.kokonaisSumma(tapahtumat);
                    rivi.Cells["ColumnMaksuLaskuMaksettu"].Value = lasku.maksettuYhteensa(tapahtumat, suoritukset);
                    rivi.Cells["ColumnMaksuPoista"].Value = Translator.Translate("KonekTapahtumatlomake", "sarake_poista");
                    rivi.Cells["ColumnMaksuLasku"].Value = lasku;
                }
            }                
        }
        
        
        /// <summary>
        /// tallennetaan valitut tapahtumat kantaa
        /// </summary>
        void Button_tallennaClick (object sender, EventArgs e) {
            // Payments are saved one at a time, and the form closes only after every ticked row
            // has been saved; on an error the form stays open and nothing here undoes the payments
            // already passed to tallenna.
            try {
                IMaksusuoritusDAO mdao = ServiceFactory.annaMaksusuoritusDAO();
                foreach (DataGridViewRow rivi in dataGridView1.Rows) {
                    // The tick alone is not enough: a ticked row without an invoice is skipped.
                    if ((bool)rivi.Cells["ColumnMaksuYhdista"].Value && rivi.Cells["ColumnMaksuLasku"].Value != null) {
                        Lasku lasku = (Lasku)(rivi.Cells["ColumnMaksuLasku"].Value);
                        Pankkitapahtuma tapa = (Pankkitapahtuma)(rivi.Cells["ColumnMaksuTapahtuma"].Value);
                        Maksusuoritus suoritus = new Maksusuoritus();
                        suoritus.Arkistointitunnus = tapa.Arkistointitunnus;
                        suoritus.Kirjaus_paiva = tapa.Kirjauspaiva;
                        // The stored payment uses the raw invoice id, not the number shown in the
                        // grids.
                        suoritus.Lasku_id = lasku.Lasku_id;
                        // The payer id is always 0 and the payment method id is always 1 for
                        // payments saved here.
                        suoritus.Maksaja_id = 0;
                        suoritus.Maksu_paiva = tapa.Maksupaiva;
                        suoritus.Maksutapa_id = 1;
                        suoritus.Selite = tapa.Kirjausselite_teksti;
                        suoritus.Summa = tapa.Tapahtuman_rahamaara;
                        mdao.tallenna(suoritus);
                    }
                }
                this.Close();
            } catch (Exception ee) {
                log.Error(ee.ToString());
                Huomiolomake hlomake = new Huomiolomake(ee);
                hlomake.ShowDialog();
            }
        }
        
        
        /// <summary>
        /// hylätään pankkitapahtumien yhdistäminen laskuihin
        /// </summary>
        void Button_hylkaaClick (object sender, EventArgs e) {
            // Closes without saving; ticks and attachments on the rows are discarded with the
            // form.
            this.Close();
        }
        
        
        /// <summary>
        /// valintojen tai laskujen vaihtumisessa (dataGridView1) päivitetään ehdotettujen laskujen (dataGridView2) sisältö
        /// </summary>
        void DataGridView1SelectionChanged(object sender, EventArgs e) {
            // Returns with no selection, so the suggestion grid keeps its last contents.
            if (dataGridView1.SelectedRows.Count == 0) {
                return;
            }

            List<Pankkitapahtuma> valitut = new List<Pankkitapahtuma>();
            foreach (DataGridViewRow i in dataGridView1.SelectedRows) {
                Pankkitapahtuma tapa = (Pankkitapahtuma)(i.Cells["ColumnMaksuTapahtuma"].Value);
                valitut.Add(tapa);
            }
            // Suggestions are built from all selected transactions together.
            List<Lasku> ehdotukset = haeLaskuEhdotukset(valitut);
            lisaaLaskutGridiin(ehdotukset);
        }
        
        
        /// <summary>
        /// kun ehdotettujen laskujen (dataGridView2) valinta muuttuu, päivitetään laskujen tiedot tällä formilla
        /// </summary>
        void DataGridView2SelectionChanged(object sender, EventArgs e) {
            // With no selected suggestion, such as after laskutaulu is cleared, all detail labels
            // are emptied.
            if (dataGridView2.SelectedRows.Count == 0) {
                label_lasku_asiakas_arvo.Text = "";
                label_lasku_numero_arvo.Text = "";
                label_lasku_viite_arvo.Text = "";
                label_lasku_summa_arvo.Text = "";
                label_lasku_paiva_arvo.Text = "";
                label_lasku_erapaiva_arvo.Text = "";
                return;
            }
            // The invoice is read from the bound row, not by position, so sorting the grid does
            // not change which invoice is shown.
            Lasku lasku = (Lasku)(((DataRowView)dataGridView2.SelectedRows[0].DataBoundItem)["ColumnLaskuLasku"]);
            CustomerDao adao = new CustomerDao();
            Asiakas asiakas = adao.annaAsiakas(lasku.Asiakas_id);
            Asiakas maksaja = null;
            if (lasku.Maksaja_id != 0) {
                maksaja = adao.annaAsiakas(lasku.Maksaja_id);
            }
            // Customer and payer are joined as "customer / payer"; if only one is found, just that
            // name is shown.
            string nimi = "";
            if (asiakas != null) {
                nimi = asiakas.ToString();
            }
            if (maksaja != null) {
                if (asiakas != null) {
                    nimi = nimi + " / ";
                }
                nimi = nimi + maksaja.ToString();
            }
            label_lasku_asiakas_arvo.Text = nimi;
            
            int lasku_id;
            if (lasku.Lasku_id >= 0) {
                lasku_id = lasku.Lasku_id;
            } else {
                lasku_id = -(lasku.Lasku_id) + 10000;
            }
            label_lasku_numero_arvo.Text = lasku_id.ToString();
            label_lasku_viite_arvo.Text = lasku.tulostaViitenumero();
            // Shows paid amount over total, both to two decimals, for example "20.00 / 120.00".
            label_lasku_summa_arvo.Text = lasku.maksettuYhteensa(tapahtumat, suoritukset).ToString("f2") + " / " + lasku.kokonaisSumma(tapahtumat).ToString("f2");
            label_lasku_paiva_arvo.Text = lasku.Paivamaara.ToString("d");
            label_lasku_erapaiva_arvo.Text = lasku.Erapaiva.ToString("d");
        }
        
        
        /// <summary>
        /// yhdistäminen poistetaan, jos poisteta-napista klikataan
        /// </summary>
        void DataGridView1CellContentClick(object sender, DataGridViewCellEventArgs e) {
            // Column 9 is ColumnMaksuPoista in the grid's column order, and clicks act only on
            // rows that have an invoice attached.
            if (e.ColumnIndex == 9 && dataGridView1.Rows[e.RowIndex].Cells["ColumnMaksuLasku"].Value != null) {
                // The row goes back to the unmatched state set when a transaction has no reference
                // match, and the hidden invoice is cleared so the save skips it.
                dataGridView1.Rows[e.RowIndex].Cells["ColumnMaksuYhdista"].Value = false;
                dataGridView1.Rows[e.RowIndex].Cells["ColumnMaksuLaskuNro"].Value = null;
                dataGridView1.Rows[e.RowIndex].Cells["ColumnMaksuLaskuSumma"].Value = "";
                dataGridView1.Rows[e.RowIndex].Cells["ColumnMaksuLaskuMaksettu"].Value = "";
                dataGridView1.Rows[e.RowIndex].Cells["ColumnMaksuPoista"].Value = "";
                dataGridView1.Rows[e.RowIndex].Cells["ColumnMaksuLasku"].Value = null;
            }
        }
        
        /// <summary>
        /// avataan ohje
        /// </summary>
        void PictureBox1Click(object sender, EventArgs e) {
            // Opens the same help file that helpProvider1 points to.
            System.Windows.Forms.Help.ShowHelp(this, "Asiakashallinta.chm");
        }

    }
}
