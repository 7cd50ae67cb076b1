/*
 * Lets the user add, rename and soft-delete customer groups (Asiakasryhma) through
 * ICustomerGroupService. The constructor loads all groups, drops those whose Poistettu is 1, and
 * keeps the rest in lista, the in-memory copy that the listbox mirrors. Each handler writes
 * through the service first and only then changes lista and calls paivitaListboxi, so a thrown
 * exception leaves the list as it was. Listbox positions match lista indices, and the handlers
 * read the selected group as lista[listBox1.SelectedIndex].
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using NHibernate;
using asiakashallinta;

/// <summary>
/// Kuvaruutu asiakasryhmien hallintaan.
/// </summary>
public class AsiakasryhmaForm : BrivavikForm
{
	private static log4net.ILog log = log4net.LogManager.GetLogger(typeof(AsiakasryhmaForm));
	
	// Sisäiset muuttujat.
	private System.Collections.Generic.List<Asiakasryhma> lista;
	
	// Lomakkeen komponentit.
	private System.ComponentModel.IContainer components;
	private System.Windows.Forms.Button button_sulje;
	private System.Windows.Forms.Button button_tallenna;
	private System.Windows.Forms.Label label_nimi;
	private System.Windows.Forms.TextBox text_nimi;
	private System.Windows.Forms.Label label_lista;
	private System.Windows.Forms.ListBox listBox1;
	private System.Windows.Forms.Button button_lisaa;
	private System.Windows.Forms.Button button_poista;
	private System.Windows.Forms.GroupBox group_lisaa_poista;
	private System.Windows.Forms.Label label_otsikko;
	
	/// <summary>
	/// Uusi ikkuna.
	/// </summary>
	public AsiakasryhmaForm()
	{
		InitializeComponent();
		paivitaTekstit();
		
		// Asetetaan lista valmiiksi.
		try {
			// If loading fails, the error is shown and the form closes before lista is used; the
			// return also skips the filtering loop below.
			ICustomerGroupService asiakasryhmaTietokanta = ServiceFactory.GetCustomerGroupService();
			lista = asiakasryhmaTietokanta.annaKaikki();
		} catch (Exception ex) {
			Utils.MessageBoxExLib.MessageBoxEx box = ServiceFactory.CreateMessageBox();
			box.Caption = Translator.Translate("Yleiset", "virhe_otsikko");
			box.Text = Translator.Translate("Yleiset", "virhe_lyhyt") + "\n\n" + ex.Message;
			box.Show();
			Close();
			return;
		}
		// Index i advances only when an item is kept, because RemoveAt shifts the next item into
		// slot i. For [A deleted, B], A is removed at i=0, B moves to 0 and is kept, then i
		// becomes 1 and the loop ends.
		int i=0;
		while (i<lista.Count) {
			if (lista[i].Poistettu == 1)
				lista.RemoveAt(i);
			else
				i++;
		}
		paivitaListboxi();
		// Aluksi poista ja tallenna ovat pois käytöstä.
		button_poista.Enabled = false;
		button_tallenna.Enabled = false;
	}
	
	/// <summary>
	/// Asettaa ruudun tekstit.
	/// </summary>
	private void paivitaTekstit()
	{
		// Otetaan tekstit tietokannasta.
		this.Text = Translator.Translate("Asiakasryhmalomake", "form_otsikko");
		label_otsikko.Text = Translator.Translate("Asiakasryhmalomake", "label_otsikko");
		label_nimi.Text = Translator.Translate("Asiakasryhmalomake", "label_nimi");
		label_lista.Text = Translator.Translate("Asiakasryhmalomake", "label_lista");
		button_lisaa.Text = Translator.Translate("Asiakasryhmalomake", "button_lisaa");
		button_poista.Text = Translator.Translate("Asiakasryhmalomake", "button_poista");
		button_tallenna.Text = Translator.Translate("Asiakasryhmalomake", "button_tallenna");
		button_sulje.Text = Translator.Translate("Asiakasryhmalomake", "button_sulje");
		group_lisaa_poista.Text = Translator.Translate("Asiakasryhmalomake", "group_lisaa_poista");
	}
	
	/// <summary>
	/// Päivittää kaikki listaan perustuvat.
	/// </summary>
	private void paivitaListboxi()
	{
		// Päivitetään Listboxi.
		listBox1.Items.Clear();
		// Items are added in lista order, so listbox index n always names lista[n]. Clearing the
		// selection afterwards means the user picks again after every change.
		foreach (Asiakasryhma ar in lista)
			listBox1.Items.Add(ar.Nimi);

		// Asetetaan valinta takaisin ei-valittu.
		listBox1.SelectedIndex = -1;
	}

	// EVENTIT
	
	/// <summary>
	/// Painnetaan "lisää"
	/// </summary>
	private void Button_lisaaClick(object sender, EventArgs e)
	{
		// Trimming makes a name of only spaces count as empty, and stored names carry no outer
		// whitespace.
		string nimi = text_nimi.Text.Trim();
		// Tarkistetaan, että nimi on järkevä.
		if (nimi.Length == 0) {
			Utils.MessageBoxExLib.MessageBoxEx box = ServiceFactory.CreateMessageBox();
			box.Caption = Translator.Translate("Asiakasryhmalomake", "ei_nimea_otsikko");
			box.Text = Translator.Translate("Asiakasryhmalomake", "ei_nimea");
			box.Show();
			return;
		}
		
		// Tarkistetaan, että samaa nimeä ei ole jo.
		foreach (Asiakasryhma ar in lista)
			if (nimi == ar.Nimi) {
				// The comparison with existing names is exact and case-sensitive, so "Abc" and
				// "abc" are treated as different names.
				Utils.MessageBoxExLib.MessageBoxEx box = ServiceFactory.CreateMessageBox();
				box.Caption = Translator.Translate("Asiakasryhmalomake", "sama_nimi_otsikko");
				box.Text = Translator.Translate("Asiakasryhmalomake", "sama_nimi");
				box.Show();
				return;
			}
			
		// Lisätään ryhmä.
		try {
			Asiakasryhma ar_uusi = new Asiakasryhma();
			ar_uusi.Nimi = nimi;
			
			ICustomerGroupService asiakasryhmaTietokanta = ServiceFactory.GetCustomerGroupService();
			// The group is saved before it is added to lista, so if tallenna throws, the list, the
			// listbox and the typed name all stay unchanged.
			asiakasryhmaTietokanta.tallenna(ar_uusi);
			
			// Jos se menee niin menee, muutetaan GUI-kuvasto.
			text_nimi.Text = "";
			lista.Add(ar_uusi);
			paivitaListboxi();
			
		} catch (Exception ex) {
			// Errors are logged and shown in a modal Huomiolomake, and the form stays open.
			log.Error(ex.ToString());
			Huomiolomake huomioikkuna = new Huomiolomake(ex);
			huomioikkuna.ShowDialog();
		}
	}
	
	/// <summary>
	/// Painetaan "poista"
	/// </summary>
	private void Button_poistaClick(object sender, EventArgs e)
	{
		if (listBox1.SelectedIndex == -1)
			return;
		// The selected index is valid here because the -1 case returned above and the listbox
		// mirrors lista.
		Asiakasryhma ar = lista[listBox1.SelectedIndex];
		
		// Kysytään jatkovarmistus.
		Utils.MessageBoxExLib.MessageBoxEx box = ServiceFactory.CreateConfirmMessageBox();
		box.Caption = Translator.Translate("Asiakasryhmalomake", "poisto_vahvistus_otsikko");
		box.Text = Translator.Translate("Asiakasryhmalomake", "poisto_vahvistus") + ar.Nimi + "?";
		// Answering "ei" cancels the delete; any other result continues to it.
		if (box.Show() == "ei")
			return;
		
		// Muussa tapauksessa poistetaan ryhmä.
		try {
			// Deletion is soft: the group is marked with Poistettu = 1 and updated, which is the
			// same flag the constructor filters on when the form opens again.
			ar.Poistettu = 1;
			ICustomerGroupService asiakasryhmaTietokanta = ServiceFactory.GetCustomerGroupService();
			asiakasryhmaTietokanta.paivita(ar);
			lista.Remove(ar);
			paivitaListboxi();
			
		} catch (Exception ex) {
			log.Error(ex.ToString());
			Huomiolomake huomioikkuna = new Huomiolomake(ex);
			huomioikkuna.ShowDialog();
		}
	}
	
	/// <summary>
	/// Painetaan "tallenna"
	/// </summary>
	private void Button_tallennaClick(object sender, EventArgs e)
	{
		// Jos jotain on valittuna.
		if (listBox1.SelectedIndex == -1)
			return;
			
		// This is the same empty-name check as in Button_lisaaClick; the selected group is then
		// renamed in place.
		string nimi = text_nimi.Text.Trim();
		// Tarkistetaan, että nimi on järkevä.
		if (nimi.Length == 0) {
			Utils.MessageBoxExLib.MessageBoxEx box = ServiceFactory.CreateMessageBox();
			box.Caption = Translator.Translate("Asiakasryhmalomake", "ei_nimea_otsikko");
			box.Text = Translator.Translate("Asiakasryhmalomake", "ei_nimea");
			box.Show();
			return;
		}
		try {
			
			// Ryhmä kohdillaan.
			Asiakasryhma ar = lista[listBox1.SelectedIndex];
			// The object in lista is changed before paivita, so the listbox shows the new name
			// once the refresh runs.
			ar.Nimi = nimi;
			ICustomerGroupService asiakasryhmaTietokanta = ServiceFactory.GetCustomerGroupService();
			asiakasryhmaTietokanta.paivita(ar);
			// Jos ei heitä niin muutetaan ui.
			paivitaListboxi();
			
		} catch (Exception ex) {
			log.Error(ex.ToString());
			Huomiolomake huomioikkuna = new Huomiolomake(ex);
			huomioikkuna.ShowDialog();
		}
	}
	
	/// <summary>
	/// Vaihdetaan listboxissa valinta.
	/// </summary>
	private void ListBox1SelectedIndexChanged(object sender, EventArgs e)
	{
		// A selection copies the group's name into text_nimi for editing and enables tallenna and
		// poista; an index of -1 disables both.
		if (listBox1.SelectedIndex >= 0) {
			text_nimi.Text = lista[listBox1.SelectedIndex].Nimi;
			button_tallenna.Enabled = true;
			button_poista.Enabled = true;
		}
		else {
			button_tallenna.Enabled = false;
			button_poista.Enabled = false;
		}
	}
	
	/// <summary>
	/// Painetaan "sulje"
	/// </summary>
	void Button_suljeClick(object sender, EventArgs e)
	{
		this.Close();
	}
	
	/// <summary>
	/// Vapauttaa resurssit.
	/// </summary>
	protected override void Dispose(bool disposing)
	{
		// components is disposed only when it has been created; base.Dispose runs in both cases.
		if (disposing && components != null) {
			components.Dispose();
		}
		base.Dispose(disposing);
	}
	
	/// <summary>
	/// Lomakkeen komponenttien alustus.
	/// </summary>
	private void InitializeComponent()
	{
		System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(AsiakasryhmaForm));
		this.label_otsikko = new System.Windows.Forms.Label();
		this.group_lisaa_poista = new System.Windows.Forms.GroupBox();
		this.button_tallenna = new System.Windows.Forms.Button();
		this.button_poista = new System.Windows.Forms.Button();
		this.button_lisaa = new System.Windows.Forms.Button();
		this.listBox1 = new System.Windows.Forms.ListBox();
		this.label_lista = new System.Windows.Forms.Label();
		this.text_nimi = new System.Windows.Forms.TextBox();
		this.label_nimi = new System.Windows.Forms.Label();
		this.button_sulje = new System.Windows.Forms.Button();
		this.group_lisaa_poista.SuspendLayout();
		this.SuspendLayout();
		// 
		// label_otsikko
		// 
		this.label_otsikko.Font = new System.Drawing.Font("Tahoma", 11.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.label_otsikko.Location = new System.Drawing.Point(12, 9);
		this.label_otsikko.Name = "label_otsikko";
		this.label_otsikko.Size = new System.Drawing.Size(268, 23);
		this.label_otsikko.TabIndex = 0;
		this.label_otsikko.Text = "otsikko";
		this.label_otsikko.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
		// 
		// group_lisaa_poista
		// 
		this.group_lisaa_poista.BackColor = System.Drawing.Color.Lavender;
		this.group_lisaa_poista.Controls.Add(this.button_tallenna);
		this.group_lisaa_poista.Controls.Add(this.button_poista);
		this.group_lisaa_poista.Controls.Add(this.button_lisaa);
		this.group_lisaa_poista.Controls.Add(this.listBox1);
		this.group_lisaa_poista.Controls.Add(this.label_lista);
		this.group_lisaa_poista.Controls.Add(this.text_nimi);
		this.group_lisaa_poista.Controls.Add(this.label_nimi);
		this.group_lisaa_poista.Location = new System.Drawing.Point(12, 35);
		this.group_lisaa_poista.Name = "group_lisaa_poista";
		this.group_lisaa_poista.Size = new System.Drawing.Size(268, 262);
		this.group_lisaa_poista.TabIndex = 1;
		this.group_lisaa_poista.TabStop = false;
		this.group_lisaa_poista.Text = "lisaa ja poista";
		// 
		// button_tallenna
		// 
		this.button_tallenna.BackColor = System.Drawing.Color.Lime;
		this.button_tallenna.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.button_tallenna.Location = new System.Drawing.Point(187, 50);
		this.button_tallenna.Name = "button_tallenna";
		this.button_tallenna.Size = new System.Drawing.Size(75, 23);
		this.button_tallenna.TabIndex = 6;
		this.button_tallenna.Text = "tallenna";
		this.button_tallenna.UseVisualStyleBackColor = false;
		this.button_tallenna.Click += new System.EventHandler(this.Button_tallennaClick);
		// 
		// button_poista
		// 
		this.button_poista.BackColor = System.Drawing.Color.Red;
		this.button_poista.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.button_poista.Location = new System.Drawing.Point(187, 80);
		this.button_poista.Name = "button_poista";
		this.button_poista.Size = new System.Drawing.Size(75, 23);
		this.button_poista.TabIndex = 5;
		this.button_poista.Text = "poista";
		this.button_poista.UseVisualStyleBackColor = false;
		this.button_poista.Click += new System.EventHandler(this.Button_poistaClick);
		// 
		// button_lisaa
		// 
		this.button_lisaa.BackColor = System.Drawing.Color.Yellow;
		this.button_lisaa.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.button_lisaa.Location = new System.Drawing.Point(187, 20);
		this.button_lisaa.Name = "button_lisaa";
		this.button_lisaa.Size = new System.Drawing.Size(75, 23);
		this.button_lisaa.TabIndex = 4;
		this.button_lisaa.Text = "lisää";
		this.button_lisaa.UseVisualStyleBackColor = false;
		this.button_lisaa.Click += new System.EventHandler(this.Button_lisaaClick);
		// 
		// listBox1
		// 
		this.listBox1.FormattingEnabled = true;
		this.listBox1.Location = new System.Drawing.Point(6, 109);
		this.listBox1.Name = "listBox1";
		this.listBox1.Size = new System.Drawing.Size(256, 147);
		this.listBox1.TabIndex = 3;
		this.listBox1.SelectedIndexChanged += new System.EventHandler(this.ListBox1SelectedIndexChanged);
		// 
		// label_lista
		// 
		this.label_lista.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.label_lista.Location = new System.Drawing.Point(6, 83);
		this.label_lista.Name = "label_lista";
		this.label_lista.Size = new System.Drawing.Size(175, 23);
		this.label_lista.TabIndex = 2;
		this.label_lista.Text = "lista";
		this.label_lista.TextAlign = System.Drawing.ContentAlignment.BottomLeft;
		// 
		// text_nimi
		// 
		this.text_nimi.Location = new System.Drawing.Point(6, 42);
		this.text_nimi.Name = "text_nimi";
		this.text_nimi.Size = new System.Drawing.Size(175, 20);
		this.text_nimi.TabIndex = 1;
		// 
		// label_nimi
		// 
		this.label_nimi.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.label_nimi.Location = new System.Drawing.Point(6, 16);
		this.label_nimi.Name = "label_nimi";
		this.label_nimi.Size = new System.Drawing.Size(175, 23);
		this.label_nimi.TabIndex = 0;
		this.label_nimi.Text = "nimi";
		this.label_nimi.TextAlign = System.Drawing.ContentAlignment.BottomLeft;
		// 
		// button_sulje
		// 
		this.button_sulje.BackColor = System.Drawing.Color.RoyalBlue;
		this.button_sulje.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.button_sulje.Location = new System.Drawing.Point(205, 303);
		this.button_sulje.Name = "button_sulje";
		this.button_sulje.Size = new System.Drawing.Size(75, 23);
		this.button_sulje.TabIndex = 2;
		this.button_sulje.Text = "sulje";
		this.button_sulje.UseVisualStyleBackColor = false;
		this.button_sulje.Click += new System.EventHandler(this.Button_suljeClick);
		// 
		// AsiakasryhmaForm
		// 
		this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
		this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
		this.ClientSize = new System.Drawing.Size(292, 338);
		this.Controls.Add(this.button_sulje);
		this.Controls.Add(this.group_lisaa_poista);
		this.Controls.Add(this.label_otsikko);
		this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
		this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
		this.MaximizeBox = false;
		this.MinimizeBox = false;
		this.Name = "Asiakasryhmalomake";
		this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
		this.Text = "Asiakasryhmalomake";
		this.group_lisaa_poista.ResumeLayout(false);
		this.group_lisaa_poista.PerformLayout();
		this.ResumeLayout(false);
	}
}
