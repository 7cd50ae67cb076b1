using System;
using System.Drawing;
using System.Windows.Forms;
using System.IO;
using System.Threading;
using System.Drawing.Drawing2D;
using log4net;
using asiakashallinta;

public partial class SettingsForm : Form
{
	void Button_tausta_ei_saapunutClick(object sender, EventArgs e)
	{
		// The sample text box is the only place the chosen colour is kept. Every handler below
		// follows this pattern, using BackColor for backgrounds and ForeColor for text.
		ColorDialog cd = new ColorDialog();
		cd.Color = text_ei_saapunut.BackColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_ei_saapunut.BackColor = cd.Color;
		}
	}
	
	
	void Button_tausta_taukoClick(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_tauko.BackColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_tauko.BackColor = cd.Color;
		}
	}
	void Button_tausta_ruokataukoClick(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_ruokatauko.BackColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_ruokatauko.BackColor = cd.Color;
		}
	}
	
	void Button_tausta_poissaoloClick(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_poissaolo.BackColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_poissaolo.BackColor = cd.Color;
		}
	}
	
	void Button_tausta_tyoryhmaClick(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_tyoryhma.BackColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_tyoryhma.BackColor = cd.Color;
		}
	}
	void Button_tausta_kiinniClick(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_kiinni.BackColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_kiinni.BackColor = cd.Color;
		}
	}
	void Button_tausta_taustaClick(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_tausta.BackColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_tausta.BackColor = cd.Color;
		}
	}
	void Button_tausta_tyhjaClick(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_tyhja.BackColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_tyhja.BackColor = cd.Color;
		}
	}
	void Button_tausta_valintaClick(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_valinta.BackColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_valinta.BackColor = cd.Color;
		}
	}
	void Button_tausta_reunatClick(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_reunat.BackColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_reunat.BackColor = cd.Color;
		}
	}
	void Button_tausta_laskuClick(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_lasku.BackColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_lasku.BackColor = cd.Color;
		}
	}
	void Button_tausta_maksettuClick(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_maksettu.BackColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_maksettu.BackColor = cd.Color;
		}
	}
	
	void Button_tausta_muokattava1Click(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_muokattava1.BackColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_muokattava1.BackColor = cd.Color;
		}
	}
	void Button_tausta_muokattava2Click(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_muokattava2.BackColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_muokattava2.BackColor = cd.Color;
		}
	}
	
	void Button_tausta_kayntiClick(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_kaynti_varaus.BackColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_kaynti_varaus.BackColor = cd.Color;
		}
	}
	void Button_teksti_kayntiClick(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_kaynti_varaus.ForeColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_kaynti_varaus.ForeColor = cd.Color;
		}
	}
	void Button_teksti_varausClick(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_varaus.ForeColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_varaus.ForeColor = cd.Color;
		}
	}
	void Button_teksti_nettivarausClick(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_nettivaraus.ForeColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_nettivaraus.ForeColor = cd.Color;
		}
	}
	void Button_teksti_ei_saapunutClick(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_ei_saapunut.ForeColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_ei_saapunut.ForeColor = cd.Color;
		}
	}
	void Button_teksti_taukoClick(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_tauko.ForeColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_tauko.ForeColor = cd.Color;
		}
	}
	void Button_teksti_ruokataukoClick(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_ruokatauko.ForeColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_ruokatauko.ForeColor = cd.Color;
		}
	}
	
	void Button_teksti_poissaoloClick(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_poissaolo.ForeColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_poissaolo.ForeColor = cd.Color;
		}
	}
	void Button_teksti_tyoryhmaClick(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_tyoryhma.ForeColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_tyoryhma.ForeColor = cd.Color;
		}
	}
	void Button_teksti_valintaClick(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_valinta.ForeColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_valinta.ForeColor = cd.Color;
		}
	}
	void Button_teksti_laskuClick(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_lasku.ForeColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_lasku.ForeColor = cd.Color;
		}
	}
	void Button_teksti_maksettuClick(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_maksettu.ForeColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_maksettu.ForeColor = cd.Color;
		}
	}
	void Button_teksti_muokattava1Click(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_muokattava1.ForeColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_muokattava1.ForeColor = cd.Color;
		}
	}
	void Button_teksti_muokattava2Click(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_muokattava2.ForeColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_muokattava2.ForeColor = cd.Color;
		}
	}
	
	void Button_tausta_vapaa1Click(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_vapaa1_on.BackColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_vapaa1_on.BackColor = cd.Color;
		}
	}
	void Button_tausta_vapaa2Click(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_vapaa2_on.BackColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_vapaa2_on.BackColor = cd.Color;
		}
	}
	
	void Button_tausta_vapaa3Click(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_vapaa3_on.BackColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_vapaa3_on.BackColor = cd.Color;
		}
	}
	void Button_teksti_vapaa1Click(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_vapaa1_on.ForeColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_vapaa1_on.ForeColor = cd.Color;
		}
	}
	void Button_teksti_vapaa2Click(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_vapaa2_on.ForeColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_vapaa2_on.ForeColor = cd.Color;
		}
	}
	void Button_teksti_vapaa3Click(object sender, EventArgs e)
	{
		ColorDialog cd = new ColorDialog();
		cd.Color = text_vapaa3_on.ForeColor; // set the initial color of the dialog
		
		if (cd.ShowDialog() == DialogResult.OK) // if the user didn't cancel the dialog 
		{
			text_vapaa3_on.ForeColor = cd.Color;
		}
	}
	
	void Button_fonttiClick(object sender, EventArgs e)
	{
		try
		{
			FontDialog fd = new FontDialog();
			// The font label is refreshed even when the dialog is cancelled, showing the unchanged
			// temp_font. Errors are only logged and never shown to the user.
			fd.Font = temp_font;
			
			if (fd.ShowDialog() == DialogResult.OK)
			{
				temp_font = fd.Font;
			}
			text_fontti.Text = AppUtilities.DescribeFont(temp_font);
			
		}
		catch (Exception ex)
		{
			log.Error(ex.ToString());
		}
	}
	
	
	void Button_logo_poistaClick(object sender, EventArgs e)
	{
		// The picture box and the logo image are released first, because the open image locks its
		// file and File.Delete would fail. Relative paths resolve against the current working
		// directory. Failures are swallowed, so a locked file simply stays.
		pictureBox1.Image = null;
		if (yrityksenLogo != null) {
			yrityksenLogo.Dispose();
			yrityksenLogo = null;
		}
		try {
			System.IO.File.Delete("logo.gif");
		} catch (Exception) {
		}
		try {
			System.IO.File.Delete("logo.jpg");
		} catch (Exception) {
		}
		try {
			System.IO.File.Delete("logo.png");
		} catch (Exception) {
		}

	}
	
	void Button_logo_valitseClick(object sender, EventArgs e)
	{
		OpenFileDialog open = new OpenFileDialog();
		open.RestoreDirectory = true;
		open.Filter="Kuvatiedostot (*.gif, *.png, *.jpg)|*.gif;*.png;*.jpg|Kaikki tiedostot (*.*)|*.*";
		
		// The flush worker is paused for the whole dialog and image work, and re-enabled below
		// whether or not a file was chosen. When DatabaseThreadDelay is positive, this polls every
		// 100 ms until State is no longer 0.
		BufferFlushWorker puskuri = MainForm.Instance.Worker; 
		if (puskuri != null) {
			puskuri.FlushEnabled = false;
			if (Settings.DatabaseThreadDelay > 0) {
				while (puskuri.State == 0) {
					System.Threading.Thread.Sleep(100);
				}
			}
		} 
		
		try {
			System.IO.FileInfo fileInfo = null;

			if(open.ShowDialog()==DialogResult.OK)
			{
				fileInfo = new System.IO.FileInfo(@open.FileName);
			}
			if (fileInfo != null) {
				// Files picked through the all files filter are ignored unless their name ends in gif,
				// jpg or png, ignoring case. The current logo is still reloaded afterwards.
				if (fileInfo.Name.EndsWith(".gif", StringComparison.OrdinalIgnoreCase)  || fileInfo.Name.EndsWith(".jpg", StringComparison.OrdinalIgnoreCase)  || fileInfo.Name.EndsWith(".png", StringComparison.OrdinalIgnoreCase) ) {
					// Image.FromFile keeps its file locked until the image is disposed, so the logo is
					// released before the deletes below, which would otherwise fail silently.
					pictureBox1.Image = null;
					if (yrityksenLogo != null) {
						yrityksenLogo.Dispose();
						yrityksenLogo = null;
					}
			
					// All three extensions are removed before saving, because showLogo prefers gif,
					// then png, then jpg, and a leftover file of another type would be shown instead
					// of the new one.
					try {
						System.IO.File.Delete("logo.gif");
					} catch (Exception) {
					}
					 try {
						System.IO.File.Delete("logo.jpg");
					} catch (Exception) {
					}	
					 try {
						System.IO.File.Delete("logo.png");
					} catch (Exception) {
					}	
					// The image is loaded from a local copy, so the user's own file is never held
					// locked by Image.FromFile.
					try {
						System.IO.File.Copy(fileInfo.FullName, "tmp" + fileInfo.Extension);
					} catch (Exception) 
					{
					}
			
					Image ori = Image.FromFile("tmp" + fileInfo.Extension);
	            	Image thumb = resizeImage(ori, new Size(200, 100));
	            	// The logo keeps the extension of the chosen file, so at most one logo.* exists
	            	// after this.
	            	thumb.Save("logo" + fileInfo.Extension);
					// ori must be disposed before tmp is deleted, or its file lock makes the delete
					// fail.
					ori.Dispose();
					thumb.Dispose();
					try {
						System.IO.File.Delete("tmp" + fileInfo.Extension);
					} catch (Exception) 
					{
					}
			
				}
			} 
		
		} finally {
			if (puskuri != null) {
				puskuri.FlushEnabled = true;
			}	
		}
		
		showLogo();
				
	}
	
	
	/// <summary>
	/// Always clears and disposes the previous image before loading, so only one logo file is held
	/// open at a time. If none of the three files exists, the box is left empty.
	/// </summary>
	void showLogo () {
		pictureBox1.Image = null;
		if (yrityksenLogo != null) {
			yrityksenLogo.Dispose();
			yrityksenLogo = null;
		}
		if (System.IO.File.Exists("logo.gif"))
			yrityksenLogo = Image.FromFile("logo.gif"); 
		else if (System.IO.File.Exists("logo.png"))
			yrityksenLogo = Image.FromFile("logo.png"); 
		else if (System.IO.File.Exists("logo.jpg"))
			yrityksenLogo = Image.FromFile("logo.jpg");
		
		pictureBox1.Image = yrityksenLogo;
	}
	
	
	/// <summary>
	/// Scales by the smaller of the two width and height ratios so the result fits inside size and
	/// keeps its aspect ratio. For example, 800x200 into 200x100 gives ratios 0.25 and 0.5, so 0.25
	/// is used and the result is 200x50. Small images are enlarged: 50x50 gives ratios 4 and 2, so
	/// 2 is used and the result is 100x100. The caller owns and must dispose the returned bitmap.
	/// </summary>
	static Image resizeImage(Image imgToResize, Size size) {
		int sourceWidth = imgToResize.Width;
		int sourceHeight = imgToResize.Height;

		float nPercent = 0;
		float nPercentW = 0;
		float nPercentH = 0;

		nPercentW = size.Width / (float)sourceWidth;
		nPercentH = size.Height / (float)sourceHeight;

		if (nPercentH < nPercentW) {
			nPercent = nPercentH;
		} else {
			nPercent = nPercentW;
		}

		// The int casts truncate, so a 333x100 source at ratio 0.6006 gives 199x60 rather than
		// 200x60.
		int destWidth = (int)(sourceWidth * nPercent);
		int destHeight = (int)(sourceHeight * nPercent);

		Bitmap b = new Bitmap(destWidth, destHeight);
		Graphics g = Graphics.FromImage((Image)b);
		g.InterpolationMode = InterpolationMode.HighQualityBicubic;

		g.DrawImage(imgToResize, 0, 0, destWidth, destHeight);
		g.Dispose();

		return (Image)b;
	}
	
	/// <summary>
	/// Every checked item must be an ApuLuokka or the cast throws. The method returns false when
	/// nothing is checked.
	/// </summary>
	bool onkoChecked(CheckedListBox list, int id) {
		for (int i = 0; i < list.CheckedItems.Count; i++) {
			ApuLuokka item = (ApuLuokka)list.CheckedItems[i];
			if (item.Luku == id) {
				return true;
			}
		}
		return false;
	}
	/// <summary>
	/// Column 3 must hold a boxed int in every row scanned, and column 0 a boxed bool. A null cell
	/// makes the cast throw. The first matching row decides, and an id with no row counts as
	/// unchecked.
	/// </summary>
	bool onkoCheckedTurv(int id) {
		foreach (DataGridViewRow rivi in dataGridView1.Rows) {				
			if ((int)rivi.Cells[3].Value == id) {
				return (bool)rivi.Cells[0].Value;
			}
		}
		return false;
	}
	
	/// <summary>
	/// Returns false when the row's column 2 text equals the first combo_arvot value or when no row
	/// has the id. Any other value returns true.
	/// </summary>
	bool turvVainTyontekija(int id) {
		foreach (DataGridViewRow rivi in dataGridView1.Rows) {				
			if ((int)rivi.Cells[3].Value == id) {
				if ((string)rivi.Cells[2].Value == combo_arvot[0])
					return false;
				else 
					return true;
			}
		}
		return false;
	}
	
	
	void PictureBox2Click(object sender, EventArgs e)
	{
		string tag = "";
		int selectedTab = this.tabControl1.SelectedIndex;
		// Each case maps a tab index to an anchor in the help page, so reordering the tabs means
		// updating this switch. Any other index, including -1 when no tab is selected, opens the
		// general settings topic.
		switch (selectedTab) {
				case 0: 
					tag = "aloitusopas_yritystiedot";
					break;
				case 1: 
					tag = "aloitusopas_yhteysasetukset";
					break;
				case 2: 
					tag = "aloitusopas_admin";
					break;
				case 3: 
					tag = "aloitusopas_kayttaytyminen";
					break;
				case 4: 
					tag = "aloitusopas_varit";
					break;
				case 5: 
					tag = "aloitusopas_ulkoasu";
					break;
				case 6: 
					tag = "aloitusopas_yrityslogo";
					break;
				case 7: 
					tag = "aloitusopas_muokattavatTapahtumat";
					break;
				case 8: 
					tag = "aloitusopas_turvallisuus";
					break;
			default:
				tag = "asetukset";
				break;
		}
		Help.ShowHelp(this, "Asiakashallinta.chm", HelpNavigator.Topic, "aloitusopas.htm#" + tag);

	}
	
	void Check_pankki_edistynytCheckedChanged(object sender, EventArgs e)
	{
		// The port label, port field and debug option are shown or hidden together with the
		// advanced checkbox.
		label_pankki_portti.Visible = check_pankki_edistynyt.Checked;
		text_pankki_portti.Visible = check_pankki_edistynyt.Checked;
		check_pankki_debug.Visible = check_pankki_edistynyt.Checked;
	}

	protected override void Dispose(bool disposing)
	{
		if (disposing && components != null) {
			components.Dispose();
		}
		base.Dispose(disposing);
	}

}
