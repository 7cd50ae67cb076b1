/*
 * A borderless launcher form that fills its parent and groups buttons on tabs for invoicing, the
 * customer register, stock, statistics and extras. Each click handler checks a LicenseForm flag
 * and, if it passes, opens a child form with mainformi as its MDI parent, or hands stock views to
 * a mainformi method. When the licence flag is false, every handler except statistics shows the
 * same translated "no rights" message box from ServiceFactory. Some handlers add a second gate on
 * ServiceFactory.AllowExtras or on Settings; when that gate fails, the click does nothing and
 * shows no message.
 */
using System;
using Utils.MessageBoxExLib;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

namespace asiakashallinta
{
	public class Painikelomake : BaseForm
	{
		
		/// <summary>
		/// MDI parent for every child form opened here and the target of the stock-view calls; it
		/// is set once in the constructor and is not null-checked before use.
		/// </summary>
		MainForm mainformi;
		private System.ComponentModel.IContainer components;
        private System.Windows.Forms.Button buttonUusiAsiakas;
        private System.Windows.Forms.Button buttonUusiKaynti;
        private System.Windows.Forms.Button buttonHaeAsiakas;
        private System.Windows.Forms.Button buttonHaeKaynti;
        private System.Windows.Forms.Button buttonMuistio;
        private System.Windows.Forms.TabPage tabEkstrat;
        private System.Windows.Forms.TabPage tabLaskutus;
        private System.Windows.Forms.TabPage tabVarasto;
        private System.Windows.Forms.TabPage tabTilastot;
        private System.Windows.Forms.TabPage tabAsiakasrekisteri;
        private System.Windows.Forms.Button buttonTilastot;
        private System.Windows.Forms.Button buttonVarastotapahtumat;
        private System.Windows.Forms.Button buttonVarastotilanne;
        private System.Windows.Forms.Button buttonTilioteTiedostosta;
        private System.Windows.Forms.Button buttonMyyTuotteita;
        private System.Windows.Forms.Button buttonTiliotePankista;
        private System.Windows.Forms.Button buttonUusiLasku;
        private System.Windows.Forms.Button buttonReskontra;
        private TabControl tabControl1;

        /// <summary>
        /// Painikelomake
        /// </summary>
        public Painikelomake(MainForm mainform)
		{
            // Stored before InitializeComponent so that the parent is in place before any click
            // handler can run.
            mainformi = mainform;
			InitializeComponent();
			
			tarkastaOikeudet();
		}
		
		public void tarkastaOikeudet()
		{
		}
		
		/// <summary>
		/// Lomake avautuu täydelle näytölle.
		/// </summary>
		void PainikelomakeShown(object sender, EventArgs e)
		{
			// Anchoring to all four sides, then docking with Fill, makes the form stretch over its
			// parent's client area; Painikelomakeavattu is reset to false each time the Shown
			// event fires.
			this.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
			Painikelomakeavattu = false;
			this.Dock = DockStyle.Fill;
		}
		
		/// <summary>
		/// Lomake viedään taakse, kun siihen siirrytään.
		/// </summary>
		void PainikelomakeEnter(object sender, EventArgs e)
		{
			// Sending the form to the back whenever it gains focus keeps it behind the MDI
			// children it opens, so they stay visible.
			this.SendToBack();
		}
		
		void ButtonUusiLaskuClick(object sender, EventArgs e)
		{
			if(LicenseForm.AllowInvoicing)
			{
				// Second gate: passes when AllowExtras is true, or when SecurityLevel is 1 and
				// SecurityChangeBilling is set. For example, level 2 without extras fails, and
				// because the else belongs to the licence check, the click then does nothing.
				if(ServiceFactory.AllowExtras == true || (Settings.SecurityLevel == 1 && Settings.SecurityChangeBilling))
				{
					InvoiceForm uusilaskulomake = new InvoiceForm();
					uusilaskulomake.MdiParent = mainformi;
					uusilaskulomake.Show();
				}
			}
			else
			{
				// The caption and text are looked up in Translator's "Yleiset" group; each refused
				// handler builds this box the same way.
				MessageBoxEx ilmo = ServiceFactory.CreateMessageBox();
				ilmo.Caption = Translator.Translate("Yleiset", "ei_oikeuksia_otsikko");
				ilmo.Text = Translator.Translate("Yleiset", "ei_oikeuksia");
				ilmo.Show();
			}
		}
		
