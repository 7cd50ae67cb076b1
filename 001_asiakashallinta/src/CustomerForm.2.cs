using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using Utils.MessageBoxExLib;
using asiakashallinta;

public partial class CustomerForm : BrivavikForm
{

	/**
	 * paivitetaan valittu asiakas
	 */
	public static void paivitaValittuAsiakas()
	{
		if (ValittuAsiakas() == null)
		{
			MainForm.Instance.asetaValitunAsiakkaanNimi("");
		}
		else
		{
			MainForm.Instance.asetaValitunAsiakkaanNimi(Translator.Translate("MainForm", "valittu_asiakas_statusbarissa")
					+ ValittuAsiakas().ToString());
		}
	}

	/**
	 * vaihdetaan formin kokoa
	 */
	private void AsiakaslomakeSizeChanged(object sender, EventArgs e)
	{
		// Returning here also keeps the pre-minimize height stored, so restoring the window scales
		// from that height.
		if (WindowState == FormWindowState.Minimized)
		{
			// pieneksi kutristetaan, ei tehdä mitään
			return;
		}

		List<Control> valid_controls = new List<Control>();
		List<Control> labels = new List<Control>();
		valid_controls.Add((Control) boxi_teksti2);
		valid_controls.Add((Control) boxi_teksti3);
		valid_controls.Add((Control) boxi_teksti4);
		labels.Add((Control) label_teksti2);
		labels.Add((Control) label_teksti3);
		labels.Add((Control) label_teksti4);

		AppUtilities.ResizeControlsVertically(this, valid_controls, edellinen_korkeus);
		AppUtilities.ResizeControlsVertically(this, labels, edellinen_korkeus);

		// Both resize calls above scale from the same previous height, so the stored size is
		// updated only after both have run.
		edellinen_korkeus = this.Size.Height;
		edellinen_leveys = this.Size.Width;
	}

	private void Button_tulosta_varauksetClick(object sender, EventArgs e)
	{
		if (asiakas != null)
		{
			// Ids 0 and -1 print nothing.
			if (asiakas.Asiakas_id != 0 && asiakas.Asiakas_id != -1)
			{
				asiakas.TulostaVaraukset();
			}
		}
	}

	private void TabControl1SelectedIndexChanged(object sender, EventArgs e)
	{
		if (tabControl1.SelectedIndex == 0)
		{
			return;
		}
		if (Kayttooikeudet.AsiakkaanHenkKohtTietojenTarkastelu(0) == 2)
		{
			// ei oikeutta tarkastella lainkaan
			return;
		} 
		else 
			if (Kayttooikeudet.AsiakkaanHenkKohtTietojenTarkastelu(0) != 1 || asiakas != null)
		{
			// A customer owned by the logged-in employee keeps the history tab open; any other
			// case goes back to tab 0 with a message.
			if (asiakas != null && ServiceFactory.KirjautunutTyontekija != null)
			{
				if (ServiceFactory.KirjautunutTyontekija.Tyontekija_id == asiakas.Tyontekija_id)
				{
					return;
				}
			}
			// This assignment raises this handler again, which then returns at the tab-0 check.
			tabControl1.SelectedIndex = 0;
			MessageBoxEx m = ServiceFactory.CreateMessageBox();
			m.Caption = Translator.Translate("Asiakaslomake", "historia_estetty_otsikko");
			m.Text = Translator.Translate("Asiakaslomake", "historia_estetty");
			m.Show();
		}
	} // TabControl1SelectedIndexChanged

	void Label_maksamattomiaClick(object sender, EventArgs e)
	{
		if (label_maksamattomia.Visible)
		{
			LedgerForm l = new LedgerForm(asiakas.onkoMaksamattomiaLaskuja());
			l.MdiParent = this.MdiParent; // mainform
			l.Show();
		}
	}

	protected override void Dispose(bool disposing)
	{
		if (disposing && (components != null))
		{
			components.Dispose();
		}
		base.Dispose(disposing);
	}

} // class CustomerForm
