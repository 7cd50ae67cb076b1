/*
 * Shows stock transactions within a chosen date range and lets the user post a counter-entry that
 * reverses a selected transaction. The constructor loads all transactions, stock rows, places and
 * products once into member lists. The search button then filters these cached lists by date and
 * fills the grid, newest first. The counter-entry button asks for confirmation and finds the
 * selected transaction through the grid's hidden id column. It registers the opposite change
 * through SaleService.RegisterSale, and on success reloads the cached lists and rebuilds the grid.
 * Column order set in paivitaTekstit must match the row arrays built in haeTapahtumat.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using asiakashallinta;
using log4net;
using Utils.MessageBoxExLib;

public class StockTransactionsForm : BrivavikForm {
    /// <summary>
    /// Cached transactions, read both by the date filter and by the counter-entry lookup; replaced
    /// whenever haeTietokannasta runs.
    /// </summary>
    private List<Varastotapahtuma> vtapahtuma_lista;
    private List<Varasto> varasto_lista;
    private List<Toimipiste> tp_lista;
    private List<Tuote> tuote_lista;

    private IContainer components;
    private Button button_vastak;
    private Button buttonSulje;
    private Label labelHae;
    private Button buttonHae;
    private DateTimePicker dateAlku;
    private DateTimePicker dateLoppu;
    private Label label2;
    private DataGridView dataGridView1;

    private static ILog log = LogManager.GetLogger(typeof(StockTransactionsForm));

    public StockTransactionsForm() {
        InitializeComponent();
        // Must come before paivitaTekstit, which indexes columns 0 to 9; with fewer columns those
        // indexers would throw.
        dataGridView1.ColumnCount = 10;
        paivitaTekstit();
        haeTietokannasta();
        // Only the start picker is moved back a month, while the end picker keeps the
        // DateTimePicker default of the current date; the grid stays empty until the search button
        // is pressed.
        dateAlku.Value = DateTime.Now.AddMonths(-1);
    }

    private void paivitaTekstit() {
        Text = Translator.Translate("VTapahtumalomake", "form_otsikko");
        buttonSulje.Text = Translator.Translate("VTapahtumalomake", "button_sulje");
        labelHae.Text = Translator.Translate("VTapahtumalomake", "label_aikavali");
        buttonHae.Text = Translator.Translate("VTapahtumalomake", "button_hae");
        button_vastak.Text = Translator.Translate("VTapahtumalomake", "button_vastak");
        // Column 0 holds Varastotapa_id and is hidden, but teeVastakirjaus reads it back to
        // identify the selected transaction.
        dataGridView1.Columns[0].Visible = false;
        dataGridView1.Columns[1].Name = Translator.Translate("VTapahtumalomake", "taulu_paivamaara");
        dataGridView1.Columns[2].Name = Translator.Translate("VTapahtumalomake", "taulu_toimipiste");
        dataGridView1.Columns[3].Name = Translator.Translate("VTapahtumalomake", "taulu_tuote");
        dataGridView1.Columns[4].Name = Translator.Translate("VTapahtumalomake", "taulu_muutos");
        dataGridView1.Columns[5].Name = Translator.Translate("VTapahtumalomake", "taulu_nykytilanne");
        dataGridView1.Columns[6].Name = Translator.Translate("VTapahtumalomake", "taulu_kokonaishinta");
        dataGridView1.Columns[7].Name = Translator.Translate("VTapahtumalomake", "taulu_kappalehinta");
        dataGridView1.Columns[8].Name = Translator.Translate("VTapahtumalomake", "taulu_asiakas");
        dataGridView1.Columns[9].Name = Translator.Translate("VTapahtumalomake", "taulu_selite");
    }

    private void haeTietokannasta() {
        try {
            IVarastotapahtumaDAO vtdao = ServiceFactory.GetVarastotapahtumaDAO();
            IVarastoDAO vdao = ServiceFactory.GetVarastoDAO();
            IToimipisteDAO tpdao = ServiceFactory.GetToimipisteDAO();
            ITuoteDAO tdao = ServiceFactory.GetTuoteDAO();
            // The lists are assigned one by one, so if a later DAO call throws, earlier lists
            // already hold new data while later ones keep their previous contents.
            vtapahtuma_lista = vtdao.annaKaikki();
            varasto_lista = vdao.annaKaikki();
            tp_lista = tpdao.annaKaikki();
            tuote_lista = tdao.annaKaikki();
        } catch (Exception exc) {
            SaleService.ShowError(exc);
        }
    }

    /**
    *Käy läpi Lomakkeen alustukseen haettujen varastotapahtumien jäsenmuuttujalistan, ja palauttaa
    *ne, jotka ovat ajallisesti haun rajaamalla aikavälillä.
    */
    private List<Varastotapahtuma> haeAikavalilta() {
        // Only the Date parts are compared, so both ends are whole inclusive days: a transaction
        // late on the end day is included even if the end picker holds an earlier time. A start
        // after the end gives an empty list.
        List<Varastotapahtuma> haettu_lista = new List<Varastotapahtuma>();
        DateTime alku = dateAlku.Value;
        DateTime loppu = dateLoppu.Value;
        foreach (Varastotapahtuma vtapahtuma in vtapahtuma_lista) {
            if (vtapahtuma.Paivamaara.Date >= alku.Date) {
                if (vtapahtuma.Paivamaara.Date <= loppu.Date) {
                    haettu_lista.Add(vtapahtuma);
                }
            }
        }
        return haettu_lista;
    }

    /**
    *Käy läpi haettujen varastotapahtumien listan, hakee vastaavat toimipiste-, tuote-
    *ja varastotiedot ja asettaa tiedot taulukkoon.
    */
    private void haeTapahtumat() {
        dataGridView1.Rows.Clear();
        //Varastotapahtumat järjestetään uusimmasta vanhimpaan
        List<Varastotapahtuma> laskulista = haeAikavalilta();
        // Comparing vt2 to vt1 reverses the natural order, giving descending dates; List.Sort is
        // not stable, so rows with equal timestamps may come out in any order.
        laskulista.Sort(delegate (Varastotapahtuma vt1, Varastotapahtuma vt2) { return vt2.Paivamaara.CompareTo(vt1.Paivamaara); });
        foreach (Varastotapahtuma vtapahtuma in laskulista) {
            Toimipiste tppaiva = Toimipiste.haeToimipiste(vtapahtuma.Toimipiste_id, tp_lista);
            Tuote tuote = Tuote.haeTuote(vtapahtuma.Tuote_id, tuote_lista);
            String tpnimi;
            String tuotenimi;
            String asiakasnimi = "";
            // Both 0 and -1 mean no customer, so the customer column stays empty. Otherwise each
            // row makes its own CustomerDao call, and a failure returns early, leaving only the
            // rows added so far.
            if (vtapahtuma.Asiakas_id != -1 && vtapahtuma.Asiakas_id != 0) {
                Asiakas ask = null;
                try {
                    CustomerDao ask_dao = new CustomerDao();
                    ask = ask_dao.annaAsiakas(vtapahtuma.Asiakas_id);
                } catch (Exception exc) {
                    SaleService.ShowError(exc);
                    return;
                }
                // A customer not found shows as its bare id number; the place and product columns
                // below fall back the same way.
                if (ask != null) {
                    asiakasnimi = ask.ToString();
                } else {
                    asiakasnimi = vtapahtuma.Asiakas_id.ToString();
                }
            }
            if (tppaiva != null) {
                tpnimi = tppaiva.Nimi;
            } else {
                tpnimi = vtapahtuma.Toimipiste_id.ToString();
            }
            if (tuote != null) {
                tuotenimi = tuote.Nimi;
            } else {
                tuotenimi = vtapahtuma.Tuote_id.ToString();
            }
            String varastossa = "";
            // The current quantity comes from a non-deleted stock row with the same place and
            // product; if several match, the last one wins, and with no match the cell stays
            // empty.
            if ((tppaiva != null) && (tuote != null)) {
                foreach (Varasto vastak in varasto_lista) {
                    if ((vastak.Poistettu != 1) && (vastak.Toimipiste_id == tppaiva.Toimipiste_id) && (vastak.Tuote_id == tuote.Tuote_id)) {
                        varastossa = vastak.Varastossa.ToString();
                    }
                }
            }
            // The absolute value keeps the unit price positive for outgoing changes, e.g. Hinta 30
            // with Muutos -3 gives 10.00.
            double yksikkohinta = vtapahtuma.Hinta / Math.Abs(vtapahtuma.Muutos);
            // Order matches the grid columns 0 to 9, with the id first in the hidden column.
            String[] rivi = { vtapahtuma.Varastotapa_id.ToString(), vtapahtuma.Paivamaara.ToString(), tpnimi, tuotenimi,
                vtapahtuma.Muutos.ToString(), varastossa, vtapahtuma.Hinta.ToString("f2"), yksikkohinta.ToString("f2"), asiakasnimi, vtapahtuma.Selite };
            dataGridView1.Rows.Add(rivi);
        }
    }

    /** <summary>
     * Kirjaa käyttäjän haluaman varastomuutoksen vastakirjauksen Varastolokiin.
     * </summary>
     */
    private bool teeVastakirjaus() {
        Varastotapahtuma vt = null;
        Toimipiste toimipiste = null;
        Tuote tuote = null;
        Kaynti kaynti = null;
        Tyontekija tyontekija = null;
        Asiakas asiakas = null;
        // haetaan tarvittavat tiedot
        // listat käyntien ja asiakkaiden hakemiseen:
        List<Kaynti> kaynti_lista;
        List<Asiakas> asiakas_lista;
        // Visits and customers are loaded before the selection is checked; a load failure shows
        // the error and returns false, and the caller then also reports a failed counter-entry.
        try {
            KayntiLokaaliDAO k_dao = new KayntiLokaaliDAO();
            kaynti_lista = k_dao.annaKaikki();
            CustomerDao a_dao = new CustomerDao();
            asiakas_lista = a_dao.GetAll();
        } catch (Exception exc) {
            SaleService.ShowError(exc);
            return false;
        }
        if (dataGridView1.SelectedRows.Count > 0) {
            // valitun rivin tiedot taulukkolistalta
            int vpid = Convert.ToInt32(dataGridView1.SelectedRows[0].Cells[0].Value);
            // The id from the hidden cell is looked up in the cached list; no match aborts with
            // false.
            foreach (Varastotapahtuma v in vtapahtuma_lista) {
                if (v.Varastotapa_id == vpid) {
                    vt = v;
                    break;
                }
            }
            if (vt == null) {
                return false;
            }
            // A counter-entry is not itself reversed, and a row is reversed once: a reversal is
            // found as in the statistics, by the same product, place, customer, visit, employee
            // and price with the opposite change.
            string vastakirjaus = Translator.Translate("VTapahtumalomake", "selite_vastakirjaus");
            if (String.Compare(vt.Selite, vastakirjaus) == 0) {
                return false;
            }
            foreach (Varastotapahtuma v in vtapahtuma_lista) {
                // Rows marked deleted (Poistettu 1) are skipped, so a deleted counter-entry does
                // not block a new one.
                if (v.Poistettu != 1 && v.Muutos == -vt.Muutos && v.Tuote_id == vt.Tuote_id && v.Toimipiste_id == vt.Toimipiste_id
                    && v.Asiakas_id == vt.Asiakas_id && v.Kaynti_id == vt.Kaynti_id && v.Tyontekija_id == vt.Tyontekija_id
                    && v.Hinta == vt.Hinta && String.Compare(v.Selite, vastakirjaus) == 0) {
                    return false;
                }
            }
            // toimipiste-olio
            toimipiste = ServiceFactory.annaToimipiste(vt.Toimipiste_id);
            if (toimipiste == null) {
                return false;
            }
            // tuote-olio:
            foreach (Tuote t in tuote_lista) {
                if (t.Tuote_id == vt.Tuote_id) {
                    tuote = t;
                    break;
                }
            }
            if (tuote == null) {
                return false;
            }
            // kaynti-olio, jotta tiedetään, oliko varastomuutos käynnistä:
            if ((vt.Kaynti_id != 0) && (vt.Kaynti_id != -1)) {
                foreach (Kaynti k in kaynti_lista) {
                    if (k.Kaynti_id == vt.Kaynti_id) {
                        kaynti = k;
                        break;
                    }
                }
            }
            // asiakas-olio
            if ((vt.Asiakas_id != 0) && (vt.Asiakas_id != -1)) {
                foreach (Asiakas a in asiakas_lista) {
                    if (a.Asiakas_id == vt.Asiakas_id) {
                        asiakas = a;
                        break;
                    }
                }
            }
            // haetaan työntekijä, jos Varastotapahtuma osoittaa yhteenkään
            if ((vt.Tyontekija_id != 0) && (vt.Tyontekija_id != -1)) {
                tyontekija = ServiceFactory.annaTyontekija(vt.Tyontekija_id);
                // A missing employee, or one whose own id is 0 or -1, is treated as no employee.
                if ((tyontekija != null) && ((tyontekija.Tyontekija_id == 0) || (tyontekija.Tyontekija_id == -1))) {
                    tyontekija = null;
                }
            }

            // tehdään vastakirjaus, selite rivin muutoksesta
            if (SaleService.RegisterSale(tuote, toimipiste, asiakas, kaynti, tyontekija, (-vt.Muutos), Translator.Translate("VTapahtumalomake", "selite_vastakirjaus"), vt.Hinta) == 0) {
                return true;
            }
        }
        // Also reached when no row is selected or RegisterSale returns non-zero.
        return false;
    }

    private void ButtonSuljePainettu(object sender, EventArgs e) {
        Close();
    }

    private void ButtonHaePainettu(object sender, EventArgs e) {
        haeTapahtumat();
    }

    private void Button_vastakClick(object sender, EventArgs e) {
        // With no selection the click is ignored silently, unlike a failed counter-entry, which
        // shows a message.
        if (dataGridView1.SelectedRows.Count == 0) {
            return;
        }
        MessageBoxEx msgb = ServiceFactory.CreateConfirmMessageBox();
        msgb.Caption = Translator.Translate("VTapahtumalomake", "vahvista_vastak_otsikko");
        msgb.Text = Translator.Translate("VTapahtumalomake", "vahvista_vastak");
        // Only the result "ei" cancels; any other result proceeds.
        if (msgb.Show() == "ei") {
            return;
        }
        if (teeVastakirjaus()) {
            // Reloading before rebuilding makes the new counter-entry appear in the grid and lets
            // the duplicate check on a later click see it. The rebuild uses the date range
            // currently in the pickers.
            haeTietokannasta();
            haeTapahtumat();
        } else {
            MessageBoxEx msgb2 = ServiceFactory.CreateMessageBox();
            msgb2.Caption = Translator.Translate("VTapahtumalomake", "vastak_epaonnistui_otsikko");
            msgb2.Text = Translator.Translate("VTapahtumalomake", "vastak_epaonnistui");
            msgb2.Show();
        }
    }

    /// <summary>
    /// Disposes the designer container only when disposing managed resources and it exists, then
    /// lets the base form release the rest.
    /// </summary>
    protected override void Dispose(bool disposing) {
        if (disposing && (components != null)) {
            components.Dispose();
        }
        base.Dispose(disposing);
    }

    /// <summary>
    /// Designer layout: the grid is read-only with single, full-row selection, so SelectedRows[0]
    /// is the one chosen row. The form and button texts set here are overwritten by paivitaTekstit
    /// in the constructor.
    /// </summary>
    private void InitializeComponent() {
        ComponentResourceManager resources = new ComponentResourceManager(typeof(StockTransactionsForm));
        this.dataGridView1 = new DataGridView();
        this.buttonSulje = new Button();
        this.labelHae = new Label();
        this.buttonHae = new Button();
        this.dateAlku = new DateTimePicker();
        this.label2 = new Label();
        this.dateLoppu = new DateTimePicker();
        this.button_vastak = new Button();
        ((ISupportInitialize)(this.dataGridView1)).BeginInit();
        this.SuspendLayout();
        //
        // dataGridView1
        //
        this.dataGridView1.AllowUserToAddRows = false;
        this.dataGridView1.AllowUserToDeleteRows = false;
        this.dataGridView1.AllowUserToResizeRows = false;
        this.dataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill;
        this.dataGridView1.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize;
        this.dataGridView1.Location = new Point(12, 12);
        this.dataGridView1.MultiSelect = false;
        this.dataGridView1.Name = "dataGridView1";
        this.dataGridView1.ReadOnly = true;
        this.dataGridView1.RowHeadersVisible = false;
        this.dataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
        this.dataGridView1.Size = new Size(908, 340);
        this.dataGridView1.TabIndex = 1;
        //
        // buttonSulje
        //
        this.buttonSulje.BackColor = Color.RoyalBlue;
        this.buttonSulje.Font = new Font("Tahoma", 9.75F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
        this.buttonSulje.Location = new Point(820, 366);
        this.buttonSulje.Name = "buttonSulje";
        this.buttonSulje.Size = new Size(100, 30);
        this.buttonSulje.TabIndex = 5;
        this.buttonSulje.Text = "sulje";
        this.buttonSulje.UseVisualStyleBackColor = false;
        this.buttonSulje.Click += new EventHandler(this.ButtonSuljePainettu);
        //
        // labelHae
        //
        this.labelHae.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
        this.labelHae.Location = new Point(12, 375);
        this.labelHae.Name = "labelHae";
        this.labelHae.Size = new Size(108, 23);
        this.labelHae.TabIndex = 2;
        this.labelHae.Text = "Hae aikavalilta:";
        //
        // buttonHae
        //
        this.buttonHae.BackColor = Color.Lime;
        this.buttonHae.Font = new Font("Tahoma", 9.75F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
        this.buttonHae.Location = new Point(518, 366);
        this.buttonHae.Name = "buttonHae";
        this.buttonHae.Size = new Size(100, 30);
        this.buttonHae.TabIndex = 4;
        this.buttonHae.Text = "hae";
        this.buttonHae.UseVisualStyleBackColor = false;
        this.buttonHae.Click += new EventHandler(this.ButtonHaePainettu);
        //
        // dateAlku
        //
        this.dateAlku.Location = new Point(126, 371);
        this.dateAlku.Name = "dateAlku";
        this.dateAlku.Size = new Size(170, 20);
        this.dateAlku.TabIndex = 2;
        //
        // label2
        //
        this.label2.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
        this.label2.Location = new Point(302, 375);
        this.label2.Name = "label2";
        this.label2.Size = new Size(15, 23);
        this.label2.TabIndex = 5;
        this.label2.Text = "-";
        this.label2.TextAlign = ContentAlignment.TopCenter;
        //
        // dateLoppu
        //
        this.dateLoppu.Location = new Point(323, 371);
        this.dateLoppu.Name = "dateLoppu";
        this.dateLoppu.Size = new Size(170, 20);
        this.dateLoppu.TabIndex = 3;
        //
        // button_vastak
        //
        this.button_vastak.BackColor = Color.Red;
        this.button_vastak.Font = new Font("Tahoma", 9.75F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
        this.button_vastak.Location = new Point(646, 366);
        this.button_vastak.Name = "button_vastak";
        this.button_vastak.Size = new Size(148, 30);
        this.button_vastak.TabIndex = 6;
        this.button_vastak.Text = "tee vastakirjaus";
        this.button_vastak.UseVisualStyleBackColor = false;
        this.button_vastak.Click += new EventHandler(this.Button_vastakClick);
        //
        // StockTransactionsForm
        //
        this.AutoScaleDimensions = new SizeF(6F, 13F);
        this.AutoScaleMode = AutoScaleMode.Font;
        this.ClientSize = new Size(932, 408);
        this.Controls.Add(this.button_vastak);
        this.Controls.Add(this.dateLoppu);
        this.Controls.Add(this.label2);
        this.Controls.Add(this.dateAlku);
        this.Controls.Add(this.buttonHae);
        this.Controls.Add(this.labelHae);
        this.Controls.Add(this.buttonSulje);
        this.Controls.Add(this.dataGridView1);
        this.FormBorderStyle = FormBorderStyle.FixedSingle;
        this.Icon = ((Icon)(resources.GetObject("$this.Icon")));
        this.MaximizeBox = false;
        this.MinimizeBox = false;
        this.Name = "VTapahtumalomake";
        this.StartPosition = FormStartPosition.Manual;
        this.Text = "5";
        ((ISupportInitialize)(this.dataGridView1)).EndInit();
        this.ResumeLayout(false);
    }
}