		void ButtonTilioteTiedostostaClick(object sender, EventArgs e)
		{
			// Gated by its own licence flag and then by the same extras-or-billing-security test
			// as a new invoice.
			if(LicenseForm.SalliKonekTilioteTiedostosta)
			{
				if(ServiceFactory.AllowExtras == true || (Settings.SecurityLevel == 1 && Settings.SecurityChangeBilling))
				{
					KonekTiedostolomake konekTiedostolomake = new KonekTiedostolomake();
					konekTiedostolomake.MdiParent = mainformi;
					konekTiedostolomake.Show();
				}
			}
			else
			{
				MessageBoxEx ilmo = ServiceFactory.CreateMessageBox();
				ilmo.Caption = Translator.Translate("Yleiset", "ei_oikeuksia_otsikko");
				ilmo.Text = Translator.Translate("Yleiset", "ei_oikeuksia");
				ilmo.Show();
			}
		}
		
		void ButtonReskontraClick(object sender, EventArgs e)
		{
			// Only the invoicing licence is checked here; the ledger has no extras or
			// security-level gate. LedgerForm is constructed with null.
			if(LicenseForm.AllowInvoicing)
			{
				LedgerForm reskontra = new LedgerForm(null);
				reskontra.MdiParent = mainformi;
				reskontra.Show();
			}
			else
			{
				MessageBoxEx ilmo = ServiceFactory.CreateMessageBox();
				ilmo.Caption = Translator.Translate("Yleiset", "ei_oikeuksia_otsikko");
				ilmo.Text = Translator.Translate("Yleiset", "ei_oikeuksia");
				ilmo.Show();
			}
		}
		
		void ButtonTiliotePankistaClick(object sender, EventArgs e)
		{
			if(LicenseForm.SalliKonekTiliotePankista)
			{
				if(ServiceFactory.AllowExtras == true || (Settings.SecurityLevel == 1 && Settings.SecurityChangeBilling))
				{
                    // If either the client or the server certificate serial is empty, the
                    // certificate installation form opens instead of the statement form, so the
                    // user has to click again once both serials are set.
                    if (Settings.Pankki_client_cert_serial.Length == 0 || Settings.Pankki_server_cert_serial.Length == 0)
                    {
                        SertAsennus sertAsennuslomake = new SertAsennus();
                        sertAsennuslomake.MdiParent = mainformi;
                        sertAsennuslomake.Show();
                    }
                    else
                    {
                        KonekTiliotelomake konekTiliotelomake = new KonekTiliotelomake();
                        konekTiliotelomake.MdiParent = mainformi;
                        konekTiliotelomake.Show();
                    }
				}
			}
			else
			{
				MessageBoxEx ilmo = ServiceFactory.CreateMessageBox();
				ilmo.Caption = Translator.Translate("Yleiset", "ei_oikeuksia_otsikko");
				ilmo.Text = Translator.Translate("Yleiset", "ei_oikeuksia");
				ilmo.Show();
			}
		}
		
		void ButtonVarastotilanneClick(object sender, EventArgs e)
		{
			if(LicenseForm.AllowStockManagement)
			{
				// The stock overview is opened by mainformi itself rather than being constructed
				// here.
				mainformi.lomakeVarastonhallinta();
			}
			else
			{
				MessageBoxEx ilmo = ServiceFactory.CreateMessageBox();
				ilmo.Caption = Translator.Translate("Yleiset", "ei_oikeuksia_otsikko");
				ilmo.Text = Translator.Translate("Yleiset", "ei_oikeuksia");
				ilmo.Show();
			}
		}
		
