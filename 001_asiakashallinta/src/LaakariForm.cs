/*
 * Creates or edits a doctor (Laakari) and passes the saved result to the DispatchForm that opened
 * it. The one-argument constructor leaves laakari null, which Button_tallennaClick treats as
 * adding. The two-argument constructor fills the fields from an existing doctor, which makes a
 * save an update. After saving through IDoctorService, the form calls AddDoctor or UpdateDoctor on
 * the dispatch form and closes.
 */
using System;
using System.Windows.Forms;
using NHibernate;
using asiakashallinta;

/// <summary>
/// Lomake lääkärin lisäämistä/muuttamista varten.
/// </summary>
public class LaakariForm : BrivavikForm
{
	private static log4net.ILog log = log4net.LogManager.GetLogger(typeof(LaakariForm));
	
	// Alustusten sisällöt.
	private void yhteisetAlustukset()
	{
		// Both constructors call this first, so the controls exist before paivitaTekstit sets
		// their texts and before any fields are filled.
		InitializeComponent();
		paivitaTekstit();
	}
	
	// Valmiiksi.
	private DispatchForm lahetel;
	private Laakari laakari;
	
	// Lomakkeen komponentit.
	private System.ComponentModel.IContainer components;
	private System.Windows.Forms.Button button_sulje;
	private System.Windows.Forms.Button button_tallenna;
	private System.Windows.Forms.Label label_sv_numero;
	private System.Windows.Forms.Label label_puhelin;
	private System.Windows.Forms.Label label_nimi;
	private System.Windows.Forms.TextBox text_sv_numero;
	private System.Windows.Forms.TextBox text_puhelin;
	private System.Windows.Forms.TextBox text_nimi;
	
	/// <summary>
	/// Uusi lomake.
	/// </summary>
	/// <param name="lahetelom">Lähetelomake, jolle tallennettu lääkäri välitetään.</param>
	public LaakariForm(DispatchForm lahetelom)
	{	
		yhteisetAlustukset();
		lahetel = lahetelom;
	}
	
	/// <summary>
	/// Valmiiksi täytetty lääkärilomake.
	/// </summary>
	public LaakariForm(DispatchForm lahetelom, Laakari vanha)
	{
		yhteisetAlustukset();
		lahetel = lahetelom;
		laakari = vanha;
		// Ja täytetään kohdalleen.
		text_nimi.Text = laakari.Nimi;
		text_puhelin.Text = laakari.Puhelin;
		text_sv_numero.Text = laakari.Sv_numero;
	}
	
	/// <summary>
	/// Päivittää tekstit.
	/// </summary>
	private void paivitaTekstit()
	{
		// Päivitetään tekstit.
		this.Text = Translator.Translate("Laakarilomake", "form_otsikko");
		label_nimi.Text = Translator.Translate("Laakarilomake", "label_nimi");
		label_puhelin.Text = Translator.Translate("Laakarilomake", "label_puhelin");
		label_sv_numero.Text = Translator.Translate("Laakarilomake", "label_sv_numero");
		button_sulje.Text = Translator.Translate("Laakarilomake", "button_sulje");
		button_tallenna.Text = Translator.Translate("Laakarilomake", "button_tallenna");
	}
	
	// TAPAHTUMANKÄSITTELYT
	
	/// <summary>
	/// Painetaan tallenna.
	/// </summary>
	private void Button_tallennaClick(object sender, EventArgs e)
	{
		try {
			// Jos ollaan lisäämässä aivan uutta, eikä muokkaamassa, niin luodaan ensin se.
			bool lisays = false;
			// A null laakari is the only sign of add mode; after this block it holds the new
			// object.
			if (laakari == null) {
				laakari = new Laakari();
				lisays = true;
			}
			
			// Asetetaan sisällöt kohdillaan.
			laakari.Nimi = text_nimi.Text;
			laakari.Puhelin = text_puhelin.Text;
			laakari.Sv_numero = text_sv_numero.Text;
			
			// Se tallennetaan jo.
			IDoctorService laakariTietokanta = ServiceFactory.GetDoctorService();
			
			// The service write comes before the dispatch form is told, so a failed save skips
			// AddDoctor or UpdateDoctor.
			if (lisays) {
				laakariTietokanta.tallenna(laakari);
				lahetel.AddDoctor(laakari);
			}
			else {
				laakariTietokanta.paivita(laakari);
				lahetel.UpdateDoctor(laakari);
			}
			
		} catch (Exception ex) {
            log.Error(ex.ToString());
            Huomiolomake huomioikkuna = new Huomiolomake(ex);
            huomioikkuna.ShowDialog();
		}
		// Close runs after the try block, so the form closes whether the save succeeded or its
		// error was shown.
		Close();
	}
	
