/*
 * Shows one tab per non-deleted location, each holding a ReservationView that shares one
 * AppContext, and lets the user hide or show the open BrivavikForm windows. The constructor
 * translates the texts and registers the form with LicenseChecker2. It then restores the
 * auto-refresh setting and interval, and only then creates the context and calls Init. The timer
 * refreshes the context and its tabs while auto-refresh is checked. Forms hidden from view wait in
 * piilotetutLomakkeet until they are shown again.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Utils.MessageBoxExLib;
using asiakashallinta;

public class TabsForm : BaseForm
{
	private AppContext kontrolleri;
	private MainForm mainformi;
	private static readonly log4net.ILog log = log4net.LogManager.GetLogger(typeof(TabsForm));
	
	private System.ComponentModel.IContainer components;
	private System.Windows.Forms.PictureBox picture_nayta_vnakyma;
	private System.Windows.Forms.PictureBox picture_nayta_lomakkeet;
	private System.Windows.Forms.Label label_paivitys_vali;
	private System.Windows.Forms.ComboBox combo_paivitys_vali;
	private System.Windows.Forms.ToolTip toolTip1;
	private System.Windows.Forms.CheckBox check_automaattipaivitys;
	private System.Windows.Forms.Timer timer1;
	private System.Windows.Forms.Button nappula_minimoi;
	private System.Windows.Forms.TabControl tabControl1;
	
	/// <summary>
	/// Holds the forms hidden by nayta_vnakyma; nayta_lomakkeet shows them and empties it, and
	/// piilota_tai_nayta uses its count to pick a direction.
	/// </summary>
	public List<BrivavikForm> piilotetutLomakkeet = new List<BrivavikForm>();

	public TabsForm(MainForm mainform)
	{
		mainformi = mainform;

		//
		// The InitializeComponent() call is required for Windows Forms designer support.
		//
		InitializeComponent();
		paivitaTekstit();
		
		LicenseChecker2.TabsFormInstance = this;
		
		// Refresh intervals in seconds; the SelectedIndexChanged handler turns the chosen one into
		// timer milliseconds.
		combo_paivitys_vali.Items.Add(5);
		combo_paivitys_vali.Items.Add(15);
		combo_paivitys_vali.Items.Add(30);
		combo_paivitys_vali.Items.Add(60);
		combo_paivitys_vali.Items.Add(150);
		combo_paivitys_vali.Items.Add(300);
						
		// If the stored value is true, CheckedChanged fires here and saves the same value back.
		check_automaattipaivitys.Checked = Settings.BookingViewRefresh;
		
		// Selecting an index fires SelectedIndexChanged, which sets the timer and saves the
		// setting. For example, a saved delay of 45 matches no item, so index 3 (60 seconds) is
		// chosen, the timer gets 60000 ms and 60 is saved.
		bool loytyi = false;
		for(int i=0; i < combo_paivitys_vali.Items.Count; i++)
		{
			if(Settings.BookingViewRefreshDelay == (int)combo_paivitys_vali.Items[i])
			{
				combo_paivitys_vali.SelectedIndex = i;
				loytyi = true;
				break;
			}
		}
		
		if(!loytyi)
		{
			combo_paivitys_vali.SelectedIndex = 3;
		}
		// Each ReservationView created in LoadTabs gets this shared context, so it must exist
		// before tabs are loaded.
		kontrolleri = new AppContext(this,mainform);     
		kontrolleri.Init();
		
		// The checkbox keeps its saved state when disabled, so ticks still refresh if it was
		// checked.
		if(!ServiceFactory.IsOnline)
			check_automaattipaivitys.Enabled = false;
	} 
	
	/// <summary>
	/// Asettaa lomakkeen tekstien oikeat arvot.
	/// </summary>
	private void paivitaTekstit()
	{
		check_automaattipaivitys.Text = Translator.Translate("Valilehdetlomake","check_automaattipaivitys");
		toolTip1.SetToolTip(check_automaattipaivitys,Translator.Translate("Valilehdetlomake","tooltip_automaattipaivitys"));
		label_paivitys_vali.Text = Translator.Translate("Valilehdetlomake","label_paivitys_vali");
		
		toolTip1.SetToolTip(picture_nayta_lomakkeet,Translator.Translate("MainForm","tooltip_nayta_lomakkeet"));
		toolTip1.SetToolTip(picture_nayta_vnakyma,Translator.Translate("MainForm","tooltip_nayta_vnakyma"));
	}
	
	/// <summary>
	/// Lisätään paikat välileheille
	/// </summary>
	public void LoadTabs(List<Toimipiste> paikat)
	{
		// LoadTabs only appends pages, so ClearTabs must run first when reloading or the tabs
		// repeat.
		int max = LicenseForm.BranchCount;
		int paikkoja = 0;
		foreach(Toimipiste t in paikat)
		{
			
			if(t.Poistettu == 1)
				continue;
			
			paikkoja++;

			// The limit applies only below 9 and when IsWebBookingDatabase() is false.
			// Deleted locations are not counted. For example, with max 2 the third location shows
			// the error, and the break drops it and every later one.
			if(max<9 && paikkoja>max && !Settings.IsWebBookingDatabase())
			{
				MessageBoxEx mb = ServiceFactory.CreateMessageBox();
				mb.Caption = Translator.Translate("Valilehdetlomake","liikaa_toimipisteita_otsikko");
				mb.Text =  Translator.Translate("Valilehdetlomake","liikaa_toimipisteita");
				mb.Show();
				break;
			}
			
			
			ReservationView anakyma = new ReservationView(t.Toimipiste_id,kontrolleri);
				
			TabPage tp = new TabPage(t.Nimi);
			tp.Controls.Add(anakyma);
			
			tabControl1.TabPages.Add(tp);
		}

		// The count includes the location that hit the limit, so the placeholder tab appears only
		// when every location is deleted or the list is empty.
		if(paikkoja==0)
		{
			EiToimipisteitaLomake loitaus = new EiToimipisteitaLomake();
			
			TabPage tp = new TabPage(loitaus.Text);
			tp.Controls.Add(loitaus);
			
			tabControl1.TabPages.Add(tp);
		}
	}
	
	/// <summary>
	/// Tyhjennetään välilehdet
	/// </summary>
	public void ClearTabs()
	{
		tabControl1.TabPages.Clear();		
	}
	
	public void RemoveTab(Toimipiste t)
	{
		// Tabs are matched by their text against the location name, not by id.
		for(int i=0; i < tabControl1.TabPages.Count; i++)
		{
			if(tabControl1.TabPages[i].Text == t.Nimi)
			{
				// Moves the selection to the first tab before the selected page is removed.
				if(tabControl1.SelectedIndex == i)
				{
					tabControl1.SelectedIndex = 0;
				}
				TabPage t2 =  tabControl1.TabPages[i];
				t2.Controls.Clear();
				tabControl1.TabPages.RemoveAt(i);
				// Tells the context which location id lost its tab, after each removal.
				kontrolleri.paivitaTulela(t.Toimipiste_id);

			}
		}
	}
	
	/// <summary>
	/// Metodi asettaa valittavan välileeheen halutun toimipisteen nähtäväksi lomakkeella.
	/// </summary>
	/// <param name="toimipiste_nimi">Toimipisteen nimi , jonka välilehteen halutaan vaihtaa.</param>
	public void SelectTab(String toimipiste_nimi)
	{
		// No match leaves the selection unchanged; if names repeat, the last matching tab is
		// selected.
		for(int i=0; i < tabControl1.TabPages.Count; i++)
		{
			if(tabControl1.TabPages[i].Text == toimipiste_nimi)
			{
				tabControl1.SelectedIndex = i;
			}
		}
	}
	
	void ValilehdetlomakeFormClosing(object sender, FormClosingEventArgs e)
	{
		// Only a user close is turned into minimizing; other close reasons close the form.
		if(e.CloseReason == CloseReason.UserClosing)
		{
			e.Cancel = true;
			this.WindowState = FormWindowState.Minimized;
		}
	}
	
	void Nappula_minimoiClick(object sender, EventArgs e)
	{
		this.WindowState = FormWindowState.Minimized;
		// A border is given while minimized; the Resize handler removes it again once the window
		// is no longer minimized.
		this.FormBorderStyle = FormBorderStyle.FixedSingle;
	}
	
	void ValilehdetlomakeResize(object sender, EventArgs e)
	{
		// Mono raises Resize again on every border assignment, so the border is set only when it changes.
		if(this.WindowState != FormWindowState.Minimized && this.FormBorderStyle != FormBorderStyle.None)
		{
			this.FormBorderStyle = FormBorderStyle.None;
		}
	}
	
	void ValilehdetlomakeShown(object sender, EventArgs e)
	{
		this.Anchor = AnchorStyles.Top|AnchorStyles.Bottom|AnchorStyles.Left|AnchorStyles.Right;
		Valilehdetlomake_kutsuttu = false;
		MaximizeBox = false;
		Dock = DockStyle.Fill;
	}
	
	void Timer1Tick(object sender, EventArgs e)
	{
		// This check runs before the checkbox, so a true result skips the refresh even with
		// auto-refresh on.
		if(LicenseChecker2.AjastettuVarausIkkunaAuki())
			return;
		if(check_automaattipaivitys.Checked)
		{
			
			// The context is refreshed before the tabs are updated from it.
			kontrolleri.Refresh();
			kontrolleri.paivitaValilehdet();
		}
	}
	
	void ValilehdetlomakeEnter(object sender, EventArgs e)
	{
		this.SendToBack();
	}
			
	void Combo_paivitys_valiSelectedIndexChanged(object sender, EventArgs e)
	{
		// SelectedIndex is -1 when nothing is selected. For example, choosing 150 sets a timer
		// interval of 150000 ms.
		if(combo_paivitys_vali.SelectedIndex >= 0)
		{
			int sekunnit = (int)combo_paivitys_vali.SelectedItem;
			timer1.Interval = sekunnit * 1000;
			
			Settings.BookingViewRefreshDelay = sekunnit;
			Settings.Save();
		}
	}
	
	void Check_automaattipaivitysCheckedChanged(object sender, EventArgs e)
	{
		Settings.BookingViewRefresh = check_automaattipaivitys.Checked;
		Settings.Save();			
	}
	
	/// <summary>
	/// Metodi hakee aktiivisen välilehden indeksin.
	/// </summary>
	public int GetSelectedTabIndex()
	{
		return tabControl1.SelectedIndex;
	}
	
	/// <summary>
	/// Metodi näyttää lomakkeet, jos niitä löytyy. 
	/// </summary>
	private void nayta_lomakkeet()
	{
		// Errors from Show are swallowed so one failing form does not stop the others, and the
		// list is cleared either way.
		foreach(Form f in piilotetutLomakkeet )
		{
			try
			{
				f.Show();
			}
			catch(Exception)
			{
				//Ei toimi
			}
		}
		piilotetutLomakkeet.Clear();
	}
	
	/// <summary>
	/// Metodi piilottaa lomakkeet 
	/// </summary>
	private void nayta_vnakyma()
	{
		List<BrivavikForm> tarkastettavat = new List<BrivavikForm>();
		
		foreach (Form openForm in Application.OpenForms)
		{
			// Only forms whose direct base type is BrivavikForm are matched, by full type name, so
			// deeper subclasses are left visible.
			if(openForm.GetType().BaseType.ToString() == "asiakashallinta.BrivavikForm")
			{
				tarkastettavat.Add((BrivavikForm)(object)openForm);
			}
		}
		
		foreach (BrivavikForm openForm in tarkastettavat)
		{
			openForm.Hide();
			piilotetutLomakkeet.Add(openForm);
		}
	}
	
	/// <summary>
	/// Metodi vaihtaa lomakkeiden näkyvyyttä.
	/// </summary>
	public void piilota_tai_nayta()
	{
		//Sitä ensin josko löytyy lomakkeita
		if(piilotetutLomakkeet.Count>0)
		{
			nayta_lomakkeet();
		}
		else
		{
			nayta_vnakyma();
		}
		
	}
	
	void Picture_nayta_lomakkeetClick(object sender, EventArgs e)
	{
		
		nayta_lomakkeet();
	}
	
	void Picture_nayta_vnakymaClick(object sender, EventArgs e)
	{
		nayta_vnakyma();
	}
	
	protected override void Dispose(bool disposing)
	{
		// components owns the timer and tooltip, so disposing it releases them.
		if (disposing && components != null)
		{
			components.Dispose();
		}
		base.Dispose(disposing);
	}
	
	/// <summary>
	/// The timer starts enabled at 60000 ms here; the constructor's combo selection then replaces
	/// that interval.
	/// </summary>
	private void InitializeComponent()
	{
		this.components = new System.ComponentModel.Container();
		System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(TabsForm));
		this.tabControl1 = new System.Windows.Forms.TabControl();
		this.nappula_minimoi = new System.Windows.Forms.Button();
		this.timer1 = new System.Windows.Forms.Timer(this.components);
		this.check_automaattipaivitys = new System.Windows.Forms.CheckBox();
		this.toolTip1 = new System.Windows.Forms.ToolTip(this.components);
		this.combo_paivitys_vali = new System.Windows.Forms.ComboBox();
		this.label_paivitys_vali = new System.Windows.Forms.Label();
		this.picture_nayta_vnakyma = new System.Windows.Forms.PictureBox();
		this.picture_nayta_lomakkeet = new System.Windows.Forms.PictureBox();
		((System.ComponentModel.ISupportInitialize)(this.picture_nayta_vnakyma)).BeginInit();
		((System.ComponentModel.ISupportInitialize)(this.picture_nayta_lomakkeet)).BeginInit();
		this.SuspendLayout();
		// 
		// tabControl1
		// 
		this.tabControl1.Anchor = AnchorStyles.Top|AnchorStyles.Bottom|AnchorStyles.Left|AnchorStyles.Right;
		this.tabControl1.Location = new System.Drawing.Point(5, 5);
		this.tabControl1.Name = "tabControl1";
		this.tabControl1.RightToLeft = System.Windows.Forms.RightToLeft.No;
		this.tabControl1.SelectedIndex = 0;
		this.tabControl1.Size = new System.Drawing.Size(544, 295);
		this.tabControl1.TabIndex = 0;
		// 
		// nappula_minimoi
		// 
		this.nappula_minimoi.Anchor = AnchorStyles.Top|AnchorStyles.Right;
		this.nappula_minimoi.BackColor = System.Drawing.Color.CornflowerBlue;
		this.nappula_minimoi.Location = new System.Drawing.Point(526, 7);
		this.nappula_minimoi.Name = "nappula_minimoi";
		this.nappula_minimoi.Size = new System.Drawing.Size(21, 20);
		this.nappula_minimoi.TabIndex = 1;
		this.nappula_minimoi.Text = "_";
		this.nappula_minimoi.UseVisualStyleBackColor = false;
		this.nappula_minimoi.Click += new System.EventHandler(this.Nappula_minimoiClick);
		// 
		// timer1
		// 
		this.timer1.Enabled = true;
		this.timer1.Interval = 60000;
		this.timer1.Tick += new System.EventHandler(this.Timer1Tick);
		// 
		// check_automaattipaivitys
		// 
		this.check_automaattipaivitys.Anchor = AnchorStyles.Bottom|AnchorStyles.Left;
		this.check_automaattipaivitys.Location = new System.Drawing.Point(49, 304);
		this.check_automaattipaivitys.Name = "check_automaattipaivitys";
		this.check_automaattipaivitys.Size = new System.Drawing.Size(224, 17);
		this.check_automaattipaivitys.TabIndex = 5;
		this.check_automaattipaivitys.Text = "_Automaattinen varausnäkymien päivitys";
		this.toolTip1.SetToolTip(this.check_automaattipaivitys, "Valittuna päivittää varausnäkymät automaattisesti minuutin välein.");
		this.check_automaattipaivitys.UseVisualStyleBackColor = true;
		this.check_automaattipaivitys.CheckedChanged += new System.EventHandler(this.Check_automaattipaivitysCheckedChanged);
		// 
		// combo_paivitys_vali
		// 
		this.combo_paivitys_vali.Anchor = AnchorStyles.Bottom|AnchorStyles.Left;
		this.combo_paivitys_vali.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
		this.combo_paivitys_vali.FormattingEnabled = true;
		this.combo_paivitys_vali.Location = new System.Drawing.Point(283, 302);
		this.combo_paivitys_vali.Name = "combo_paivitys_vali";
		this.combo_paivitys_vali.Size = new System.Drawing.Size(71, 21);
		this.combo_paivitys_vali.TabIndex = 6;
		this.combo_paivitys_vali.SelectedIndexChanged += new System.EventHandler(this.Combo_paivitys_valiSelectedIndexChanged);
		// 
		// label_paivitys_vali
		// 
		this.label_paivitys_vali.Anchor = AnchorStyles.Bottom|AnchorStyles.Left;
		this.label_paivitys_vali.Location = new System.Drawing.Point(360, 303);
		this.label_paivitys_vali.Name = "label_paivitys_vali";
		this.label_paivitys_vali.Size = new System.Drawing.Size(145, 17);
		this.label_paivitys_vali.TabIndex = 7;
		this.label_paivitys_vali.Text = "sekunnin valein";
		this.label_paivitys_vali.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
		// 
		// picture_nayta_vnakyma
		// 
		this.picture_nayta_vnakyma.Anchor = AnchorStyles.Bottom|AnchorStyles.Left;
		this.picture_nayta_vnakyma.Image = ((System.Drawing.Image)(resources.GetObject("picture_nayta_vnakyma.Image")));
		this.picture_nayta_vnakyma.Location = new System.Drawing.Point(5, 303);
		this.picture_nayta_vnakyma.Name = "picture_nayta_vnakyma";
		this.picture_nayta_vnakyma.Size = new System.Drawing.Size(16, 16);
		this.picture_nayta_vnakyma.TabIndex = 8;
		this.picture_nayta_vnakyma.TabStop = false;
		this.picture_nayta_vnakyma.Click += new System.EventHandler(this.Picture_nayta_vnakymaClick);
		// 
		// picture_nayta_lomakkeet
		// 
		this.picture_nayta_lomakkeet.Anchor = AnchorStyles.Bottom|AnchorStyles.Left;
		this.picture_nayta_lomakkeet.Image = ((System.Drawing.Image)(resources.GetObject("picture_nayta_lomakkeet.Image")));
		this.picture_nayta_lomakkeet.Location = new System.Drawing.Point(27, 303);
		this.picture_nayta_lomakkeet.Name = "picture_nayta_lomakkeet";
		this.picture_nayta_lomakkeet.Size = new System.Drawing.Size(16, 16);
		this.picture_nayta_lomakkeet.TabIndex = 9;
		this.picture_nayta_lomakkeet.TabStop = false;
		this.picture_nayta_lomakkeet.Click += new System.EventHandler(this.Picture_nayta_lomakkeetClick);
		// 
		// TabsForm
		// 
		this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
		this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
		this.ClientSize = new System.Drawing.Size(554, 325);
		this.Controls.Add(this.picture_nayta_lomakkeet);
		this.Controls.Add(this.picture_nayta_vnakyma);
		this.Controls.Add(this.label_paivitys_vali);
		this.Controls.Add(this.combo_paivitys_vali);
		this.Controls.Add(this.check_automaattipaivitys);
		this.Controls.Add(this.nappula_minimoi);
		this.Controls.Add(this.tabControl1);
		this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
		this.MaximizeBox = false;
		this.Name = "Valilehdetlomake";
		this.Padding = new System.Windows.Forms.Padding(5);
		this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide;
		this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
		this.Text = "Välilehdet";
		this.Shown += new System.EventHandler(this.ValilehdetlomakeShown);
		this.Enter += new System.EventHandler(this.ValilehdetlomakeEnter);
		this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.ValilehdetlomakeFormClosing);
		this.Resize += new System.EventHandler(this.ValilehdetlomakeResize);
		((System.ComponentModel.ISupportInitialize)(this.picture_nayta_vnakyma)).EndInit();
		((System.ComponentModel.ISupportInitialize)(this.picture_nayta_lomakkeet)).EndInit();
		this.ResumeLayout(false);
	}
}