		void ButtonMyyTuotteitaClick(object sender, EventArgs e)
		{
			if(LicenseForm.AllowStockManagement)
			{
				// Unlike the invoicing buttons, only AllowExtras is accepted here; there is no
				// security-level alternative.
				if(ServiceFactory.AllowExtras == true)
				{
					mainformi.lomakeMyyTuotteita();
				}
			}
			else
			{
				MessageBoxEx ilmo = ServiceFactory.CreateMessageBox();
				ilmo.Caption = Translator.Translate("Yleiset", "ei_oikeuksia_otsikko");
				ilmo.Text = Translator.Translate("Yleiset", "ei_oikeuksia");
				ilmo.Show();
			}
		}
		
		void ButtonVarastotapahtumatClick(object sender, EventArgs e)
		{
			if(LicenseForm.AllowStockManagement)
			{
				StockTransactionsForm varastonhallintalomake = new StockTransactionsForm();
				varastonhallintalomake.MdiParent = mainformi;
				varastonhallintalomake.Show();
			}
			else
			{
				MessageBoxEx ilmo = ServiceFactory.CreateMessageBox();
				ilmo.Caption = Translator.Translate("Yleiset", "ei_oikeuksia_otsikko");
				ilmo.Text = Translator.Translate("Yleiset", "ei_oikeuksia");
				ilmo.Show();
			}
		}
		
		void ButtonTilastotClick(object sender, EventArgs e)
		{
			// Statistics has no licence check and opens on every click.
			StatisticsForm tilastot = new StatisticsForm();
			tilastot.MdiParent = mainformi;
			tilastot.Show();
		}
		
		void ButtonUusiAsiakasClick(object sender, EventArgs e)
		{
			if(LicenseForm.AllowCustomerRegister)
			{
				CustomerForm asiakas = new CustomerForm();
				asiakas.MdiParent = mainformi;
				// The form is opened through OpenNew instead of Show, in the same way as VisitForm
				// below.
				asiakas.OpenNew();
			}
			else
			{
				MessageBoxEx ilmo = ServiceFactory.CreateMessageBox();
				ilmo.Caption = Translator.Translate("Yleiset", "ei_oikeuksia_otsikko");
				ilmo.Text = Translator.Translate("Yleiset", "ei_oikeuksia");
				ilmo.Show();
			}
		}
		
		void ButtonHaeAsiakasClick(object sender, EventArgs e)
		{
			if(LicenseForm.AllowCustomerRegister)
			{
				// If creating or showing a new search form throws any exception, the catch falls
				// back to the instance held in CustomerSearchForm.OpenInstance, showing it and
				// bringing it to the front.
				try
				{
					CustomerSearchForm asiakas = new CustomerSearchForm();
					asiakas.MdiParent = mainformi;
					asiakas.Show();

				}
				catch(Exception)
				{
					CustomerSearchForm.OpenInstance.Show();
                    CustomerSearchForm.OpenInstance.Activate();
				}
			}
			else
			{
				MessageBoxEx ilmo = ServiceFactory.CreateMessageBox();
				ilmo.Caption = Translator.Translate("Yleiset", "ei_oikeuksia_otsikko");
				ilmo.Text = Translator.Translate("Yleiset", "ei_oikeuksia");
				ilmo.Show();
			}
		}
		
		void ButtonUusiKayntiClick(object sender, EventArgs e)
		{
			if(LicenseForm.AllowCustomerRegister)
			{
				VisitForm kaynti = new VisitForm();
				kaynti.MdiParent = mainformi;
				kaynti.OpenNew();
			}
			else
			{
				MessageBoxEx ilmo = ServiceFactory.CreateMessageBox();
				ilmo.Caption = Translator.Translate("Yleiset", "ei_oikeuksia_otsikko");
				ilmo.Text = Translator.Translate("Yleiset", "ei_oikeuksia");
				ilmo.Show();
			}
		}
		
		void ButtonHaeKayntiClick(object sender, EventArgs e)
		{
			if(LicenseForm.AllowCustomerRegister)
			{
				// Uses the same fallback as the customer search, but through
				// VisitSearchForm.Instance.
				try
				{
					VisitSearchForm pf = new VisitSearchForm();
					pf.MdiParent = mainformi;
					pf.Show();	
				}
				catch(Exception)
				{
					VisitSearchForm.Instance.Show();
					VisitSearchForm.Instance.Activate();
				}
			}
			else
			{
				MessageBoxEx ilmo = ServiceFactory.CreateMessageBox();
				ilmo.Caption = Translator.Translate("Yleiset", "ei_oikeuksia_otsikko");
				ilmo.Text = Translator.Translate("Yleiset", "ei_oikeuksia");
				ilmo.Show();
			}
		}
		
