/*
 * Event handlers for a customer form that opens as an MDI child: editing and saving the customer,
 * restoring a deleted one, deleting, opening related child forms (evaluations, statements,
 * referrals, visits, ledger), printing a customer card over several pages and exporting a CSV
 * file. The static OpenForms list keeps customer forms in opening order. ValittuAsiakas reads it
 * newest first, paivitaValittuAsiakas shows that customer in the main window's status bar, and the
 * closing handler removes its form and refreshes the bar. Printing keeps its progress in fields
 * that nappula_tulosta_click resets before Print, so each PrintPage call carries on where the
 * previous page stopped.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Drawing.Printing;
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
		// ValittuAsiakas rescans OpenForms on each call. When no open form holds a customer, the
		// status bar name is cleared with an empty string.
		if (ValittuAsiakas() == null)
		{
			MainForm.Instance.asetaValitunAsiakkaanNimi("");
		}
		else
		{
			// The status text is the translated prefix followed directly by the customer's
			// ToString result.
			MainForm.Instance.asetaValitunAsiakkaanNimi(Translator.Translate("MainForm", "valittu_asiakas_statusbarissa")
					+ ValittuAsiakas().ToString());
		}
	}

	/**
	 * vaihdetaan formin kokoa
	 */
	private void AsiakaslomakeSizeChanged(object sender, EventArgs e)
	{
		// Returning here also leaves edellinen_korkeus and edellinen_leveys at their size before
		// minimizing, so the next restore is measured against that size.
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

		// Both lists are resized against the same previous height, so the stored size may only be
		// updated after both calls.
		AppUtilities.ResizeControlsVertically(this, valid_controls, edellinen_korkeus);
		AppUtilities.ResizeControlsVertically(this, labels, edellinen_korkeus);

		// These become the baseline for the next SizeChanged event.
		edellinen_korkeus = this.Size.Height;
		edellinen_leveys = this.Size.Width;
	}

	private void Button_tulosta_varauksetClick(object sender, EventArgs e)
	{
		if (asiakas != null)
		{
			// Reservations are printed only for a customer whose id is neither 0 nor -1.
			if (asiakas.Asiakas_id != 0 && asiakas.Asiakas_id != -1)
			{
				asiakas.TulostaVaraukset();
			}
		}
	}

	private void TabControl1SelectedIndexChanged(object sender, EventArgs e)
	{
		// The first tab can always be selected, and leaving the other tabs needs no check.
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
			// The logged-in employee whose Tyontekija_id matches the customer's keeps the chosen
			// tab. Anyone else reaching this branch is sent back to tab 0 and shown a message.
			// With permission level 1 and no customer loaded, the branch is skipped and the tab
			// change stands.
			if (asiakas != null && ServiceFactory.KirjautunutTyontekija != null)
			{
				if (ServiceFactory.KirjautunutTyontekija.Tyontekija_id == asiakas.Tyontekija_id)
				{
					return;
				}
			}
			// Setting SelectedIndex raises this handler again with index 0, which returns at the
			// first check, so there is no recursion.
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
			// The label's visibility gates opening, and the ledger form receives the result of
			// onkoMaksamattomiaLaskuja.
			LedgerForm l = new LedgerForm(asiakas.onkoMaksamattomiaLaskuja());
			l.MdiParent = this.MdiParent; // mainform
			l.Show();
		}
	}

	/**
	 * avoimet asiakaslomakkeet avausjärjestyksessä
	 */
	private static List<CustomerForm> OpenForms = new List<CustomerForm>();

	/// <summary>
	/// Used by the Shown handler to record failures while loading employees and customer groups.
	/// </summary>
	private static readonly log4net.ILog log = log4net.LogManager.GetLogger(typeof(CustomerForm));

	/**
	 * viimeksi avatun asiakaslomakkeen asiakas, null jos yhtään asiakasta ei ole auki
	 */
	public static Asiakas ValittuAsiakas()
	{
		// The scan runs from the most recently opened form backwards and skips forms without a
		// customer. For example, with forms [A holding customer X, B empty], the result is X.
		for (int i = OpenForms.Count - 1; i >= 0; i--)
		{
			if (OpenForms[i].asiakas != null)
			{
				return OpenForms[i].asiakas;
			}
		}
		return null;
	}

	/**
	 * luetaan lomakkeen kentät asiakkaaksi; avatun asiakkaan muut tiedot säilyvät
	 */
	private Asiakas lueKentatAsiakkaaksi()
	{
		// An open customer is rebuilt from its data row, so values the form does not show carry
		// into the result. A new customer is owned by the logged-in employee, if there is one.
		Asiakas uusi = (asiakas == null ? new Asiakas() : new Asiakas(asiakas.annaDataRow()));
		if (asiakas == null && ServiceFactory.KirjautunutTyontekija != null)
		{
			uusi.Tyontekija_id = ServiceFactory.KirjautunutTyontekija.Tyontekija_id;
		}
		uusi.Etunimi = boxi_etunimi.Text.Trim();
		uusi.Sukunimi = boxi_sukunimi.Text.Trim();
		uusi.Puhelinnumero = boxi_puhelinnumero.Text;
		uusi.Osoite = boxi_osoite.Text;
		uusi.Sahkoposti = boxi_sahkoposti.Text;
		uusi.Teksti1 = boxi_teksti1.Text;
		uusi.Teksti2 = boxi_teksti2.Text;
		uusi.Teksti3 = boxi_teksti3.Text;
		uusi.Teksti4 = boxi_teksti4.Text;
		// Teksti5 takes the birth-year box. Teksti6 and Teksti7 take text_ynimi and text_ytunnus
		// only when radio_yritys is checked; otherwise they are set to empty strings, which clears
		// earlier values.
		uusi.Teksti5 = boxi_syntymavuosi.Text.Trim();
		uusi.Teksti6 = (radio_yritys.Checked ? text_ynimi.Text.Trim() : "");
		uusi.Teksti7 = (radio_yritys.Checked ? text_ytunnus.Text.Trim() : "");
		uusi.Luku1 = (checkBox_luku1.Checked ? 1 : 0);
		// If no Asiakasryhma is selected, Luku2 keeps the value copied from the row, or the
		// default for a new customer.
		if (combo_asiakasryhma.SelectedItem is Asiakasryhma)
		{
			uusi.Luku2 = (combo_asiakasryhma.SelectedItem as Asiakasryhma).Asiakasryhma_id;
		}
		return uusi;
	}

	void Nappula_talletaClick(object sender, EventArgs e)
	{
		// poistettu asiakas palautetaan tallennettaessa
		if (asiakas != null && asiakas.Poistettu == 1)
		{
			// Restoring saves the current field values with Poistettu set to 0 through the
			// controller and returns, so talletaUlkoa is not run for a deleted customer.
			Asiakas palautettava = lueKentatAsiakkaaksi();
			palautettava.Poistettu = 0;
			kontrolleri.SaveCustomer(palautettava, false);
			return;
		}
		talletaUlkoa();
	}

	void Nappula_peruutaClick(object sender, EventArgs e)
	{
		Close();
	}

	void Nappula_poistaClick(object sender, EventArgs e)
	{
		if (asiakas != null)
		{
			kontrolleri.DeleteCustomer(asiakas);
		}
	}

	void salliMuokkausMuuttui(object sender, EventArgs e)
	{
		if (checkBox1.Checked)
		{
			EnableEditing();
		}
		else
		{
			DisableEditing();
		}
	}

	void ennusteenHaku(object sender, EventArgs e)
	{
		// ennusteet näytetään vain uutta asiakasta kirjoitettaessa
		if (boxi_asiakaslista.Visible)
		{
			asetaEnnusteet();
		}
	}

	void asiakasListaTuplaClick(object sender, EventArgs e)
	{
		// Each list row is a DataRowView; a double-click with nothing selected gives null and does
		// nothing.
		DataRowView valittu = boxi_asiakaslista.SelectedItem as DataRowView;
		if (valittu == null)
		{
			return;
		}
		kontrolleri.LoadCustomer(new Asiakas(valittu.Row));
		// The delete button is shown only when the form is not linked to any of the five related
		// forms.
		if (liittyy == null && myyntilomake == null && laskulomake == null && lahetelomake == null && fysioselvityslomake == null)
		{
			nappula_poista.Visible = true;
		}
		// Loading may change which customer is shown, so the status bar is refreshed.
		paivitaValittuAsiakas();
	}

	void Radio_yritysCheckedChanged(object sender, EventArgs e)
	{
		label_ynimi.Visible = radio_yritys.Checked;
		label_ytunnus.Visible = radio_yritys.Checked;
		text_ynimi.Visible = radio_yritys.Checked;
		text_ytunnus.Visible = radio_yritys.Checked;
	}

	void Radio_yksityisCheckedChanged(object sender, EventArgs e)
	{
		// Visibility depends only on radio_yritys.Checked, so both radio buttons share one
		// handler.
		Radio_yritysCheckedChanged(sender, e);
	}

	void Button_lisaa_arvioClick(object sender, EventArgs e)
	{
		Arvio arvio = new Arvio();
		// A new evaluation gets Tila 2 and the current time. Without a customer, Asiakas_id and
		// Asiakasryhma_id keep their defaults.
		arvio.Tila = 2;
		arvio.Paivamaara = DateTime.Now;
		if (ServiceFactory.KirjautunutTyontekija != null)
		{
			arvio.Tyontekija_id = ServiceFactory.KirjautunutTyontekija.Tyontekija_id;
		}
		if (asiakas != null)
		{
			arvio.Asiakas_id = asiakas.Asiakas_id;
			arvio.Asiakasryhma_id = asiakas.Luku2;
		}
		EvaluationForm arviolomake = new EvaluationForm(this, arvio, tyontekijalista, asiakasryhmalista);
		arviolomake.MdiParent = this.MdiParent;
		arviolomake.Show();
	}

	void Button_nayta_arvioClick(object sender, EventArgs e)
	{
		if (list_arviot.SelectedIndex < 0)
		{
			return;
		}
		// The list position is used directly as an index into asiakasarviot, so both must stay in
		// the same order.
		EvaluationForm arviolomake = new EvaluationForm(this, asiakasarviot[list_arviot.SelectedIndex], tyontekijalista, asiakasryhmalista);
		arviolomake.MdiParent = this.MdiParent;
		arviolomake.Show();
	}

	void List_arviotSelectedIndexChanged(object sender, EventArgs e)
	{
		naytaArvio();
	}

	void Boxi_kaynnitSelectedIndexChanged(object sender, EventArgs e)
	{
		naytaKaynti();
	}

	void Button_avaa_kayntiClick(object sender, EventArgs e)
	{
		// Entries with Kaynti_id 0 cannot be opened; printing skips them the same way.
		if (boxi_kaynnit.SelectedIndex < 0 || kayntilista[boxi_kaynnit.SelectedIndex].Kaynti_id == 0)
		{
			return;
		}
		VisitForm kayntilomake = new VisitForm();
		kayntilomake.MdiParent = this.MdiParent;
		kayntilomake.alustaVanha(kayntilista[boxi_kaynnit.SelectedIndex]);
	}

	void Nappula_kaynnin_lisaysClick(object sender, EventArgs e)
	{
		if (asiakas != null)
		{
			// The visit is added using the field values currently in the form, not the customer as
			// last saved.
			kontrolleri.AddVisit(lueKentatAsiakkaaksi());
		}
	}

	void Button_lausunto_uusiClick(object sender, EventArgs e)
	{
		if (asiakas != null)
		{
			StatementForm lausuntolomake = new StatementForm(this, asiakas);
			lausuntolomake.MdiParent = this.MdiParent;
			lausuntolomake.Show();
		}
	}

	void Button_lausunto_avaaClick(object sender, EventArgs e)
	{
		if (asiakas != null && list_lausunnot.SelectedIndex >= 0)
		{
			// list_lausunnot's position indexes asiakaslausunnot, so the two lists must share
			// their order.
			StatementForm lausuntolomake = new StatementForm(this, asiakas, asiakaslausunnot[list_lausunnot.SelectedIndex]);
			lausuntolomake.MdiParent = this.MdiParent;
			lausuntolomake.Show();
		}
	}

	void List_lausunnotSelectedIndexChanged(object sender, EventArgs e)
	{
		naytaLausunto();
	}

	void Button_uusi_laheteClick(object sender, EventArgs e)
	{
		if (asiakas != null)
		{
			DispatchForm lahetelomake = new DispatchForm(this, asiakas, null);
			lahetelomake.MdiParent = this.MdiParent;
			lahetelomake.Show();
		}
	}

	void Button_nayta_laheteClick(object sender, EventArgs e)
	{
		// The type test also rejects an empty selection, because null is not a Lahete.
		if (asiakas != null && list_lahetteet.SelectedItem is Lahete)
		{
			DispatchForm lahetelomake = new DispatchForm(this, asiakas, list_lahetteet.SelectedItem as Lahete);
			lahetelomake.MdiParent = this.MdiParent;
			lahetelomake.Show();
		}
	}

	void List_lahetteetSelectedIndexChanged(object sender, EventArgs e)
	{
		naytaLahete();
	}

	void AsiakaslomakeShown(object sender, EventArgs e)
	{
		try
		{
			// The lists are loaded when the form is first shown. On failure the error is logged
			// and shown, and empty lists take their place so that later loops still run.
			tyontekijalista = ServiceFactory.GetEmployees();
			asiakasryhmalista = ServiceFactory.GetCustomerGroupService().annaKaikki();
		}
		catch (Exception ex)
		{
			log.Error(ex.ToString());
			Huomiolomake hl = new Huomiolomake(ex);
			hl.ShowDialog();
			tyontekijalista = new List<Tyontekija>();
			asiakasryhmalista = new List<Asiakasryhma>();
		}

		combo_asiakasryhma.Items.Clear();
		// A blank group with id 0 is the first item and the default selection. A customer whose
		// Luku2 is 0, or names a deleted group, keeps this blank entry selected.
		Asiakasryhma eiRyhmaa = new Asiakasryhma();
		eiRyhmaa.Asiakasryhma_id = 0;
		eiRyhmaa.Nimi = "";
		combo_asiakasryhma.Items.Add(eiRyhmaa);
		combo_asiakasryhma.SelectedIndex = 0;
		foreach (Asiakasryhma ryhma in asiakasryhmalista)
		{
			// Deleted groups are left out of the combo box, but a customer still assigned to one
			// is not changed here.
			if (ryhma.Poistettu == 1)
			{
				continue;
			}
			combo_asiakasryhma.Items.Add(ryhma);
			if (asiakas != null && asiakas.Luku2 == ryhma.Asiakasryhma_id)
			{
				combo_asiakasryhma.SelectedItem = ryhma;
			}
		}

		// lähetteiden koodit näytetään tiedostoista luetuilla nimillä
		if (LicenseForm.Option2Enabled && Diagnoosi.Diagnoosit.Count == 0)
		{
			// Diagnoses and procedures are read only while the Diagnoosit collection is empty, so
			// later forms reuse them.
			Diagnoosi.lueDiagnoosit();
			Toimenpide.lueToimenpiteet();
		}

		// FormShown is set before the customer's evaluations, statements and referrals are loaded.
		FormShown = true;

		if (asiakas != null)
		{
			LoadEvaluations();
			if (LicenseForm.UsesBusinessTypeRules)
			{
				LoadStatements();
			}
			if (LicenseForm.Option2Enabled)
			{
				LoadReferrals();
			}
			// Keeps asiakaslausunnot non-null when LoadStatements did not run or left it unset, so
			// index lookups on it do not meet null.
			if (asiakaslausunnot == null)
			{
				asiakaslausunnot = new List<Lausunto>();
			}
			AddEntriesToVisits();
		}
		else
		{
			// A form without a customer still gets an empty evaluation list for the index lookups
			// in the other handlers.
			asiakasarviot = new List<Arvio>();
		}
	}

	void AsiakaslomakeLocationChanged(object sender, EventArgs e)
	{
		// otsikkoriviä ei siirretä pääikkunan yläreunan yli
		if (this.Top < 0)
		{
			this.Top = 0;
		}
	}

	void suljettaEssa(object sender, FormClosingEventArgs e)
	{
		// Removing the form first lets the status bar fall back to the next most recently opened
		// customer.
		OpenForms.Remove(this);
		paivitaValittuAsiakas();
	}

	void nappula_tulosta_click(object sender, EventArgs e)
	{
		if (asiakas == null)
		{
			return;
		}
		PrintDocument dokumentti = new PrintDocument();
		dokumentti.PrintPage += new PrintPageEventHandler(tulostaKorttiSivu);
		printDialog1.Document = dokumentti;
		if (printDialog1.ShowDialog() == DialogResult.OK)
		{
			// Progress fields are reset only after the dialog is accepted, so every print starts
			// again from the heading and page 1.
			kayntejaTulostettu = 0;
			alkuTulostettu = false;
			sivuNumero = 1;
			dokumentti.Print();
		}
	}

	/**
	 * kirjoitetaan teksti rivitettynä sivulle ja siirretään kohtaa alaspäin
	 */
	private void tulostaTeksti(PrintPageEventArgs e, string teksti, Font fontti, ref float y)
	{
		if (teksti == null || teksti.Length == 0)
		{
			return;
		}
		// Measuring with the margin width gives the height of the wrapped text, and y moves down
		// by exactly that height.
		SizeF koko = e.Graphics.MeasureString(teksti, fontti, e.MarginBounds.Width);
		e.Graphics.DrawString(teksti, fontti, Brushes.Black, new RectangleF(e.MarginBounds.Left, y, e.MarginBounds.Width, koko.Height));
		y += koko.Height;
	}

	/**
	 * asiakaskortin sivu: ensin perustiedot, lisätiedot ja arvio, sitten käynnit niin monelle sivulle kuin tarvitaan
	 */
	private void tulostaKorttiSivu(object sender, PrintPageEventArgs e)
	{
		// Fonts are created on each page, and the print unit is set before any measuring.
		AppUtilities.asetaTulostusyksikko(e.Graphics);
		Font otsikkoFontti = new Font("Arial", 14, FontStyle.Bold);
		Font lihava = new Font("Arial", 10, FontStyle.Bold);
		Font fontti = new Font("Arial", 10);
		float y = e.MarginBounds.Top;

		// alkuTulostettu persists between PrintPage calls, so the customer details print only on
		// the first page.
		if (!alkuTulostettu)
		{
			tulostaTeksti(e, label_otsikko.Text, otsikkoFontti, ref y);
			y += fontti.GetHeight(e.Graphics);
			tulostaTeksti(e, label_syntymavuosi.Text + " " + boxi_syntymavuosi.Text, fontti, ref y);
			tulostaTeksti(e, label_osoite.Text + " " + boxi_osoite.Text, fontti, ref y);
			tulostaTeksti(e, label_puhelinnumero.Text + " " + boxi_puhelinnumero.Text, fontti, ref y);
			tulostaTeksti(e, label_sahkoposti.Text + " " + boxi_sahkoposti.Text, fontti, ref y);
			if (check_tulosta_lisatiedot.Checked)
			{
				TextBox[] boksit = { boxi_teksti1, boxi_teksti2, boxi_teksti3, boxi_teksti4 };
				Label[] otsikot = { label_teksti1, label_teksti2, label_teksti3, label_teksti4 };
				for (int i = 0; i < boksit.Length; i++)
				{
					// An extra field prints only when a translation for its label exists and its
					// box is not empty.
					if (Translator.ContainsLanguage("Asiakaslomake", "label_teksti" + (i + 1)) && boksit[i].Text.Length > 0)
					{
						y += fontti.GetHeight(e.Graphics) / 2;
						tulostaTeksti(e, otsikot[i].Text, lihava, ref y);
						tulostaTeksti(e, boksit[i].Text, fontti, ref y);
					}
				}
			}
			if (check_tulosta_arvio.Checked && list_arviot2.SelectedIndex >= 0)
			{
				// list_arviot2's position indexes asiakasarviot.
				Arvio arvio = asiakasarviot[list_arviot2.SelectedIndex];
				y += fontti.GetHeight(e.Graphics);
				tulostaTeksti(e, Translator.Translate("Arviolomake", "otsikko") + " " + list_arviot2.SelectedItem.ToString(), lihava, ref y);
				tulostaTeksti(e, label_arvioteksti1.Text + " " + arvio.Teksti1, fontti, ref y);
				tulostaTeksti(e, label_arvioteksti2.Text + " " + arvio.Teksti2, fontti, ref y);
				tulostaTeksti(e, label_arvioteksti3.Text + " " + arvio.Teksti3, fontti, ref y);
				tulostaTeksti(e, label_arvioteksti4.Text + " " + arvio.Teksti4, fontti, ref y);
			}
			y += fontti.GetHeight(e.Graphics);
			alkuTulostettu = true;
		}

		if (check_tulosta_kaynnit.Checked && kayntilista != null)
		{
			bool sivullaKaynteja = false;
			// kayntejaTulostettu persists between pages, so the next page resumes at the first
			// visit not yet printed.
			while (kayntejaTulostettu < kayntilista.Count)
			{
				Kaynti k = kayntilista[kayntejaTulostettu];
				// Id-0 entries are skipped. With a date range set, visits outside it are skipped;
				// both ends are inclusive because only dates are compared.
				if (k.Kaynti_id == 0 || (check_aikavali.Checked
					&& (k.Paivamaara.Date < date_tulostus_alku.Value.Date || k.Paivamaara.Date > date_tulostus_loppu.Value.Date)))
				{
					kayntejaTulostettu++;
					continue;
				}

				string teksti = k.Paivamaara.ToShortDateString();
				Palvelu palvelu = ServiceFactory.annaPalvelu(k.Palvelu_id);
				if (check_tulosta_palvelu.Checked && palvelu != null)
				{
					teksti = teksti + ", " + palvelu.Nimi;
				}
				if (check_kaynti_lisatiedot1.Checked && k.Teksti1 != null && k.Teksti1.Length > 0)
				{
					teksti = teksti + "\n" + k.Teksti1;
				}
				if (check_kaynti_lisatiedot2.Checked && k.Teksti2 != null && k.Teksti2.Length > 0)
				{
					teksti = teksti + "\n" + k.Teksti2;
				}

				// käynti, joka ei mahdu sivulle, tulostetaan seuraavalle sivulle
				float korkeus = e.Graphics.MeasureString(teksti, fontti, e.MarginBounds.Width).Height;
				// Requiring at least one visit on the page means a visit taller than a whole page
				// still prints instead of being deferred forever.
				if (sivullaKaynteja && y + korkeus > e.MarginBounds.Bottom)
				{
					// The page number goes at the bottom-right corner of the margins before
					// another page is requested.
					e.Graphics.DrawString(sivuNumero.ToString(), fontti, Brushes.Black, e.MarginBounds.Right, e.MarginBounds.Bottom);
					sivuNumero++;
					e.HasMorePages = true;
					return;
				}
				tulostaTeksti(e, teksti, fontti, ref y);
				y += fontti.GetHeight(e.Graphics) / 2;
				sivullaKaynteja = true;
				kayntejaTulostettu++;
			}
		}

		// Reached when the visits are finished or not printed at all, so this page is the last.
		e.Graphics.DrawString(sivuNumero.ToString(), fontti, Brushes.Black, e.MarginBounds.Right, e.MarginBounds.Bottom);
		e.HasMorePages = false;
	}

	void Button_xlsmClick(object sender, EventArgs e)
	{
		if (asiakas == null)
		{
			return;
		}
		SaveFileDialog tallennus = new SaveFileDialog();
		// The default file name is the surname and first name joined by an underscore, with a .csv
		// extension.
		tallennus.FileName = asiakas.Sukunimi + "_" + asiakas.Etunimi + ".csv";
		if (tallennus.ShowDialog() != DialogResult.OK)
		{
			return;
		}
		// asiakkaan tiedot ja käynnit puolipisteillä eroteltuina, yksi rivi kutakin
		List<string> rivit = new List<string>();
		rivit.Add(asiakas.Etunimi + ";" + asiakas.Sukunimi + ";" + asiakas.Teksti5 + ";" + asiakas.Osoite + ";" + asiakas.Puhelinnumero + ";" + asiakas.Sahkoposti);
		// Each visit line is taken from the list text, with ", " turned into the field separator;
		// for example "A, B" becomes "A;B".
		foreach (string kaynti in boxi_kaynnit.Items)
		{
			rivit.Add(kaynti.Replace(", ", ";"));
		}
		// The file is written as UTF-8, one line per entry, and replaces any existing file of that
		// name.
		System.IO.File.WriteAllLines(tallennus.FileName, rivit.ToArray(), System.Text.Encoding.UTF8);
	}

	protected override void Dispose(bool disposing)
	{
		// Components created by the designer are disposed only on an explicit Dispose, not from a
		// finalizer.
		if (disposing && (components != null))
		{
			components.Dispose();
		}
		base.Dispose(disposing);
	}

} // class CustomerForm