	/// <summary>
	/// Painetaan sulje.
	/// </summary>
	private void Button_suljeClick(object sender, EventArgs e)
	{
		Close();
	}
	
	/// <summary>
	/// Vapauttaa resurssit.
	/// </summary>
	protected override void Dispose(bool disposing)
	{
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
		System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(LaakariForm));
		this.text_nimi = new System.Windows.Forms.TextBox();
		this.text_puhelin = new System.Windows.Forms.TextBox();
		this.text_sv_numero = new System.Windows.Forms.TextBox();
		this.label_nimi = new System.Windows.Forms.Label();
		this.label_puhelin = new System.Windows.Forms.Label();
		this.label_sv_numero = new System.Windows.Forms.Label();
		this.button_tallenna = new System.Windows.Forms.Button();
		this.button_sulje = new System.Windows.Forms.Button();
		this.SuspendLayout();
		// 
		// text_nimi
		// 
		this.text_nimi.Location = new System.Drawing.Point(26, 45);
		this.text_nimi.Name = "text_nimi";
		this.text_nimi.Size = new System.Drawing.Size(222, 20);
		this.text_nimi.TabIndex = 0;
		// 
		// text_puhelin
		// 
		this.text_puhelin.Location = new System.Drawing.Point(26, 105);
		this.text_puhelin.Name = "text_puhelin";
		this.text_puhelin.Size = new System.Drawing.Size(222, 20);
		this.text_puhelin.TabIndex = 1;
		// 
		// text_sv_numero
		// 
		this.text_sv_numero.Location = new System.Drawing.Point(26, 168);
		this.text_sv_numero.Name = "text_sv_numero";
		this.text_sv_numero.Size = new System.Drawing.Size(222, 20);
		this.text_sv_numero.TabIndex = 2;
		// 
		// label_nimi
		// 
		this.label_nimi.Location = new System.Drawing.Point(26, 19);
		this.label_nimi.Name = "label_nimi";
		this.label_nimi.Size = new System.Drawing.Size(100, 23);
		this.label_nimi.TabIndex = 3;
		this.label_nimi.Text = "nimi";
		this.label_nimi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
		// 
		// label_puhelin
		// 
		this.label_puhelin.Location = new System.Drawing.Point(26, 79);
		this.label_puhelin.Name = "label_puhelin";
		this.label_puhelin.Size = new System.Drawing.Size(100, 23);
		this.label_puhelin.TabIndex = 4;
		this.label_puhelin.Text = "puhelin";
		this.label_puhelin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
		// 
		// label_sv_numero
		// 
		this.label_sv_numero.Location = new System.Drawing.Point(26, 142);
		this.label_sv_numero.Name = "label_sv_numero";
		this.label_sv_numero.Size = new System.Drawing.Size(100, 23);
		this.label_sv_numero.TabIndex = 5;
		this.label_sv_numero.Text = "sv_numero";
		this.label_sv_numero.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
		// 
		// button_tallenna
		// 
		this.button_tallenna.BackColor = System.Drawing.Color.Lime;
		this.button_tallenna.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.button_tallenna.Location = new System.Drawing.Point(26, 213);
		this.button_tallenna.Name = "button_tallenna";
		this.button_tallenna.Size = new System.Drawing.Size(100, 37);
		this.button_tallenna.TabIndex = 6;
		this.button_tallenna.Text = "tallenna";
		this.button_tallenna.UseVisualStyleBackColor = false;
		this.button_tallenna.Click += new System.EventHandler(this.Button_tallennaClick);
		// 
		// button_sulje
		// 
		this.button_sulje.BackColor = System.Drawing.Color.RoyalBlue;
		this.button_sulje.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.button_sulje.Location = new System.Drawing.Point(149, 213);
		this.button_sulje.Name = "button_sulje";
		this.button_sulje.Size = new System.Drawing.Size(99, 37);
		this.button_sulje.TabIndex = 7;
		this.button_sulje.Text = "sulje";
		this.button_sulje.UseVisualStyleBackColor = false;
		this.button_sulje.Click += new System.EventHandler(this.Button_suljeClick);
		// 
		// LaakariForm
		// 
		this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
		this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
		this.ClientSize = new System.Drawing.Size(275, 276);
		this.Controls.Add(this.button_sulje);
		this.Controls.Add(this.button_tallenna);
		this.Controls.Add(this.label_sv_numero);
		this.Controls.Add(this.label_puhelin);
		this.Controls.Add(this.label_nimi);
		this.Controls.Add(this.text_sv_numero);
		this.Controls.Add(this.text_puhelin);
		this.Controls.Add(this.text_nimi);
		this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
		this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
		this.MaximizeBox = false;
		this.MinimizeBox = false;
		this.Name = "Laakarilomake";
		this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
		this.Text = "Laakarilomake";
		this.ResumeLayout(false);
		this.PerformLayout();
	}
}