		void ButtonMuistioClick(object sender, EventArgs e)
		{
			// The memo form has its own licence flag and no extras gate.
			if(LicenseForm.SalliMuistio)
			{
				Muistiolomake muistiolomake = new Muistiolomake();
				muistiolomake.MdiParent = mainformi;
				muistiolomake.Show();
			}
			else
			{
				MessageBoxEx ilmo = ServiceFactory.CreateMessageBox();
				ilmo.Caption = Translator.Translate("Yleiset", "ei_oikeuksia_otsikko");
				ilmo.Text = Translator.Translate("Yleiset", "ei_oikeuksia");
				ilmo.Show();
			}
		}
		
		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// Designer components are released only on an explicit dispose; the base class is
			// called on both paths.
			if( disposing )
			{
				if (components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}
		

		
		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
            this.tabTilastot = new System.Windows.Forms.TabPage();
            this.buttonTilastot = new System.Windows.Forms.Button();
            this.tabVarasto = new System.Windows.Forms.TabPage();
            this.buttonMyyTuotteita = new System.Windows.Forms.Button();
            this.buttonVarastotapahtumat = new System.Windows.Forms.Button();
            this.buttonVarastotilanne = new System.Windows.Forms.Button();
            this.tabLaskutus = new System.Windows.Forms.TabPage();
            this.buttonTiliotePankista = new System.Windows.Forms.Button();
            this.buttonTilioteTiedostosta = new System.Windows.Forms.Button();
            this.buttonReskontra = new System.Windows.Forms.Button();
            this.buttonUusiLasku = new System.Windows.Forms.Button();
            this.tabControl1 = new System.Windows.Forms.TabControl();
            this.tabAsiakasrekisteri = new System.Windows.Forms.TabPage();
            this.buttonHaeKaynti = new System.Windows.Forms.Button();
            this.buttonHaeAsiakas = new System.Windows.Forms.Button();
            this.buttonUusiKaynti = new System.Windows.Forms.Button();
            this.buttonUusiAsiakas = new System.Windows.Forms.Button();
            this.tabEkstrat = new System.Windows.Forms.TabPage();
            this.buttonMuistio = new System.Windows.Forms.Button();
            this.tabTilastot.SuspendLayout();
            this.tabVarasto.SuspendLayout();
            this.tabLaskutus.SuspendLayout();
            this.tabControl1.SuspendLayout();
            this.tabAsiakasrekisteri.SuspendLayout();
            this.tabEkstrat.SuspendLayout();
            this.SuspendLayout();
            // 
            // tabTilastot
            // 
            this.tabTilastot.BackColor = System.Drawing.SystemColors.Control;
            this.tabTilastot.Controls.Add(this.buttonTilastot);
            this.tabTilastot.Location = new System.Drawing.Point(4, 44);
            this.tabTilastot.Name = "tabTilastot";
            this.tabTilastot.Padding = new System.Windows.Forms.Padding(15, 15, 15, 15);
            this.tabTilastot.Size = new System.Drawing.Size(694, 397);
            this.tabTilastot.TabIndex = 3;
            this.tabTilastot.Text = "Tilastot";
            // 
            // buttonTilastot
            // 
            this.buttonTilastot.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.buttonTilastot.Image = global::asiakashallinta.YLEISET.KaikkiKuvat.Tilastot;
            this.buttonTilastot.Location = new System.Drawing.Point(30, 30);
            this.buttonTilastot.Margin = new System.Windows.Forms.Padding(15, 15, 15, 15);
            this.buttonTilastot.Name = "buttonTilastot";
            this.buttonTilastot.Size = new System.Drawing.Size(274, 131);
            this.buttonTilastot.TabIndex = 2;
            this.buttonTilastot.Text = "Tarkastele myyntitilastoja";
            this.buttonTilastot.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.buttonTilastot.UseVisualStyleBackColor = true;
            this.buttonTilastot.Click += new System.EventHandler(this.ButtonTilastotClick);
            // 
            // tabVarasto
            // 
            this.tabVarasto.BackColor = System.Drawing.SystemColors.Control;
            this.tabVarasto.Controls.Add(this.buttonMyyTuotteita);
            this.tabVarasto.Controls.Add(this.buttonVarastotapahtumat);
            this.tabVarasto.Controls.Add(this.buttonVarastotilanne);
            this.tabVarasto.Location = new System.Drawing.Point(4, 44);
            this.tabVarasto.Name = "tabVarasto";
            this.tabVarasto.Padding = new System.Windows.Forms.Padding(15, 15, 15, 15);
            this.tabVarasto.Size = new System.Drawing.Size(694, 397);
            this.tabVarasto.TabIndex = 2;
            this.tabVarasto.Text = "Varastonhallinta";
            // 
            // buttonMyyTuotteita
            // 
            this.buttonMyyTuotteita.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.buttonMyyTuotteita.Image = global::asiakashallinta.YLEISET.KaikkiKuvat.text_32x32;
            this.buttonMyyTuotteita.Location = new System.Drawing.Point(334, 30);
            this.buttonMyyTuotteita.Margin = new System.Windows.Forms.Padding(15, 15, 15, 15);
            this.buttonMyyTuotteita.Name = "buttonMyyTuotteita";
            this.buttonMyyTuotteita.Size = new System.Drawing.Size(274, 131);
            this.buttonMyyTuotteita.TabIndex = 3;
            this.buttonMyyTuotteita.Text = "Myy tuotteita varastosta";
            this.buttonMyyTuotteita.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.buttonMyyTuotteita.UseVisualStyleBackColor = true;
            this.buttonMyyTuotteita.Click += new System.EventHandler(this.ButtonMyyTuotteitaClick);
            // 
            // buttonVarastotapahtumat
            // 
            this.buttonVarastotapahtumat.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.buttonVarastotapahtumat.Image = global::asiakashallinta.YLEISET.KaikkiKuvat.uusilasku;
            this.buttonVarastotapahtumat.Location = new System.Drawing.Point(30, 191);
            this.buttonVarastotapahtumat.Margin = new System.Windows.Forms.Padding(15, 15, 15, 15);
            this.buttonVarastotapahtumat.Name = "buttonVarastotapahtumat";
            this.buttonVarastotapahtumat.Size = new System.Drawing.Size(274, 131);
            this.buttonVarastotapahtumat.TabIndex = 2;
            this.buttonVarastotapahtumat.Text = "Varastotapahtumat";
            this.buttonVarastotapahtumat.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.buttonVarastotapahtumat.UseVisualStyleBackColor = true;
            this.buttonVarastotapahtumat.Click += new System.EventHandler(this.ButtonVarastotapahtumatClick);
            // 
            // buttonVarastotilanne
            // 
            this.buttonVarastotilanne.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.buttonVarastotilanne.Image = global::asiakashallinta.YLEISET.KaikkiKuvat.varastotilanteen_hallinta;
            this.buttonVarastotilanne.Location = new System.Drawing.Point(30, 30);
            this.buttonVarastotilanne.Margin = new System.Windows.Forms.Padding(15, 15, 15, 15);
            this.buttonVarastotilanne.Name = "buttonVarastotilanne";
            this.buttonVarastotilanne.Size = new System.Drawing.Size(274, 131);
            this.buttonVarastotilanne.TabIndex = 1;
            this.buttonVarastotilanne.Text = "Varastotilanteen hallinta";
            this.buttonVarastotilanne.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.buttonVarastotilanne.UseVisualStyleBackColor = true;
            this.buttonVarastotilanne.Click += new System.EventHandler(this.ButtonVarastotilanneClick);
            // 
            // tabLaskutus
            // 
            this.tabLaskutus.BackColor = System.Drawing.SystemColors.Control;
            this.tabLaskutus.Controls.Add(this.buttonTiliotePankista);
            this.tabLaskutus.Controls.Add(this.buttonTilioteTiedostosta);
            this.tabLaskutus.Controls.Add(this.buttonReskontra);
            this.tabLaskutus.Controls.Add(this.buttonUusiLasku);
            this.tabLaskutus.Location = new System.Drawing.Point(4, 44);
            this.tabLaskutus.Name = "tabLaskutus";
            this.tabLaskutus.Padding = new System.Windows.Forms.Padding(15, 15, 15, 15);
            this.tabLaskutus.Size = new System.Drawing.Size(694, 397);
            this.tabLaskutus.TabIndex = 1;
            this.tabLaskutus.Text = "Laskutus";
            // 
            // buttonTiliotePankista
            // 
            this.buttonTiliotePankista.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.buttonTiliotePankista.Image = global::asiakashallinta.YLEISET.KaikkiKuvat.text_32x32;
            this.buttonTiliotePankista.Location = new System.Drawing.Point(334, 191);
            this.buttonTiliotePankista.Margin = new System.Windows.Forms.Padding(15, 15, 15, 15);
            this.buttonTiliotePankista.Name = "buttonTiliotePankista";
            this.buttonTiliotePankista.Size = new System.Drawing.Size(274, 131);
            this.buttonTiliotePankista.TabIndex = 3;
            this.buttonTiliotePankista.Text = "Lue tiliote pankkiyhteydellä";
            this.buttonTiliotePankista.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.buttonTiliotePankista.UseVisualStyleBackColor = true;
            this.buttonTiliotePankista.Click += new System.EventHandler(this.ButtonTiliotePankistaClick);
            // 
            // buttonTilioteTiedostosta
            // 
            this.buttonTilioteTiedostosta.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.buttonTilioteTiedostosta.Image = global::asiakashallinta.YLEISET.KaikkiKuvat.text_32x32;
            this.buttonTilioteTiedostosta.Location = new System.Drawing.Point(334, 30);
            this.buttonTilioteTiedostosta.Margin = new System.Windows.Forms.Padding(15, 15, 15, 15);
            this.buttonTilioteTiedostosta.Name = "buttonTilioteTiedostosta";
            this.buttonTilioteTiedostosta.Size = new System.Drawing.Size(274, 131);
            this.buttonTilioteTiedostosta.TabIndex = 2;
            this.buttonTilioteTiedostosta.Text = "Lue tiliote tiedostosta";
            this.buttonTilioteTiedostosta.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.buttonTilioteTiedostosta.UseVisualStyleBackColor = true;
            this.buttonTilioteTiedostosta.Click += new System.EventHandler(this.ButtonTilioteTiedostostaClick);
            // 
            // buttonReskontra
            // 
            this.buttonReskontra.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.buttonReskontra.Image = global::asiakashallinta.YLEISET.KaikkiKuvat.Reskontra;
            this.buttonReskontra.Location = new System.Drawing.Point(30, 191);
            this.buttonReskontra.Margin = new System.Windows.Forms.Padding(15, 15, 15, 15);
            this.buttonReskontra.Name = "buttonReskontra";
            this.buttonReskontra.Size = new System.Drawing.Size(274, 131);
            this.buttonReskontra.TabIndex = 1;
            this.buttonReskontra.Text = "Reskontra";
            this.buttonReskontra.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.buttonReskontra.UseVisualStyleBackColor = true;
            this.buttonReskontra.Click += new System.EventHandler(this.ButtonReskontraClick);
            // 
            // buttonUusiLasku
            // 
            this.buttonUusiLasku.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.buttonUusiLasku.Image = global::asiakashallinta.YLEISET.KaikkiKuvat.uusilasku;
            this.buttonUusiLasku.Location = new System.Drawing.Point(30, 30);
            this.buttonUusiLasku.Margin = new System.Windows.Forms.Padding(15, 15, 15, 15);
            this.buttonUusiLasku.Name = "buttonUusiLasku";
            this.buttonUusiLasku.Size = new System.Drawing.Size(274, 131);
            this.buttonUusiLasku.TabIndex = 0;
            this.buttonUusiLasku.Text = "Luo uusi lasku";
            this.buttonUusiLasku.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.buttonUusiLasku.UseVisualStyleBackColor = true;
            this.buttonUusiLasku.Click += new System.EventHandler(this.ButtonUusiLaskuClick);
            // 
            // tabControl1
            // 
            this.tabControl1.Controls.Add(this.tabLaskutus);
            this.tabControl1.Controls.Add(this.tabAsiakasrekisteri);
            this.tabControl1.Controls.Add(this.tabVarasto);
            this.tabControl1.Controls.Add(this.tabTilastot);
            this.tabControl1.Controls.Add(this.tabEkstrat);
            this.tabControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tabControl1.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.tabControl1.ItemSize = new System.Drawing.Size(55, 40);
            this.tabControl1.Location = new System.Drawing.Point(0, 0);
            this.tabControl1.Margin = new System.Windows.Forms.Padding(6, 6, 6, 6);
            this.tabControl1.Name = "tabControl1";
            this.tabControl1.Padding = new System.Drawing.Point(15, 3);
            this.tabControl1.SelectedIndex = 0;
            this.tabControl1.Size = new System.Drawing.Size(702, 445);
            this.tabControl1.TabIndex = 0;
            // 
            // tabAsiakasrekisteri
            // 
            this.tabAsiakasrekisteri.BackColor = System.Drawing.SystemColors.Control;
            this.tabAsiakasrekisteri.Controls.Add(this.buttonHaeKaynti);
            this.tabAsiakasrekisteri.Controls.Add(this.buttonHaeAsiakas);
            this.tabAsiakasrekisteri.Controls.Add(this.buttonUusiKaynti);
            this.tabAsiakasrekisteri.Controls.Add(this.buttonUusiAsiakas);
            this.tabAsiakasrekisteri.Location = new System.Drawing.Point(4, 44);
            this.tabAsiakasrekisteri.Name = "tabAsiakasrekisteri";
            this.tabAsiakasrekisteri.Padding = new System.Windows.Forms.Padding(15, 15, 15, 15);
            this.tabAsiakasrekisteri.Size = new System.Drawing.Size(694, 397);
            this.tabAsiakasrekisteri.TabIndex = 4;
            this.tabAsiakasrekisteri.Text = "Asiakasrekisteri";
            // 
            // buttonHaeKaynti
            // 
            this.buttonHaeKaynti.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.buttonHaeKaynti.Image = global::asiakashallinta.YLEISET.KaikkiKuvat.pf;
            this.buttonHaeKaynti.Location = new System.Drawing.Point(334, 191);
            this.buttonHaeKaynti.Margin = new System.Windows.Forms.Padding(15, 15, 15, 15);
            this.buttonHaeKaynti.Name = "buttonHaeKaynti";
            this.buttonHaeKaynti.Size = new System.Drawing.Size(274, 131);
            this.buttonHaeKaynti.TabIndex = 3;
            this.buttonHaeKaynti.Text = "Hae käyntiä";
            this.buttonHaeKaynti.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.buttonHaeKaynti.UseVisualStyleBackColor = true;
            this.buttonHaeKaynti.Click += new System.EventHandler(this.ButtonHaeKayntiClick);
            // 
            // buttonHaeAsiakas
            // 
            this.buttonHaeAsiakas.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.buttonHaeAsiakas.Image = global::asiakashallinta.YLEISET.KaikkiKuvat.hae_asiakasta;
            this.buttonHaeAsiakas.Location = new System.Drawing.Point(30, 191);
            this.buttonHaeAsiakas.Margin = new System.Windows.Forms.Padding(15, 15, 15, 15);
            this.buttonHaeAsiakas.Name = "buttonHaeAsiakas";
            this.buttonHaeAsiakas.Size = new System.Drawing.Size(274, 131);
            this.buttonHaeAsiakas.TabIndex = 2;
            this.buttonHaeAsiakas.Text = "Hae asiakasta";
            this.buttonHaeAsiakas.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.buttonHaeAsiakas.UseVisualStyleBackColor = true;
            this.buttonHaeAsiakas.Click += new System.EventHandler(this.ButtonHaeAsiakasClick);
            // 
            // buttonUusiKaynti
            // 
            this.buttonUusiKaynti.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.buttonUusiKaynti.Image = global::asiakashallinta.YLEISET.KaikkiKuvat.pj;
            this.buttonUusiKaynti.Location = new System.Drawing.Point(334, 30);
            this.buttonUusiKaynti.Margin = new System.Windows.Forms.Padding(15, 15, 15, 15);
            this.buttonUusiKaynti.Name = "buttonUusiKaynti";
            this.buttonUusiKaynti.Size = new System.Drawing.Size(274, 131);
            this.buttonUusiKaynti.TabIndex = 1;
            this.buttonUusiKaynti.Text = "Lisää kaynti";
            this.buttonUusiKaynti.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.buttonUusiKaynti.UseVisualStyleBackColor = true;
            this.buttonUusiKaynti.Click += new System.EventHandler(this.ButtonUusiKayntiClick);
            // 
            // buttonUusiAsiakas
            // 
            this.buttonUusiAsiakas.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.buttonUusiAsiakas.Image = global::asiakashallinta.YLEISET.KaikkiKuvat.pi;
            this.buttonUusiAsiakas.Location = new System.Drawing.Point(30, 30);
            this.buttonUusiAsiakas.Margin = new System.Windows.Forms.Padding(15, 15, 15, 15);
            this.buttonUusiAsiakas.Name = "buttonUusiAsiakas";
            this.buttonUusiAsiakas.Size = new System.Drawing.Size(274, 131);
            this.buttonUusiAsiakas.TabIndex = 0;
            this.buttonUusiAsiakas.Text = "Lisää asiakas";
            this.buttonUusiAsiakas.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.buttonUusiAsiakas.UseVisualStyleBackColor = true;
            this.buttonUusiAsiakas.Click += new System.EventHandler(this.ButtonUusiAsiakasClick);
            // 
            // tabEkstrat
            // 
            this.tabEkstrat.BackColor = System.Drawing.SystemColors.Control;
            this.tabEkstrat.Controls.Add(this.buttonMuistio);
            this.tabEkstrat.Location = new System.Drawing.Point(4, 44);
            this.tabEkstrat.Name = "tabEkstrat";
            this.tabEkstrat.Padding = new System.Windows.Forms.Padding(15, 15, 15, 15);
            this.tabEkstrat.Size = new System.Drawing.Size(694, 397);
            this.tabEkstrat.TabIndex = 5;
            this.tabEkstrat.Text = "Ekstrat";
            // 
            // buttonMuistio
            // 
            this.buttonMuistio.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.buttonMuistio.Image = global::asiakashallinta.YLEISET.KaikkiKuvat.text_32x32;
            this.buttonMuistio.Location = new System.Drawing.Point(30, 30);
            this.buttonMuistio.Margin = new System.Windows.Forms.Padding(15, 15, 15, 15);
            this.buttonMuistio.Name = "buttonMuistio";
            this.buttonMuistio.Size = new System.Drawing.Size(274, 131);
            this.buttonMuistio.TabIndex = 3;
            this.buttonMuistio.Text = "Muistio";
            this.buttonMuistio.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.buttonMuistio.UseVisualStyleBackColor = true;
            this.buttonMuistio.Click += new System.EventHandler(this.ButtonMuistioClick);
            // 
            // Painikelomake
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(702, 445);
            this.Controls.Add(this.tabControl1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.Name = "Painikelomake";
            this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
            this.Text = "Painikelomake";
            this.Shown += new System.EventHandler(this.PainikelomakeShown);
            this.Enter += new System.EventHandler(this.PainikelomakeEnter);
            this.tabTilastot.ResumeLayout(false);
            this.tabVarasto.ResumeLayout(false);
            this.tabLaskutus.ResumeLayout(false);
            this.tabControl1.ResumeLayout(false);
            this.tabAsiakasrekisteri.ResumeLayout(false);
            this.tabEkstrat.ResumeLayout(false);
            this.ResumeLayout(false);

        }
		
		#endregion
		
	}
}
