/*
 * Edits one evaluation record (Arvio) for a customer form, copying the record's fields into the
 * controls on open and back into the record on save. The constructor fills the employee and group
 * combos from the lists passed in, loads the record into the controls, then picks a layout from
 * LicenseForm.BusinessGroup. Group 2 shows the first six texts in a tab control; other groups use
 * side-by-side text boxes with a narrow/wide toggle. Saving writes through an EvaluationDao only
 * when the source form has a customer; otherwise it only adjusts Tila. Deleting marks stored
 * records as Poistettu, and both save and delete refresh the source form's lists and close this
 * form.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Text;
using System.Windows.Forms;

using Utils;
using Utils.MessageBoxExLib;
using asiakashallinta;

public class EvaluationForm : BrivavikForm {

    /// <summary>
    /// Source form. Save and delete read its asiakas, add to or remove from its asiakasarviot list,
    /// and call its FillEvaluationLists.
    /// </summary>
    private CustomerForm          lahde;
    /// <summary>
    /// The record being edited. tiedotKentistaOlioon writes into this object directly, so the
    /// caller's instance changes too.
    /// </summary>
    private Arvio                 arvio;
    /// <summary>
    /// Same order as the items in combo_tyontekijat, so a combo index is also an index into this
    /// list. asiakasryhmat pairs with combo_asiakasryhmat the same way.
    /// </summary>
    private List<Tyontekija>      tyontekijat;
    private List<Asiakasryhma>    asiakasryhmat;
    /// <summary>
    /// The position of each box in this list is its bit in arvio.Luku1: index i maps to 1 &lt;&lt;
    /// i. check_luku1_1 is bit 0 (value 1) and check_luku1_11 is bit 10 (value 1024).
    /// </summary>
    private List<CheckBox>        checkbox_lista = new List<CheckBox>();

    private IContainer components;
    private TextBox text_tab_teksti6;
    private TextBox text_tab_teksti5;
    private TextBox text_tab_teksti4;
    private TextBox text_tab_teksti3;
    private TextBox text_tab_teksti2;
    private TextBox text_tab_teksti1;
    private Label label_tab_teksti6;
    private Label label_tab_teksti5;
    private Label label_tab_teksti4;
    private Label label_tab_teksti3;
    private Label label_tab_teksti2;
    private Label label_tab_teksti1;
    private TabPage tabPage6;
    private TabPage tabPage5;
    private TabPage tabPage4;
    private TabPage tabPage3;
    private TabPage tabPage2;
    private TabPage tabPage1;
    private TabControl tabControl1;
    private RadioButton radio_laaja;
    private RadioButton radio_suppea;
    private CheckBox check_salli_muokkaus;
    private Label label_teksti14;
    private Label label_teksti13;
    private Label label_teksti12;
    private Label label_teksti11;
    private Label label_teksti10;
    private Label label_teksti9;
    private Label label_teksti8;
    private Label label_teksti7;
    private Button button_poista;
    private Button button_tallenna;
    private Button button_sulje;
    private Label label_teksti6;
    private Label label_teksti5;
    private Label label_teksti4;
    private Label label_teksti3;
    private CheckBox check_luku1_1;
    private CheckBox check_luku1_2;
    private CheckBox check_luku1_3;
    private CheckBox check_luku1_4;
    private CheckBox check_luku1_5;
    private CheckBox check_luku1_6;
    private CheckBox check_luku1_7;
    private Label label_asiakasryhma;
    private Label label_tyontekija;
    private Label label_paivamaara;
    private CheckBox check_luku1_8;
    private CheckBox check_luku1_9;
    private CheckBox check_luku1_10;
    private TextBox text_teksti15;
    private CheckBox check_luku1_11;
    private Label label_luku1;
    private Label label_teksti2;
    private Label label_teksti1;
    private TextBox text_teksti14;
    private TextBox text_teksti13;
    private TextBox text_teksti12;
    private TextBox text_teksti11;
    private TextBox text_teksti10;
    private TextBox text_teksti9;
    private TextBox text_teksti8;
    private TextBox text_teksti7;
    private TextBox text_teksti6;
    private TextBox text_teksti5;
    private TextBox text_teksti4;
    private TextBox text_teksti3;
    private TextBox text_teksti2;
    private TextBox text_teksti1;
    private DateTimePicker dateTimePicker1;
    private ComboBox combo_asiakasryhmat;
    private ComboBox combo_tyontekijat;

    /// <summary>
    /// The order of steps matters. Controls must exist before texts are translated, the combos need
    /// their items before a record is selected, and the layout and edit flags are set last.
    /// </summary>
    public EvaluationForm(CustomerForm alomake, Arvio arv, List<Tyontekija> tekijat, List<Asiakasryhma> ryhmat) {

        lahde = alomake;
        arvio = arv; tyontekijat = tekijat; asiakasryhmat = ryhmat;

        // InitializeComponent creates every control, and paivitaTekstit then overwrites the
        // placeholder texts set by the designer.
        InitializeComponent();
        paivitaTekstit();

        // täytetään checkbox_lista
        checkbox_lista.Add(check_luku1_1);
        // Adding in this order fixes the bit layout shared by the load and save loops.
        checkbox_lista.Add(check_luku1_2);
        checkbox_lista.Add(check_luku1_3);
        checkbox_lista.Add(check_luku1_4);
        checkbox_lista.Add(check_luku1_5);
        checkbox_lista.Add(check_luku1_6);
        checkbox_lista.Add(check_luku1_7);
        checkbox_lista.Add(check_luku1_8);
        checkbox_lista.Add(check_luku1_9);
        checkbox_lista.Add(check_luku1_10);
        checkbox_lista.Add(check_luku1_11);
        
        // combo- ja radiokentät täytetään kunnolla
        if( tyontekijat.Count > 0 )
            foreach(Tyontekija t in tyontekijat) combo_tyontekijat.Items.Add(t.Etunimi + " " + t.Sukunimi);
        else
            combo_tyontekijat.Enabled = false;
        // An empty list leaves the combo disabled. salliMuokkaus checks the same Count, so the
        // combo is not re-enabled later.
        if( asiakasryhmat.Count > 0 )
            foreach(Asiakasryhma r in asiakasryhmat) combo_asiakasryhmat.Items.Add(r.Nimi);
        else
            combo_asiakasryhmat.Enabled = false;
            
        // Runs after the combos are filled, because it selects items by index and needs those
        // items to be present.
        tiedotOliostaKenttiin();
        
        // In group 2, boxes 1–4 are hidden because their texts live in the tab pages. The narrow
        // view hides boxes 5–15, so the tab control carries the content.
        if( LicenseForm.BusinessGroup == 2 ) { // TAB-näkymä
            radio_suppea.Checked = true;
            radio_suppea.Visible = false; radio_laaja.Visible = false;
            text_teksti1.Visible = false; text_teksti2.Visible = false; 
            text_teksti3.Visible = false; text_teksti4.Visible = false;
            label_teksti1.Visible = false; label_teksti2.Visible = false;
            label_teksti3.Visible = false; label_teksti4.Visible = false;
        }
        else if( LicenseForm.BusinessGroup == 0 ) { // editorinäkymän suppea näkymä
            // In group 0, the narrow view is forced and the toggle is hidden, so the wide view
            // cannot be reached.
            radio_suppea.Checked = true;
            radio_suppea.Visible = false; radio_laaja.Visible = false;
        }
        else if( arv.sisaltaaLisatietoa() ) {
            // Other groups open in the wide view only when the record reports extra information
            // through sisaltaaLisatietoa.
            radio_laaja.Checked = true;
        }
        else {
            // Both radios start unchecked, so setting one of them here raises its CheckedChanged
            // event, and that event runs vaihdaNakyma to apply the layout.
            radio_suppea.Checked = true;
        }
        
        // The tab control sits over the area used by boxes 1–4, so it is shown only in group 2.
        if( LicenseForm.BusinessGroup != 2 ) tabControl1.Visible = false; // piilotetaan TAB-kontrolli editorinäkymässä
        
        // Changing Checked from false raises CheckedChanged, which calls salliMuokkaus(true) and
        // enables editing. The Count checks there keep empty combos disabled.
        check_salli_muokkaus.Checked = true;
        
    }
    
    /// <summary>
    /// Looks up every caption through Translator under the "Arviolomake" section, keyed mostly by
    /// the control's own name.
    /// </summary>
    private void paivitaTekstit() {
        Text = Translator.Translate("Arviolomake", "otsikko");
        label_paivamaara.Text = Translator.Translate("Arviolomake", "label_paivamaara");
        label_tyontekija.Text = Translator.Translate("Arviolomake", "label_tyontekija");
        label_asiakasryhma.Text = Translator.Translate("Arviolomake", "label_asiakasryhma");
        check_salli_muokkaus.Text = Translator.Translate("Arviolomake", "check_salli_muokkaus");
        radio_suppea.Text = Translator.Translate("Arviolomake", "radio_suppea");
        radio_laaja.Text = Translator.Translate("Arviolomake", "radio_laaja");
        label_teksti1.Text = Translator.Translate("Arviolomake", "label_teksti1");
        label_teksti2.Text = Translator.Translate("Arviolomake", "label_teksti2");
        label_teksti3.Text = Translator.Translate("Arviolomake", "label_teksti3");
        label_teksti4.Text = Translator.Translate("Arviolomake", "label_teksti4");
        label_teksti5.Text = Translator.Translate("Arviolomake", "label_teksti5");
        label_teksti6.Text = Translator.Translate("Arviolomake", "label_teksti6");
        label_teksti7.Text = Translator.Translate("Arviolomake", "label_teksti7");
        label_teksti8.Text = Translator.Translate("Arviolomake", "label_teksti8");
        label_teksti9.Text = Translator.Translate("Arviolomake", "label_teksti9");
        label_teksti10.Text = Translator.Translate("Arviolomake", "label_teksti10");
        label_teksti11.Text = Translator.Translate("Arviolomake", "label_teksti11");
        label_teksti12.Text = Translator.Translate("Arviolomake", "label_teksti12");
        label_teksti13.Text = Translator.Translate("Arviolomake", "label_teksti13");
        label_teksti14.Text = Translator.Translate("Arviolomake", "label_teksti14");
        label_luku1.Text = Translator.Translate("Arviolomake", "label_luku1");
        check_luku1_1.Text = Translator.Translate("Arviolomake", "check_luku1_1");
        check_luku1_2.Text = Translator.Translate("Arviolomake", "check_luku1_2");
        check_luku1_3.Text = Translator.Translate("Arviolomake", "check_luku1_3");
        check_luku1_4.Text = Translator.Translate("Arviolomake", "check_luku1_4");
        check_luku1_5.Text = Translator.Translate("Arviolomake", "check_luku1_5");
        check_luku1_6.Text = Translator.Translate("Arviolomake", "check_luku1_6");
        check_luku1_7.Text = Translator.Translate("Arviolomake", "check_luku1_7");
        check_luku1_8.Text = Translator.Translate("Arviolomake", "check_luku1_8");
        check_luku1_9.Text = Translator.Translate("Arviolomake", "check_luku1_9");
        check_luku1_10.Text = Translator.Translate("Arviolomake", "check_luku1_10");
        check_luku1_11.Text = Translator.Translate("Arviolomake", "check_luku1_11");
        button_sulje.Text = Translator.Translate("Arviolomake", "button_sulje");
        button_poista.Text = Translator.Translate("Arviolomake", "button_poista");
        button_tallenna.Text = Translator.Translate("Arviolomake", "button_tallenna");
        
        // The tab labels reuse the label_teksti1–6 keys, so the tab view and the box view show the
        // same captions.
        label_tab_teksti1.Text = Translator.Translate("Arviolomake", "label_teksti1");
        label_tab_teksti2.Text = Translator.Translate("Arviolomake", "label_teksti2");
        label_tab_teksti3.Text = Translator.Translate("Arviolomake", "label_teksti3");
        label_tab_teksti4.Text = Translator.Translate("Arviolomake", "label_teksti4");
        label_tab_teksti5.Text = Translator.Translate("Arviolomake", "label_teksti5");
        label_tab_teksti6.Text = Translator.Translate("Arviolomake", "label_teksti6");
        
        tabPage1.Text = Translator.Translate("Arviolomake", "tab_teksti1");
        tabPage2.Text = Translator.Translate("Arviolomake", "tab_teksti2");
        tabPage3.Text = Translator.Translate("Arviolomake", "tab_teksti3");
        tabPage4.Text = Translator.Translate("Arviolomake", "tab_teksti4");
        tabPage5.Text = Translator.Translate("Arviolomake", "tab_teksti5");
        tabPage6.Text = Translator.Translate("Arviolomake", "tab_teksti6");
    }
    
    /// <summary>
    /// If no employee or group has the record's id, that combo is left with no selection.
    /// tiedotKentistaOlioon then keeps the record's existing id.
    /// </summary>
    private void tiedotOliostaKenttiin() {
    
        dateTimePicker1.Value = arvio.Paivamaara;
        for( int i = 0; i < tyontekijat.Count; i++ )
            if( tyontekijat[i].Tyontekija_id == arvio.Tyontekija_id )
                { combo_tyontekijat.SelectedIndex = i; break; }
        for( int i = 0; i < asiakasryhmat.Count; i++ )
            if( asiakasryhmat[i].Asiakasryhma_id == arvio.Asiakasryhma_id )
                { combo_asiakasryhmat.SelectedIndex = i; break; }

        // Teksti1–6 go only into the set of boxes used by the current business group.
        // tiedotKentistaOlioon reads back from the same set, so the other set is never used.
        if( LicenseForm.BusinessGroup != 2 ) {
            text_teksti1.Text = arvio.Teksti1;
            text_teksti2.Text = arvio.Teksti2;
            text_teksti3.Text = arvio.Teksti3;
            text_teksti4.Text = arvio.Teksti4;
            text_teksti5.Text = arvio.Teksti5;
            text_teksti6.Text = arvio.Teksti6;
        }
        else {
            text_tab_teksti1.Text = arvio.Teksti1;
            text_tab_teksti2.Text = arvio.Teksti2;
            text_tab_teksti3.Text = arvio.Teksti3;
            text_tab_teksti4.Text = arvio.Teksti4;
            text_tab_teksti5.Text = arvio.Teksti5;
            text_tab_teksti6.Text = arvio.Teksti6;
        }
        
        text_teksti7.Text = arvio.Teksti7;
        text_teksti8.Text = arvio.Teksti8;
        text_teksti9.Text = arvio.Teksti9;
        text_teksti10.Text = arvio.Teksti10;
        text_teksti11.Text = arvio.Teksti11;
        text_teksti12.Text = arvio.Teksti12;
        text_teksti13.Text = arvio.Teksti13;
        text_teksti14.Text = arvio.Teksti14;
        text_teksti15.Text = arvio.Teksti15;

        // Decodes bits 0–10 of Luku1. For example, Luku1 = 5 (binary 101) checks check_luku1_1 and
        // check_luku1_3. Higher bits are not shown.
        for( int i = 0; i < checkbox_lista.Count; i++ )
            checkbox_lista[i].Checked = ( arvio.Luku1 & ( 1 << i ) ) != 0;

    }
    
    /// <summary>
    /// Reverses tiedotOliostaKenttiin. All texts are trimmed, and a combo with no selection (-1)
    /// leaves the stored id unchanged.
    /// </summary>
    private void tiedotKentistaOlioon() {
    
        // muutokset
        arvio.Paivamaara = dateTimePicker1.Value;
        if( combo_tyontekijat.SelectedIndex >= 0 )
            arvio.Tyontekija_id = tyontekijat[combo_tyontekijat.SelectedIndex].Tyontekija_id;
        if( combo_asiakasryhmat.SelectedIndex >= 0 )
            arvio.Asiakasryhma_id = asiakasryhmat[combo_asiakasryhmat.SelectedIndex].Asiakasryhma_id;
        
        if( LicenseForm.BusinessGroup != 2 ) {
            arvio.Teksti1 = text_teksti1.Text.Trim();
            arvio.Teksti2 = text_teksti2.Text.Trim();
            arvio.Teksti3 = text_teksti3.Text.Trim();
            arvio.Teksti4 = text_teksti4.Text.Trim();
            arvio.Teksti5 = text_teksti5.Text.Trim();
            arvio.Teksti6 = text_teksti6.Text.Trim();
        }
        else {
            arvio.Teksti1 = text_tab_teksti1.Text.Trim();
            arvio.Teksti2 = text_tab_teksti2.Text.Trim();
            arvio.Teksti3 = text_tab_teksti3.Text.Trim();
            arvio.Teksti4 = text_tab_teksti4.Text.Trim();
            arvio.Teksti5 = text_tab_teksti5.Text.Trim();
            arvio.Teksti6 = text_tab_teksti6.Text.Trim();
        }
        
        arvio.Teksti7 = text_teksti7.Text.Trim();
        arvio.Teksti8 = text_teksti8.Text.Trim();
        arvio.Teksti9 = text_teksti9.Text.Trim();
        arvio.Teksti10 = text_teksti10.Text.Trim();
        arvio.Teksti11 = text_teksti11.Text.Trim();
        arvio.Teksti12 = text_teksti12.Text.Trim();
        arvio.Teksti13 = text_teksti13.Text.Trim();
        arvio.Teksti14 = text_teksti14.Text.Trim();
        arvio.Teksti15 = text_teksti15.Text.Trim();
        
        // Sets or clears only bits 0–10 and keeps any higher bits. For example, Luku1 = 2049 (2048
        // + 1) with only the second box checked becomes 2048 + 2 = 2050.
        for( int i = 0; i < checkbox_lista.Count; i++ )
            if( checkbox_lista[i].Checked ) arvio.Luku1 |= ( 1 << i ); else arvio.Luku1 &= ~( 1 << i );

    }
    
    /// <summary>
    /// Turns editing on or off. Text boxes become read-only rather than disabled, so their text can
    /// still be selected and scrolled. Save and delete are disabled along with the fields, while
    /// the close button stays active.
    /// </summary>
    private void salliMuokkaus( bool arvo ) {
    
        dateTimePicker1.Enabled = arvo;
        // An empty employee list keeps the combo disabled even when arvo is true, matching the
        // check in the constructor.
        combo_tyontekijat.Enabled = ( tyontekijat.Count != 0 ) ? arvo : false;
        combo_asiakasryhmat.Enabled = ( asiakasryhmat.Count != 0 ) ? arvo : false;
        text_teksti1.ReadOnly = ! arvo;
        text_teksti2.ReadOnly = ! arvo;
        text_teksti3.ReadOnly = ! arvo;
        text_teksti4.ReadOnly = ! arvo;
        text_teksti5.ReadOnly = ! arvo;
        text_teksti6.ReadOnly = ! arvo;
        text_teksti7.ReadOnly = ! arvo;
        text_teksti8.ReadOnly = ! arvo;
        text_teksti9.ReadOnly = ! arvo;
        text_teksti10.ReadOnly = ! arvo;
        text_teksti11.ReadOnly = ! arvo;
        text_teksti12.ReadOnly = ! arvo;
        text_teksti13.ReadOnly = ! arvo;
        text_teksti14.ReadOnly = ! arvo;
        text_teksti15.ReadOnly = ! arvo;
        check_luku1_1.Enabled = arvo;
        check_luku1_2.Enabled = arvo;
        check_luku1_3.Enabled = arvo;
        check_luku1_4.Enabled = arvo;
        check_luku1_5.Enabled = arvo;
        check_luku1_6.Enabled = arvo;
        check_luku1_7.Enabled = arvo;
        check_luku1_8.Enabled = arvo;
        check_luku1_9.Enabled = arvo;
        check_luku1_10.Enabled = arvo;
        check_luku1_11.Enabled = arvo;
        button_tallenna.Enabled = arvo;
        button_poista.Enabled = arvo;
        text_tab_teksti1.ReadOnly = ! arvo;
        text_tab_teksti2.ReadOnly = ! arvo;
        text_tab_teksti3.ReadOnly = ! arvo;
        text_tab_teksti4.ReadOnly = ! arvo;
        text_tab_teksti5.ReadOnly = ! arvo;
        text_tab_teksti6.ReadOnly = ! arvo;
        
    }
    
    /// <summary>
    /// The narrow view hides the right-hand columns (5–14), the checkbox block and text_teksti15.
    /// It then moves the buttons up and shrinks the form to 580×570; the wide view restores them at
    /// 1020×700. Boxes 1–4 are not touched here, so the hiding done for group 2 persists.
    /// </summary>
    private void vaihdaNakyma() {
        if( radio_suppea.Checked ) {
            label_luku1.Visible = false;
            check_luku1_1.Visible = false;
            check_luku1_2.Visible = false;
            check_luku1_3.Visible = false;
            check_luku1_4.Visible = false;
            check_luku1_5.Visible = false;
            check_luku1_6.Visible = false;
            check_luku1_7.Visible = false;
            check_luku1_8.Visible = false;
            check_luku1_9.Visible = false;
            check_luku1_10.Visible = false;
            check_luku1_11.Visible = false;
            label_teksti5.Visible = false;
            label_teksti6.Visible = false;
            label_teksti7.Visible = false;
            label_teksti8.Visible = false;
            label_teksti9.Visible = false;
            label_teksti10.Visible = false;
            label_teksti11.Visible = false;
            label_teksti12.Visible = false;
            label_teksti13.Visible = false;
            label_teksti14.Visible = false;
            text_teksti5.Visible = false;
            text_teksti6.Visible = false;
            text_teksti7.Visible = false;
            text_teksti8.Visible = false;
            text_teksti9.Visible = false;
            text_teksti10.Visible = false;
            text_teksti11.Visible = false;
            text_teksti12.Visible = false;
            text_teksti13.Visible = false;
            text_teksti14.Visible = false;
            text_teksti15.Visible = false;
            // These positions keep the three buttons in a row under box 4 inside the narrower
            // form.
            button_sulje.Location = new Point(458,496); 
            button_tallenna.Location = new Point(352,496); 
            button_poista.Location = new Point(246,496);
            Size = new Size(580,570);
        }
        else {
            label_luku1.Visible = true;
            check_luku1_1.Visible = true;
            check_luku1_2.Visible = true;
            check_luku1_3.Visible = true;
            check_luku1_4.Visible = true;
            check_luku1_5.Visible = true;
            check_luku1_6.Visible = true;
            check_luku1_7.Visible = true;
            check_luku1_8.Visible = true;
            check_luku1_9.Visible = true;
            check_luku1_10.Visible = true;
            check_luku1_11.Visible = true;
            label_teksti5.Visible = true;
            label_teksti6.Visible = true;
            label_teksti7.Visible = true;
            label_teksti8.Visible = true;
            label_teksti9.Visible = true;
            label_teksti10.Visible = true;
            label_teksti11.Visible = true;
            label_teksti12.Visible = true;
            label_teksti13.Visible = true;
            label_teksti14.Visible = true;
            text_teksti5.Visible = true;
            text_teksti6.Visible = true;
            text_teksti7.Visible = true;
            text_teksti8.Visible = true;
            text_teksti9.Visible = true;
            text_teksti10.Visible = true;
            text_teksti11.Visible = true;
            text_teksti12.Visible = true;
            text_teksti13.Visible = true;
            text_teksti14.Visible = true;
            text_teksti15.Visible = true;
            button_sulje.Location = new Point(905,626); 
            button_tallenna.Location = new Point(799,626); 
            button_poista.Location = new Point(693,626);
            Size = new Size(1020,700);
        }
    }
    
    /// <summary>
    /// Raised by the user and also once by the constructor's final Checked = true.
    /// </summary>
    void Check_salli_muokkausCheckedChanged(object sender, EventArgs e)
    {
    	salliMuokkaus( check_salli_muokkaus.Checked );
    }
    
    /// <summary>
    /// Both radio handlers call the same method. That method only reads radio_suppea.Checked, so
    /// whichever radio raises the event, the result depends on the final state.
    /// </summary>
    void Radio_suppeaCheckedChanged(object sender, EventArgs e)
    {
		vaihdaNakyma();    	
    }
    
    void Radio_laajaCheckedChanged(object sender, EventArgs e)
    {
    	vaihdaNakyma();
    }
    
    void Button_suljeClick(object sender, EventArgs e)
    {
        Close();
    }
    
    /// <summary>
    /// If Option5Enabled is on, only a record with Tila 2 can be saved. Any other state shows a
    /// message, and nothing is copied or closed.
    /// </summary>
    void Button_tallennaClick(object sender, EventArgs e)
    {
        if( arvio.Tila != 2 && LicenseForm.Option5Enabled ) {
            MessageBoxEx msg = ServiceFactory.CreateMessageBox();
            msg.Caption = Translator.Translate("Asiakaslomake","esta_muokkaus_otsikko");
            msg.Text = Translator.Translate("Asiakaslomake","esta_muokkaus");
            msg.Show();
        }
        else {
            tiedotKentistaOlioon();
            // Tila rules on save. With lahde.asiakas set, the evaluation is written (tallenna for
            // Tila 2, paivita otherwise) and Tila becomes 0. Without it, nothing is written: Tila
            // 0 becomes 1, and 1 and 2 stay as they are.
            if( lahde.asiakas != null ) {
                // The customer id is set from the source form before writing, so the record is
                // tied to the customer currently shown.
                arvio.Asiakas_id = lahde.asiakas.Asiakas_id;
                EvaluationDao asrh = ServiceFactory.CreateEvaluationDao();
                if( arvio.Tila == 2 )
                    asrh.tallenna( arvio );
                else
                    asrh.paivita( arvio );
                arvio.Tila = 0;
            }
            else if( arvio.Tila == 0 )
                arvio.Tila = 1;
            // Added only if absent, so saving a record that is already listed does not duplicate
            // it.
            if( lahde.asiakasarviot.IndexOf( arvio ) == -1 )
                lahde.asiakasarviot.Add( arvio );
            // Refreshes the source form's views before closing so they show the saved or added
            // record.
            lahde.FillEvaluationLists();
            Close();
        }
    }
    
    /// <summary>
    /// Asks for confirmation first, and the answer "ei" cancels. After that, the record is removed
    /// from the source list whatever its state.
    /// </summary>
    void Button_poistaClick(object sender, EventArgs e)
    {
        MessageBoxEx msg = ServiceFactory.CreateConfirmMessageBox();
        msg.Caption = Translator.Translate("Arviolomake","poisto_vahvistus_otsikko");
        msg.Text = Translator.Translate("Arviolomake","poisto_vahvistus");
        if( msg.Show() == "ei" ) {
            return;
        }
        // Tila 0 and 1 records are not removed from storage. They are marked Poistettu = 1 and
        // written with paivita. A Tila 2 record is only dropped from the in-memory list.
        if( arvio.Tila == 0 || arvio.Tila == 1 ) {
            arvio.Poistettu = 1;
            EvaluationDao asrh = ServiceFactory.CreateEvaluationDao();
            asrh.paivita( arvio );
        }
        if( lahde.asiakasarviot.IndexOf( arvio ) >= 0 )
            lahde.asiakasarviot.Remove( arvio );
        lahde.FillEvaluationLists();
        Close();
    }

    /// <summary>
    /// Releases the designer's component container before the base form disposes its controls.
    /// </summary>
    protected override void Dispose(bool disposing)
    {
        if (disposing && components != null) {
            components.Dispose();
        }
        base.Dispose(disposing);
    }

    /// <summary>
    /// Designer-style layout. Positions match the wide view and a client size of 1014×668;
    /// vaihdaNakyma later moves the buttons and resizes the form for the chosen view.
    /// </summary>
    private void InitializeComponent()
    {
        ComponentResourceManager resources = new ComponentResourceManager(typeof(EvaluationForm));
        this.combo_tyontekijat = new ComboBox();
        this.combo_asiakasryhmat = new ComboBox();
        this.dateTimePicker1 = new DateTimePicker();
        this.label_paivamaara = new Label();
        this.label_tyontekija = new Label();
        this.label_asiakasryhma = new Label();
        this.text_teksti1 = new TextBox();
        this.text_teksti2 = new TextBox();
        this.text_teksti3 = new TextBox();
        this.text_teksti4 = new TextBox();
        this.text_teksti5 = new TextBox();
        this.text_teksti6 = new TextBox();
        this.text_teksti7 = new TextBox();
        this.text_teksti8 = new TextBox();
        this.text_teksti9 = new TextBox();
        this.text_teksti10 = new TextBox();
        this.text_teksti11 = new TextBox();
        this.text_teksti12 = new TextBox();
        this.text_teksti13 = new TextBox();
        this.text_teksti14 = new TextBox();
        this.label_teksti1 = new Label();
        this.label_teksti2 = new Label();
        this.label_luku1 = new Label();
        this.check_luku1_11 = new CheckBox();
        this.text_teksti15 = new TextBox();
        this.check_luku1_10 = new CheckBox();
        this.check_luku1_9 = new CheckBox();
        this.check_luku1_8 = new CheckBox();
        this.check_luku1_7 = new CheckBox();
        this.check_luku1_6 = new CheckBox();
        this.check_luku1_5 = new CheckBox();
        this.check_luku1_4 = new CheckBox();
        this.check_luku1_3 = new CheckBox();
        this.check_luku1_2 = new CheckBox();
        this.check_luku1_1 = new CheckBox();
        this.label_teksti3 = new Label();
        this.label_teksti4 = new Label();
        this.label_teksti5 = new Label();
        this.label_teksti6 = new Label();
        this.button_sulje = new Button();
        this.button_tallenna = new Button();
        this.button_poista = new Button();
        this.label_teksti7 = new Label();
        this.label_teksti8 = new Label();
        this.label_teksti9 = new Label();
        this.label_teksti10 = new Label();
        this.label_teksti11 = new Label();
        this.label_teksti12 = new Label();
        this.label_teksti13 = new Label();
        this.label_teksti14 = new Label();
        this.check_salli_muokkaus = new CheckBox();
        this.radio_suppea = new RadioButton();
        this.radio_laaja = new RadioButton();
        this.tabControl1 = new TabControl();
        this.tabPage1 = new TabPage();
        this.text_tab_teksti1 = new TextBox();
        this.label_tab_teksti1 = new Label();
        this.tabPage2 = new TabPage();
        this.text_tab_teksti2 = new TextBox();
        this.label_tab_teksti2 = new Label();
        this.tabPage3 = new TabPage();
        this.text_tab_teksti3 = new TextBox();
        this.label_tab_teksti3 = new Label();
        this.tabPage4 = new TabPage();
        this.text_tab_teksti4 = new TextBox();
        this.label_tab_teksti4 = new Label();
        this.tabPage5 = new TabPage();
        this.text_tab_teksti5 = new TextBox();
        this.label_tab_teksti5 = new Label();
        this.tabPage6 = new TabPage();
        this.text_tab_teksti6 = new TextBox();
        this.label_tab_teksti6 = new Label();
        this.tabControl1.SuspendLayout();
        this.tabPage1.SuspendLayout();
        this.tabPage2.SuspendLayout();
        this.tabPage3.SuspendLayout();
        this.tabPage4.SuspendLayout();
        this.tabPage5.SuspendLayout();
        this.tabPage6.SuspendLayout();
        this.SuspendLayout();
        // 
        // combo_tyontekijat
        // 
        this.combo_tyontekijat.FormattingEnabled = true;
        this.combo_tyontekijat.Location = new Point(12, 38);
        this.combo_tyontekijat.Name = "combo_tyontekijat";
        this.combo_tyontekijat.Size = new Size(186, 21);
        this.combo_tyontekijat.TabIndex = 0;
        // 
        // combo_asiakasryhmat
        // 
        this.combo_asiakasryhmat.FormattingEnabled = true;
        this.combo_asiakasryhmat.Location = new Point(12, 65);
        this.combo_asiakasryhmat.Name = "combo_asiakasryhmat";
        this.combo_asiakasryhmat.Size = new Size(186, 21);
        this.combo_asiakasryhmat.TabIndex = 1;
        // 
        // dateTimePicker1
        // 
        this.dateTimePicker1.Location = new Point(12, 12);
        this.dateTimePicker1.Name = "dateTimePicker1";
        this.dateTimePicker1.Size = new Size(186, 20);
        this.dateTimePicker1.TabIndex = 2;
        // 
        // label_paivamaara
        // 
        this.label_paivamaara.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.label_paivamaara.Location = new Point(204, 11);
        this.label_paivamaara.Name = "label_paivamaara";
        this.label_paivamaara.Size = new Size(102, 23);
        this.label_paivamaara.TabIndex = 3;
        this.label_paivamaara.Text = "paivamaara";
        this.label_paivamaara.TextAlign = ContentAlignment.MiddleLeft;
        // 
        // label_tyontekija
        // 
        this.label_tyontekija.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.label_tyontekija.Location = new Point(205, 38);
        this.label_tyontekija.Name = "label_tyontekija";
        this.label_tyontekija.Size = new Size(101, 23);
        this.label_tyontekija.TabIndex = 4;
        this.label_tyontekija.Text = "tyontekija";
        this.label_tyontekija.TextAlign = ContentAlignment.MiddleLeft;
        // 
        // label_asiakasryhma
        // 
        this.label_asiakasryhma.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.label_asiakasryhma.Location = new Point(205, 63);
        this.label_asiakasryhma.Name = "label_asiakasryhma";
        this.label_asiakasryhma.Size = new Size(101, 23);
        this.label_asiakasryhma.TabIndex = 5;
        this.label_asiakasryhma.Text = "asiakasryhma";
        this.label_asiakasryhma.TextAlign = ContentAlignment.MiddleLeft;
        // 
        // text_teksti1
        // 
        this.text_teksti1.Location = new Point(12, 133);
        this.text_teksti1.Multiline = true;
        this.text_teksti1.Name = "text_teksti1";
        this.text_teksti1.ScrollBars = ScrollBars.Vertical;
        this.text_teksti1.Size = new Size(545, 70);
        this.text_teksti1.TabIndex = 6;
        // 
        // text_teksti2
        // 
        this.text_teksti2.Location = new Point(12, 225);
        this.text_teksti2.Multiline = true;
        this.text_teksti2.Name = "text_teksti2";
        this.text_teksti2.ScrollBars = ScrollBars.Vertical;
        this.text_teksti2.Size = new Size(545, 70);
        this.text_teksti2.TabIndex = 7;
        // 
        // text_teksti3
        // 
        this.text_teksti3.Location = new Point(12, 317);
        this.text_teksti3.Multiline = true;
        this.text_teksti3.Name = "text_teksti3";
        this.text_teksti3.ScrollBars = ScrollBars.Vertical;
        this.text_teksti3.Size = new Size(545, 70);
        this.text_teksti3.TabIndex = 8;
        // 
        // text_teksti4
        // 
        this.text_teksti4.Location = new Point(12, 409);
        this.text_teksti4.Multiline = true;
        this.text_teksti4.Name = "text_teksti4";
        this.text_teksti4.ScrollBars = ScrollBars.Vertical;
        this.text_teksti4.Size = new Size(545, 70);
        this.text_teksti4.TabIndex = 9;
        // 
        // text_teksti5
        // 
        this.text_teksti5.Location = new Point(579, 46);
        this.text_teksti5.Multiline = true;
        this.text_teksti5.Name = "text_teksti5";
        this.text_teksti5.ScrollBars = ScrollBars.Vertical;
        this.text_teksti5.Size = new Size(210, 84);
        this.text_teksti5.TabIndex = 10;
        // 
        // text_teksti6
        // 
        this.text_teksti6.Location = new Point(579, 182);
        this.text_teksti6.Multiline = true;
        this.text_teksti6.Name = "text_teksti6";
        this.text_teksti6.ScrollBars = ScrollBars.Vertical;
        this.text_teksti6.Size = new Size(210, 70);
        this.text_teksti6.TabIndex = 11;
        // 
        // text_teksti7
        // 
        this.text_teksti7.Location = new Point(579, 290);
        this.text_teksti7.MaxLength = 250;
        this.text_teksti7.Multiline = true;
        this.text_teksti7.Name = "text_teksti7";
        this.text_teksti7.ScrollBars = ScrollBars.Vertical;
        this.text_teksti7.Size = new Size(210, 84);
        this.text_teksti7.TabIndex = 12;
        // 
        // text_teksti8
        // 
        this.text_teksti8.Location = new Point(579, 411);
        this.text_teksti8.MaxLength = 250;
        this.text_teksti8.Multiline = true;
        this.text_teksti8.Name = "text_teksti8";
        this.text_teksti8.ScrollBars = ScrollBars.Vertical;
        this.text_teksti8.Size = new Size(210, 84);
        this.text_teksti8.TabIndex = 13;
        // 
        // text_teksti9
        // 
        this.text_teksti9.Location = new Point(579, 534);
        this.text_teksti9.MaxLength = 250;
        this.text_teksti9.Multiline = true;
        this.text_teksti9.Name = "text_teksti9";
        this.text_teksti9.ScrollBars = ScrollBars.Vertical;
        this.text_teksti9.Size = new Size(210, 84);
        this.text_teksti9.TabIndex = 14;
        // 
        // text_teksti10
        // 
        this.text_teksti10.Location = new Point(795, 46);
        this.text_teksti10.MaxLength = 250;
        this.text_teksti10.Multiline = true;
        this.text_teksti10.Name = "text_teksti10";
        this.text_teksti10.ScrollBars = ScrollBars.Vertical;
        this.text_teksti10.Size = new Size(210, 84);
        this.text_teksti10.TabIndex = 15;
        // 
        // text_teksti11
        // 
        this.text_teksti11.Location = new Point(795, 168);
        this.text_teksti11.MaxLength = 250;
        this.text_teksti11.Multiline = true;
        this.text_teksti11.Name = "text_teksti11";
        this.text_teksti11.ScrollBars = ScrollBars.Vertical;
        this.text_teksti11.Size = new Size(210, 84);
        this.text_teksti11.TabIndex = 16;
        // 
        // text_teksti12
        // 
        this.text_teksti12.Location = new Point(795, 290);
        this.text_teksti12.MaxLength = 250;
        this.text_teksti12.Multiline = true;
        this.text_teksti12.Name = "text_teksti12";
        this.text_teksti12.ScrollBars = ScrollBars.Vertical;
        this.text_teksti12.Size = new Size(210, 84);
        this.text_teksti12.TabIndex = 17;
        // 
        // text_teksti13
        // 
        this.text_teksti13.Location = new Point(795, 411);
        this.text_teksti13.MaxLength = 250;
        this.text_teksti13.Multiline = true;
        this.text_teksti13.Name = "text_teksti13";
        this.text_teksti13.ScrollBars = ScrollBars.Vertical;
        this.text_teksti13.Size = new Size(210, 84);
        this.text_teksti13.TabIndex = 18;
        // 
        // text_teksti14
        // 
        this.text_teksti14.Location = new Point(795, 534);
        this.text_teksti14.MaxLength = 250;
        this.text_teksti14.Multiline = true;
        this.text_teksti14.Name = "text_teksti14";
        this.text_teksti14.ScrollBars = ScrollBars.Vertical;
        this.text_teksti14.Size = new Size(210, 84);
        this.text_teksti14.TabIndex = 19;
        // 
        // label_teksti1
        // 
        this.label_teksti1.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.label_teksti1.Location = new Point(12, 114);
        this.label_teksti1.Name = "label_teksti1";
        this.label_teksti1.Size = new Size(426, 16);
        this.label_teksti1.TabIndex = 20;
        this.label_teksti1.Text = "teksti1";
        this.label_teksti1.TextAlign = ContentAlignment.MiddleLeft;
        // 
        // label_teksti2
        // 
        this.label_teksti2.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.label_teksti2.Location = new Point(12, 206);
        this.label_teksti2.Name = "label_teksti2";
        this.label_teksti2.Size = new Size(426, 16);
        this.label_teksti2.TabIndex = 21;
        this.label_teksti2.Text = "teksti2";
        this.label_teksti2.TextAlign = ContentAlignment.MiddleLeft;
        // 
        // label_luku1
        // 
        this.label_luku1.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.label_luku1.Location = new Point(12, 493);
        this.label_luku1.Name = "label_luku1";
        this.label_luku1.Size = new Size(426, 16);
        this.label_luku1.TabIndex = 22;
        this.label_luku1.Text = "luku1";
        this.label_luku1.TextAlign = ContentAlignment.MiddleLeft;
        // 
        // check_luku1_11
        // 
        this.check_luku1_11.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.check_luku1_11.Location = new Point(12, 637);
        this.check_luku1_11.Name = "check_luku1_11";
        this.check_luku1_11.Size = new Size(210, 18);
        this.check_luku1_11.TabIndex = 23;
        this.check_luku1_11.Text = "luku1_11";
        this.check_luku1_11.UseVisualStyleBackColor = true;
        // 
        // text_teksti15
        // 
        this.text_teksti15.Location = new Point(227, 636);
        this.text_teksti15.MaxLength = 250;
        this.text_teksti15.Name = "text_teksti15";
        this.text_teksti15.Size = new Size(211, 20);
        this.text_teksti15.TabIndex = 24;
        // 
        // check_luku1_10
        // 
        this.check_luku1_10.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.check_luku1_10.Location = new Point(227, 612);
        this.check_luku1_10.Name = "check_luku1_10";
        this.check_luku1_10.Size = new Size(211, 18);
        this.check_luku1_10.TabIndex = 25;
        this.check_luku1_10.Text = "luku1_10";
        this.check_luku1_10.UseVisualStyleBackColor = true;
        // 
        // check_luku1_9
        // 
        this.check_luku1_9.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.check_luku1_9.Location = new Point(12, 613);
        this.check_luku1_9.Name = "check_luku1_9";
        this.check_luku1_9.Size = new Size(210, 18);
        this.check_luku1_9.TabIndex = 26;
        this.check_luku1_9.Text = "luku1_9";
        this.check_luku1_9.UseVisualStyleBackColor = true;
        // 
        // check_luku1_8
        // 
        this.check_luku1_8.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.check_luku1_8.Location = new Point(227, 588);
        this.check_luku1_8.Name = "check_luku1_8";
        this.check_luku1_8.Size = new Size(211, 18);
        this.check_luku1_8.TabIndex = 27;
        this.check_luku1_8.Text = "luku1_8";
        this.check_luku1_8.UseVisualStyleBackColor = true;
        // 
        // check_luku1_7
        // 
        this.check_luku1_7.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.check_luku1_7.Location = new Point(12, 589);
        this.check_luku1_7.Name = "check_luku1_7";
        this.check_luku1_7.Size = new Size(210, 18);
        this.check_luku1_7.TabIndex = 28;
        this.check_luku1_7.Text = "luku1_7";
        this.check_luku1_7.UseVisualStyleBackColor = true;
        // 
        // check_luku1_6
        // 
        this.check_luku1_6.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.check_luku1_6.Location = new Point(227, 564);
        this.check_luku1_6.Name = "check_luku1_6";
        this.check_luku1_6.Size = new Size(211, 18);
        this.check_luku1_6.TabIndex = 29;
        this.check_luku1_6.Text = "luku1_6";
        this.check_luku1_6.UseVisualStyleBackColor = true;
        // 
        // check_luku1_5
        // 
        this.check_luku1_5.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.check_luku1_5.Location = new Point(12, 565);
        this.check_luku1_5.Name = "check_luku1_5";
        this.check_luku1_5.Size = new Size(210, 18);
        this.check_luku1_5.TabIndex = 30;
        this.check_luku1_5.Text = "luku1_5";
        this.check_luku1_5.UseVisualStyleBackColor = true;
        // 
        // check_luku1_4
        // 
        this.check_luku1_4.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.check_luku1_4.Location = new Point(227, 540);
        this.check_luku1_4.Name = "check_luku1_4";
        this.check_luku1_4.Size = new Size(211, 18);
        this.check_luku1_4.TabIndex = 31;
        this.check_luku1_4.Text = "luku1_4";
        this.check_luku1_4.UseVisualStyleBackColor = true;
        // 
        // check_luku1_3
        // 
        this.check_luku1_3.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.check_luku1_3.Location = new Point(12, 541);
        this.check_luku1_3.Name = "check_luku1_3";
        this.check_luku1_3.Size = new Size(210, 18);
        this.check_luku1_3.TabIndex = 32;
        this.check_luku1_3.Text = "luku1_3";
        this.check_luku1_3.UseVisualStyleBackColor = true;
        // 
        // check_luku1_2
        // 
        this.check_luku1_2.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.check_luku1_2.Location = new Point(228, 516);
        this.check_luku1_2.Name = "check_luku1_2";
        this.check_luku1_2.Size = new Size(210, 18);
        this.check_luku1_2.TabIndex = 33;
        this.check_luku1_2.Text = "luku1_2";
        this.check_luku1_2.UseVisualStyleBackColor = true;
        // 
        // check_luku1_1
        // 
        this.check_luku1_1.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.check_luku1_1.Location = new Point(12, 517);
        this.check_luku1_1.Name = "check_luku1_1";
        this.check_luku1_1.Size = new Size(210, 18);
        this.check_luku1_1.TabIndex = 34;
        this.check_luku1_1.Text = "luku1_1";
        this.check_luku1_1.UseVisualStyleBackColor = true;
        // 
        // label_teksti3
        // 
        this.label_teksti3.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.label_teksti3.Location = new Point(12, 298);
        this.label_teksti3.Name = "label_teksti3";
        this.label_teksti3.Size = new Size(426, 16);
        this.label_teksti3.TabIndex = 35;
        this.label_teksti3.Text = "teksti3";
        this.label_teksti3.TextAlign = ContentAlignment.MiddleLeft;
        // 
        // label_teksti4
        // 
        this.label_teksti4.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.label_teksti4.Location = new Point(12, 390);
        this.label_teksti4.Name = "label_teksti4";
        this.label_teksti4.Size = new Size(426, 16);
        this.label_teksti4.TabIndex = 36;
        this.label_teksti4.Text = "teksti4";
        this.label_teksti4.TextAlign = ContentAlignment.MiddleLeft;
        // 
        // label_teksti5
        // 
        this.label_teksti5.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.label_teksti5.Location = new Point(579, 11);
        this.label_teksti5.Name = "label_teksti5";
        this.label_teksti5.Size = new Size(210, 32);
        this.label_teksti5.TabIndex = 37;
        this.label_teksti5.Text = "teksti5";
        this.label_teksti5.TextAlign = ContentAlignment.BottomLeft;
        // 
        // label_teksti6
        // 
        this.label_teksti6.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.label_teksti6.Location = new Point(579, 131);
        this.label_teksti6.Name = "label_teksti6";
        this.label_teksti6.Size = new Size(210, 48);
        this.label_teksti6.TabIndex = 38;
        this.label_teksti6.Text = "teksti6";
        this.label_teksti6.TextAlign = ContentAlignment.BottomLeft;
        // 
        // button_sulje
        // 
        this.button_sulje.BackColor = Color.RoyalBlue;
        this.button_sulje.Font = new Font("Tahoma", 9.75F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.button_sulje.Location = new Point(905, 628);
        this.button_sulje.Name = "button_sulje";
        this.button_sulje.Size = new Size(100, 28);
        this.button_sulje.TabIndex = 39;
        this.button_sulje.Text = "sulje";
        this.button_sulje.UseVisualStyleBackColor = false;
        this.button_sulje.Click += new EventHandler(this.Button_suljeClick);
        // 
        // button_tallenna
        // 
        this.button_tallenna.BackColor = Color.Lime;
        this.button_tallenna.Font = new Font("Tahoma", 9.75F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.button_tallenna.Location = new Point(799, 628);
        this.button_tallenna.Name = "button_tallenna";
        this.button_tallenna.Size = new Size(100, 28);
        this.button_tallenna.TabIndex = 40;
        this.button_tallenna.Text = "tallenna";
        this.button_tallenna.UseVisualStyleBackColor = false;
        this.button_tallenna.Click += new EventHandler(this.Button_tallennaClick);
        // 
        // button_poista
        // 
        this.button_poista.BackColor = Color.Red;
        this.button_poista.Font = new Font("Tahoma", 9.75F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.button_poista.Location = new Point(693, 628);
        this.button_poista.Name = "button_poista";
        this.button_poista.Size = new Size(100, 28);
        this.button_poista.TabIndex = 41;
        this.button_poista.Text = "poista";
        this.button_poista.UseVisualStyleBackColor = false;
        this.button_poista.Click += new EventHandler(this.Button_poistaClick);
        // 
        // label_teksti7
        // 
        this.label_teksti7.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.label_teksti7.Location = new Point(579, 255);
        this.label_teksti7.Name = "label_teksti7";
        this.label_teksti7.Size = new Size(210, 32);
        this.label_teksti7.TabIndex = 42;
        this.label_teksti7.Text = "teksti7";
        this.label_teksti7.TextAlign = ContentAlignment.BottomLeft;
        // 
        // label_teksti8
        // 
        this.label_teksti8.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.label_teksti8.Location = new Point(579, 377);
        this.label_teksti8.Name = "label_teksti8";
        this.label_teksti8.Size = new Size(210, 32);
        this.label_teksti8.TabIndex = 43;
        this.label_teksti8.Text = "teksti8";
        this.label_teksti8.TextAlign = ContentAlignment.BottomLeft;
        // 
        // label_teksti9
        // 
        this.label_teksti9.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.label_teksti9.Location = new Point(579, 499);
        this.label_teksti9.Name = "label_teksti9";
        this.label_teksti9.Size = new Size(210, 32);
        this.label_teksti9.TabIndex = 44;
        this.label_teksti9.Text = "teksti9";
        this.label_teksti9.TextAlign = ContentAlignment.BottomLeft;
        // 
        // label_teksti10
        // 
        this.label_teksti10.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.label_teksti10.Location = new Point(795, 11);
        this.label_teksti10.Name = "label_teksti10";
        this.label_teksti10.Size = new Size(210, 32);
        this.label_teksti10.TabIndex = 45;
        this.label_teksti10.Text = "teksti10";
        this.label_teksti10.TextAlign = ContentAlignment.BottomLeft;
        // 
        // label_teksti11
        // 
        this.label_teksti11.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.label_teksti11.Location = new Point(795, 133);
        this.label_teksti11.Name = "label_teksti11";
        this.label_teksti11.Size = new Size(210, 32);
        this.label_teksti11.TabIndex = 46;
        this.label_teksti11.Text = "teksti11";
        this.label_teksti11.TextAlign = ContentAlignment.BottomLeft;
        // 
        // label_teksti12
        // 
        this.label_teksti12.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.label_teksti12.Location = new Point(795, 255);
        this.label_teksti12.Name = "label_teksti12";
        this.label_teksti12.Size = new Size(210, 32);
        this.label_teksti12.TabIndex = 47;
        this.label_teksti12.Text = "teksti12";
        this.label_teksti12.TextAlign = ContentAlignment.BottomLeft;
        // 
        // label_teksti13
        // 
        this.label_teksti13.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.label_teksti13.Location = new Point(795, 377);
        this.label_teksti13.Name = "label_teksti13";
        this.label_teksti13.Size = new Size(210, 32);
        this.label_teksti13.TabIndex = 48;
        this.label_teksti13.Text = "teksti13";
        this.label_teksti13.TextAlign = ContentAlignment.BottomLeft;
        // 
        // label_teksti14
        // 
        this.label_teksti14.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.label_teksti14.Location = new Point(795, 499);
        this.label_teksti14.Name = "label_teksti14";
        this.label_teksti14.Size = new Size(210, 32);
        this.label_teksti14.TabIndex = 49;
        this.label_teksti14.Text = "teksti14";
        this.label_teksti14.TextAlign = ContentAlignment.BottomLeft;
        // 
        // check_salli_muokkaus
        // 
        this.check_salli_muokkaus.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.check_salli_muokkaus.Location = new Point(312, 15);
        this.check_salli_muokkaus.Name = "check_salli_muokkaus";
        this.check_salli_muokkaus.Size = new Size(126, 16);
        this.check_salli_muokkaus.TabIndex = 50;
        this.check_salli_muokkaus.Text = "salli muokkaus";
        this.check_salli_muokkaus.UseVisualStyleBackColor = true;
        this.check_salli_muokkaus.CheckedChanged += new EventHandler(this.Check_salli_muokkausCheckedChanged);
        // 
        // radio_suppea
        // 
        this.radio_suppea.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.radio_suppea.Location = new Point(312, 41);
        this.radio_suppea.Name = "radio_suppea";
        this.radio_suppea.Size = new Size(126, 16);
        this.radio_suppea.TabIndex = 51;
        this.radio_suppea.Text = "suppea näkymä";
        this.radio_suppea.UseVisualStyleBackColor = true;
        this.radio_suppea.CheckedChanged += new EventHandler(this.Radio_suppeaCheckedChanged);
        // 
        // radio_laaja
        // 
        this.radio_laaja.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.radio_laaja.Location = new Point(312, 66);
        this.radio_laaja.Name = "radio_laaja";
        this.radio_laaja.Size = new Size(126, 16);
        this.radio_laaja.TabIndex = 52;
        this.radio_laaja.Text = "laaja näkymä";
        this.radio_laaja.UseVisualStyleBackColor = true;
        this.radio_laaja.CheckedChanged += new EventHandler(this.Radio_laajaCheckedChanged);
        // 
        // tabControl1
        // 
        this.tabControl1.Controls.Add(this.tabPage1);
        this.tabControl1.Controls.Add(this.tabPage2);
        this.tabControl1.Controls.Add(this.tabPage3);
        this.tabControl1.Controls.Add(this.tabPage4);
        this.tabControl1.Controls.Add(this.tabPage5);
        this.tabControl1.Controls.Add(this.tabPage6);
        this.tabControl1.Location = new Point(12, 92);
        this.tabControl1.Name = "tabControl1";
        this.tabControl1.SelectedIndex = 0;
        this.tabControl1.Size = new Size(555, 398);
        this.tabControl1.TabIndex = 53;
        // 
        // tabPage1
        // 
        this.tabPage1.BackColor = SystemColors.Control;
        this.tabPage1.Controls.Add(this.text_tab_teksti1);
        this.tabPage1.Controls.Add(this.label_tab_teksti1);
        this.tabPage1.Location = new Point(4, 22);
        this.tabPage1.Name = "tabPage1";
        this.tabPage1.Padding = new Padding(3);
        this.tabPage1.Size = new Size(547, 372);
        this.tabPage1.TabIndex = 0;
        this.tabPage1.Text = "tabPage1";
        // 
        // text_tab_teksti1
        // 
        this.text_tab_teksti1.Location = new Point(6, 29);
        this.text_tab_teksti1.Multiline = true;
        this.text_tab_teksti1.Name = "text_tab_teksti1";
        this.text_tab_teksti1.ScrollBars = ScrollBars.Vertical;
        this.text_tab_teksti1.Size = new Size(535, 336);
        this.text_tab_teksti1.TabIndex = 1;
        // 
        // label_tab_teksti1
        // 
        this.label_tab_teksti1.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.label_tab_teksti1.Location = new Point(6, 3);
        this.label_tab_teksti1.Name = "label_tab_teksti1";
        this.label_tab_teksti1.Size = new Size(535, 23);
        this.label_tab_teksti1.TabIndex = 0;
        this.label_tab_teksti1.Text = "teksti1";
        this.label_tab_teksti1.TextAlign = ContentAlignment.MiddleLeft;
        // 
        // tabPage2
        // 
        this.tabPage2.BackColor = SystemColors.Control;
        this.tabPage2.Controls.Add(this.text_tab_teksti2);
        this.tabPage2.Controls.Add(this.label_tab_teksti2);
        this.tabPage2.Location = new Point(4, 22);
        this.tabPage2.Name = "tabPage2";
        this.tabPage2.Padding = new Padding(3);
        this.tabPage2.Size = new Size(547, 372);
        this.tabPage2.TabIndex = 1;
        this.tabPage2.Text = "tabPage2";
        // 
        // text_tab_teksti2
        // 
        this.text_tab_teksti2.Location = new Point(6, 29);
        this.text_tab_teksti2.Multiline = true;
        this.text_tab_teksti2.Name = "text_tab_teksti2";
        this.text_tab_teksti2.ScrollBars = ScrollBars.Vertical;
        this.text_tab_teksti2.Size = new Size(535, 336);
        this.text_tab_teksti2.TabIndex = 1;
        // 
        // label_tab_teksti2
        // 
        this.label_tab_teksti2.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.label_tab_teksti2.Location = new Point(6, 3);
        this.label_tab_teksti2.Name = "label_tab_teksti2";
        this.label_tab_teksti2.Size = new Size(535, 23);
        this.label_tab_teksti2.TabIndex = 0;
        this.label_tab_teksti2.Text = "teksti2";
        this.label_tab_teksti2.TextAlign = ContentAlignment.MiddleLeft;
        // 
        // tabPage3
        // 
        this.tabPage3.BackColor = SystemColors.Control;
        this.tabPage3.Controls.Add(this.text_tab_teksti3);
        this.tabPage3.Controls.Add(this.label_tab_teksti3);
        this.tabPage3.Location = new Point(4, 22);
        this.tabPage3.Name = "tabPage3";
        this.tabPage3.Padding = new Padding(3);
        this.tabPage3.Size = new Size(547, 372);
        this.tabPage3.TabIndex = 2;
        this.tabPage3.Text = "tabPage3";
        // 
        // text_tab_teksti3
        // 
        this.text_tab_teksti3.Location = new Point(6, 29);
        this.text_tab_teksti3.Multiline = true;
        this.text_tab_teksti3.Name = "text_tab_teksti3";
        this.text_tab_teksti3.ScrollBars = ScrollBars.Vertical;
        this.text_tab_teksti3.Size = new Size(535, 336);
        this.text_tab_teksti3.TabIndex = 1;
        // 
        // label_tab_teksti3
        // 
        this.label_tab_teksti3.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.label_tab_teksti3.Location = new Point(6, 3);
        this.label_tab_teksti3.Name = "label_tab_teksti3";
        this.label_tab_teksti3.Size = new Size(535, 23);
        this.label_tab_teksti3.TabIndex = 0;
        this.label_tab_teksti3.Text = "teksti3";
        this.label_tab_teksti3.TextAlign = ContentAlignment.MiddleLeft;
        // 
        // tabPage4
        // 
        this.tabPage4.BackColor = SystemColors.Control;
        this.tabPage4.Controls.Add(this.text_tab_teksti4);
        this.tabPage4.Controls.Add(this.label_tab_teksti4);
        this.tabPage4.Location = new Point(4, 22);
        this.tabPage4.Name = "tabPage4";
        this.tabPage4.Padding = new Padding(3);
        this.tabPage4.Size = new Size(547, 372);
        this.tabPage4.TabIndex = 3;
        this.tabPage4.Text = "tabPage4";
        // 
        // text_tab_teksti4
        // 
        this.text_tab_teksti4.Location = new Point(6, 29);
        this.text_tab_teksti4.Multiline = true;
        this.text_tab_teksti4.Name = "text_tab_teksti4";
        this.text_tab_teksti4.ScrollBars = ScrollBars.Vertical;
        this.text_tab_teksti4.Size = new Size(535, 337);
        this.text_tab_teksti4.TabIndex = 1;
        // 
        // label_tab_teksti4
        // 
        this.label_tab_teksti4.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.label_tab_teksti4.Location = new Point(6, 3);
        this.label_tab_teksti4.Name = "label_tab_teksti4";
        this.label_tab_teksti4.Size = new Size(535, 23);
        this.label_tab_teksti4.TabIndex = 0;
        this.label_tab_teksti4.Text = "teksti4";
        this.label_tab_teksti4.TextAlign = ContentAlignment.MiddleLeft;
        // 
        // tabPage5
        // 
        this.tabPage5.BackColor = SystemColors.Control;
        this.tabPage5.Controls.Add(this.text_tab_teksti5);
        this.tabPage5.Controls.Add(this.label_tab_teksti5);
        this.tabPage5.Location = new Point(4, 22);
        this.tabPage5.Name = "tabPage5";
        this.tabPage5.Padding = new Padding(3);
        this.tabPage5.Size = new Size(547, 372);
        this.tabPage5.TabIndex = 4;
        this.tabPage5.Text = "tabPage5";
        // 
        // text_tab_teksti5
        // 
        this.text_tab_teksti5.Location = new Point(6, 29);
        this.text_tab_teksti5.Multiline = true;
        this.text_tab_teksti5.Name = "text_tab_teksti5";
        this.text_tab_teksti5.ScrollBars = ScrollBars.Vertical;
        this.text_tab_teksti5.Size = new Size(535, 337);
        this.text_tab_teksti5.TabIndex = 1;
        // 
        // label_tab_teksti5
        // 
        this.label_tab_teksti5.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.label_tab_teksti5.Location = new Point(6, 3);
        this.label_tab_teksti5.Name = "label_tab_teksti5";
        this.label_tab_teksti5.Size = new Size(535, 23);
        this.label_tab_teksti5.TabIndex = 0;
        this.label_tab_teksti5.Text = "teksti5";
        this.label_tab_teksti5.TextAlign = ContentAlignment.MiddleLeft;
        // 
        // tabPage6
        // 
        this.tabPage6.BackColor = SystemColors.Control;
        this.tabPage6.Controls.Add(this.text_tab_teksti6);
        this.tabPage6.Controls.Add(this.label_tab_teksti6);
        this.tabPage6.Location = new Point(4, 22);
        this.tabPage6.Name = "tabPage6";
        this.tabPage6.Padding = new Padding(3);
        this.tabPage6.Size = new Size(547, 372);
        this.tabPage6.TabIndex = 5;
        this.tabPage6.Text = "tabPage6";
        // 
        // text_tab_teksti6
        // 
        this.text_tab_teksti6.Location = new Point(6, 29);
        this.text_tab_teksti6.Multiline = true;
        this.text_tab_teksti6.Name = "text_tab_teksti6";
        this.text_tab_teksti6.ScrollBars = ScrollBars.Vertical;
        this.text_tab_teksti6.Size = new Size(535, 336);
        this.text_tab_teksti6.TabIndex = 1;
        // 
        // label_tab_teksti6
        // 
        this.label_tab_teksti6.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
        this.label_tab_teksti6.Location = new Point(6, 3);
        this.label_tab_teksti6.Name = "label_tab_teksti6";
        this.label_tab_teksti6.Size = new Size(535, 23);
        this.label_tab_teksti6.TabIndex = 0;
        this.label_tab_teksti6.Text = "teksti6";
        this.label_tab_teksti6.TextAlign = ContentAlignment.MiddleLeft;
        // 
        // EvaluationForm
        // 
        this.AutoScaleDimensions = new SizeF(6F, 13F);
        this.AutoScaleMode = AutoScaleMode.Font;
        this.ClientSize = new Size(1014, 668);
        this.Controls.Add(this.tabControl1);
        this.Controls.Add(this.radio_laaja);
        this.Controls.Add(this.radio_suppea);
        this.Controls.Add(this.check_salli_muokkaus);
        this.Controls.Add(this.label_teksti14);
        this.Controls.Add(this.label_teksti13);
        this.Controls.Add(this.label_teksti12);
        this.Controls.Add(this.label_teksti11);
        this.Controls.Add(this.label_teksti10);
        this.Controls.Add(this.label_teksti9);
        this.Controls.Add(this.label_teksti8);
        this.Controls.Add(this.label_teksti7);
        this.Controls.Add(this.button_poista);
        this.Controls.Add(this.button_tallenna);
        this.Controls.Add(this.button_sulje);
        this.Controls.Add(this.label_teksti6);
        this.Controls.Add(this.label_teksti5);
        this.Controls.Add(this.label_teksti4);
        this.Controls.Add(this.label_teksti3);
        this.Controls.Add(this.check_luku1_1);
        this.Controls.Add(this.check_luku1_2);
        this.Controls.Add(this.check_luku1_3);
        this.Controls.Add(this.check_luku1_4);
        this.Controls.Add(this.check_luku1_5);
        this.Controls.Add(this.check_luku1_6);
        this.Controls.Add(this.check_luku1_7);
        this.Controls.Add(this.check_luku1_8);
        this.Controls.Add(this.check_luku1_9);
        this.Controls.Add(this.check_luku1_10);
        this.Controls.Add(this.text_teksti15);
        this.Controls.Add(this.check_luku1_11);
        this.Controls.Add(this.label_luku1);
        this.Controls.Add(this.label_teksti2);
        this.Controls.Add(this.label_teksti1);
        this.Controls.Add(this.text_teksti14);
        this.Controls.Add(this.text_teksti13);
        this.Controls.Add(this.text_teksti12);
        this.Controls.Add(this.text_teksti11);
        this.Controls.Add(this.text_teksti10);
        this.Controls.Add(this.text_teksti9);
        this.Controls.Add(this.text_teksti8);
        this.Controls.Add(this.text_teksti7);
        this.Controls.Add(this.text_teksti6);
        this.Controls.Add(this.text_teksti5);
        this.Controls.Add(this.text_teksti4);
        this.Controls.Add(this.text_teksti3);
        this.Controls.Add(this.text_teksti2);
        this.Controls.Add(this.text_teksti1);
        this.Controls.Add(this.label_asiakasryhma);
        this.Controls.Add(this.label_tyontekija);
        this.Controls.Add(this.label_paivamaara);
        this.Controls.Add(this.dateTimePicker1);
        this.Controls.Add(this.combo_asiakasryhmat);
        this.Controls.Add(this.combo_tyontekijat);
        this.FormBorderStyle = FormBorderStyle.FixedSingle;
        this.Icon = (Icon)resources.GetObject("$this.Icon");
        this.MaximizeBox = false;
        this.MinimizeBox = false;
        this.Name = "Arviolomake";
        this.StartPosition = FormStartPosition.Manual;
        this.Text = "Arviolomake";
        this.tabControl1.ResumeLayout(false);
        this.tabPage1.ResumeLayout(false);
        this.tabPage1.PerformLayout();
        this.tabPage2.ResumeLayout(false);
        this.tabPage2.PerformLayout();
        this.tabPage3.ResumeLayout(false);
        this.tabPage3.PerformLayout();
        this.tabPage4.ResumeLayout(false);
        this.tabPage4.PerformLayout();
        this.tabPage5.ResumeLayout(false);
        this.tabPage5.PerformLayout();
        this.tabPage6.ResumeLayout(false);
        this.tabPage6.PerformLayout();
        this.ResumeLayout(false);
        this.PerformLayout();
    }

    /// <summary>
    /// log4net logger for this type.
    /// </summary>
    private static readonly log4net.ILog log = log4net.LogManager.GetLogger(typeof(EvaluationForm));

}
