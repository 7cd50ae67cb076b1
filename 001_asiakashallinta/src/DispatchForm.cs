using System;
using System.Collections.Generic;
using System.Windows.Forms;
using log4net;
using Utils.MessageBoxExLib;
using asiakashallinta;

/// <summary>
/// Lähetelomake: asiakkaan lääkärinlähete diagnooseineen ja toimenpiteineen. Lääkärit
/// lisätään LaakariFormilla ja maksaja valitaan asiakaslomakkeelta.
/// </summary>
public partial class DispatchForm : BrivavikForm
{
	private static readonly ILog log = LogManager.GetLogger(typeof(DispatchForm));

	private CustomerForm asiakaslomake;
	private Asiakas asiakas;
	private Asiakas maksaja;
	private Lahete lahete;

	private List<Laakari> laakarit = new List<Laakari>();
	private List<Toimenpide> toimenpiteet = new List<Toimenpide>();
	// lähetteen toimenpiteet, myös poistettaviksi merkityt (Poistettu = 1)
	private List<LahetteenToimenpide> lahetteenToimenpiteet = new List<LahetteenToimenpide>();

	/// <summary>
	/// Uusi lähete, kun vanha on null; muuten vanhan lähetteen muokkaus.
	/// </summary>
	public DispatchForm(CustomerForm alomake, Asiakas asiak, Lahete vanha)
	{
		asiakaslomake = alomake;
		asiakas = asiak;
		lahete = vanha;

		InitializeComponent();
		paivitaTekstit();

		text_asiakas.Text = asiakas.ToString();
		date_paivamaara.Value = DateTime.Now;
		date_vahinkopaiva.Value = DateTime.Now;

		if (Diagnoosi.Diagnoosit.Count == 0)
		{
			Diagnoosi.lueDiagnoosit();
		}
		foreach (Diagnoosi d in Diagnoosi.Diagnoosit)
		{
			combo_diagnoosi.Items.Add(d);
		}

		try
		{
			foreach (Toimenpide t in ServiceFactory.annaToimenpideDAO().annaKaikki())
			{
				if (t.Poistettu == 0)
				{
					toimenpiteet.Add(t);
					combo_toimenpide.Items.Add(t.Koodi + " " + t.Nimi);
				}
			}
			foreach (Laakari l in ServiceFactory.GetDoctorService().annaKaikki())
			{
				if (l.Poistettu == 0)
				{
					laakarit.Add(l);
					combo_laakari.Items.Add(l);
				}
			}
			if (lahete != null)
			{
				naytaLahete();
			}
		}
		catch (Exception ex)
		{
			log.Error(ex.ToString());
			Huomiolomake hl = new Huomiolomake(ex);
			hl.ShowDialog();
		}
	}

	private void paivitaTekstit()
	{
		this.Text = Translator.Translate("Lahetelomake", "form_otsikko");
		label_asiakas.Text = Translator.Translate("Lahetelomake", "label_asiakas");
		label_paivamaara.Text = Translator.Translate("Lahetelomake", "label_paivamaara");
		label_laakari.Text = Translator.Translate("Lahetelomake", "label_laakari");
		button_uusi_laakari.Text = Translator.Translate("Lahetelomake", "button_uusi_laakari");
		button_muokkaa_laakari.Text = Translator.Translate("Lahetelomake", "button_muokkaa_laakari");
		label_maksaja.Text = Translator.Translate("Lahetelomake", "label_maksaja");
		button_valitse_maksaja.Text = Translator.Translate("Lahetelomake", "button_valitse_maksaja");
		label_diagnoosit.Text = Translator.Translate("Lahetelomake", "label_diagnoosit");
		button_lisaa_diagnoosi.Text = Translator.Translate("Lahetelomake", "button_lisaa");
		button_poista_diagnoosi.Text = Translator.Translate("Lahetelomake", "button_poista_valittu");
		label_toimenpiteet.Text = Translator.Translate("Lahetelomake", "label_toimenpiteet");
		button_lisaa_toimenpide.Text = Translator.Translate("Lahetelomake", "button_lisaa");
		button_poista_toimenpide.Text = Translator.Translate("Lahetelomake", "button_poista_valittu");
		label_kaynti_maara.Text = Translator.Translate("Lahetelomake", "label_kaynti_maara");
		label_omavastuu.Text = Translator.Translate("Lahetelomake", "label_omavastuu");
		check_maksusitoumus.Text = Translator.Translate("Lahetelomake", "check_maksusitoumus");
		label_vakuutus_nro.Text = Translator.Translate("Lahetelomake", "label_vakuutus_nro");
		label_vahinko_nro.Text = Translator.Translate("Lahetelomake", "label_vahinko_nro");
		label_vahinkopaiva.Text = Translator.Translate("Lahetelomake", "label_vahinkopaiva");
		label_tavoite.Text = Translator.Translate("Lahetelomake", "label_tavoite");
		label_vasta_aiheet.Text = Translator.Translate("Lahetelomake", "label_vasta_aiheet");
		button_poista.Text = Translator.Translate("Lahetelomake", "button_poista");
		button_tallenna.Text = Translator.Translate("Lahetelomake", "button_tallenna");
		button_sulje.Text = Translator.Translate("Lahetelomake", "button_sulje");
	}

	/// <summary>
	/// Täyttää kentät muokattavan lähetteen tiedoilla.
	/// </summary>
	private void naytaLahete()
	{
		date_paivamaara.Value = lahete.Paivamaara;
		combo_laakari.SelectedIndex = laakarit.FindIndex(l => l.Laakari_id == lahete.Laakari_id);
		if (lahete.Maksaja_id != 0 && lahete.Maksaja_id != -1)
		{
			SetPayer(ServiceFactory.annaAsiakas(lahete.Maksaja_id));
		}
		// diagnoosit ovat välilyönnein erotettuja koodeja
		if (lahete.Diagnoosit != null && !lahete.Diagnoosit.StartsWith("(#)"))
		{
			foreach (string koodi in lahete.Diagnoosit.Split(new char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries))
			{
				Diagnoosi d = Diagnoosi.etsiDiagnoosi(koodi);
				list_diagnoosit.Items.Add(d != null ? (object)d : new Diagnoosi(koodi, ""));
			}
		}
		foreach (LahetteenToimenpide lt in ServiceFactory.annaLahetteenToimenpideDAO().annaKaikki())
		{
			if (lt.Lahete_id == lahete.Lahete_id && lt.Poistettu == 0)
			{
				lahetteenToimenpiteet.Add(lt);
			}
		}
		listaaToimenpiteet();
		text_kaynti_maara.Text = lahete.Kaynti_maara.ToString();
		text_omavastuu.Text = lahete.Omavastuu.ToString("f2");
		check_maksusitoumus.Checked = (lahete.Maksusitoumus == 1);
		text_vakuutus_nro.Text = lahete.Vakuutus_nro;
		text_vahinko_nro.Text = lahete.Vahinko_nro;
		if (lahete.Maksu_paiva > date_vahinkopaiva.MinDate)
		{
			date_vahinkopaiva.Value = lahete.Maksu_paiva;
		}
		text_tavoite.Text = lahete.Tavoite;
		text_vasta_aiheet.Text = lahete.Vasta_aiheet;
		button_poista.Visible = true;
	}

	private void listaaToimenpiteet()
	{
		list_toimenpiteet.Items.Clear();
		foreach (LahetteenToimenpide lt in lahetteenToimenpiteet)
		{
			if (lt.Poistettu == 0)
			{
				list_toimenpiteet.Items.Add(lt.Koodi + " " + lt.Nimi + " x " + lt.Kappalemaara);
			}
		}
	}

	/// <summary>
	/// Asiakaslomake antaa lähetteen maksajan.
	/// </summary>
	public void SetPayer(Asiakas uusiMaksaja)
	{
		maksaja = uusiMaksaja;
		text_maksaja.Text = (maksaja == null ? "" : maksaja.ToString());
	}

	/// <summary>
	/// LaakariForm antaa tallennetun uuden lääkärin, joka valitaan lähetteelle.
	/// </summary>
	public void AddDoctor(Laakari laakari)
	{
		laakarit.Add(laakari);
		combo_laakari.Items.Add(laakari);
		combo_laakari.SelectedIndex = combo_laakari.Items.Count - 1;
	}

	/// <summary>
	/// LaakariForm antaa muokatun lääkärin.
	/// </summary>
	public void UpdateDoctor(Laakari laakari)
	{
		int i = laakarit.IndexOf(laakari);
		if (i >= 0)
		{
			combo_laakari.Items[i] = laakari;
			combo_laakari.SelectedIndex = i;
		}
	}

	void Button_uusi_laakariClick(object sender, EventArgs e)
	{
		LaakariForm laakarilomake = new LaakariForm(this);
		laakarilomake.MdiParent = this.MdiParent;
		laakarilomake.Show();
	}

	void Button_muokkaa_laakariClick(object sender, EventArgs e)
	{
		if (combo_laakari.SelectedIndex >= 0)
		{
			LaakariForm laakarilomake = new LaakariForm(this, laakarit[combo_laakari.SelectedIndex]);
			laakarilomake.MdiParent = this.MdiParent;
			laakarilomake.Show();
		}
	}

	void Button_valitse_maksajaClick(object sender, EventArgs e)
	{
		CustomerForm maksajalomake = new CustomerForm();
		maksajalomake.MdiParent = this.MdiParent;
		if (maksaja == null)
		{
			maksajalomake.OpenWithReferral(this);
		}
		else
		{
			maksajalomake.OpenExistingWithReferral(this, maksaja);
		}
	}

	void Button_lisaa_diagnoosiClick(object sender, EventArgs e)
	{
		if (combo_diagnoosi.SelectedItem != null && !list_diagnoosit.Items.Contains(combo_diagnoosi.SelectedItem))
		{
			list_diagnoosit.Items.Add(combo_diagnoosi.SelectedItem);
		}
	}

	void Button_poista_diagnoosiClick(object sender, EventArgs e)
	{
		if (list_diagnoosit.SelectedIndex >= 0)
		{
			list_diagnoosit.Items.RemoveAt(list_diagnoosit.SelectedIndex);
		}
	}

	void Button_lisaa_toimenpideClick(object sender, EventArgs e)
	{
		if (combo_toimenpide.SelectedIndex < 0)
		{
			return;
		}
		Toimenpide t = toimenpiteet[combo_toimenpide.SelectedIndex];
		LahetteenToimenpide lt = new LahetteenToimenpide();
		lt.Toimenpide_id = t.Id;
		lt.Koodi = t.Koodi;
		lt.Nimi = t.Nimi;
		lt.Korvaus = t.Korvaus;
		lt.Kappalemaara = (int)numeric_kappalemaara.Value;
		lahetteenToimenpiteet.Add(lt);
		listaaToimenpiteet();
	}

	void Button_poista_toimenpideClick(object sender, EventArgs e)
	{
		// listan rivi vastaa järjestyksessä poistamattomia toimenpiteitä
		int rivi = list_toimenpiteet.SelectedIndex;
		foreach (LahetteenToimenpide lt in lahetteenToimenpiteet)
		{
			if (lt.Poistettu == 0 && rivi-- == 0)
			{
				lt.Poistettu = 1;
				break;
			}
		}
		listaaToimenpiteet();
	}

	void Button_tallennaClick(object sender, EventArgs e)
	{
		int kayntiMaara = 0;
		double omavastuu = 0;
		if ((text_kaynti_maara.Text.Trim().Length > 0 && !int.TryParse(text_kaynti_maara.Text.Trim(), out kayntiMaara))
			|| (text_omavastuu.Text.Trim().Length > 0 && !double.TryParse(text_omavastuu.Text.Trim().Replace(".", ",").Replace(",", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator), out omavastuu)))
		{
			MessageBoxEx virhe = ServiceFactory.CreateMessageBox();
			virhe.Caption = Translator.Translate("Lahetelomake", "virhe_otsikko");
			virhe.Text = Translator.Translate("Lahetelomake", "virheellinen_luku");
			virhe.Show();
			return;
		}

		bool uusi = (lahete == null);
		if (uusi)
		{
			lahete = new Lahete();
			lahete.Asiakas_id = asiakas.Asiakas_id;
		}
		lahete.Paivamaara = date_paivamaara.Value;
		lahete.Laakari_id = (combo_laakari.SelectedIndex >= 0 ? laakarit[combo_laakari.SelectedIndex].Laakari_id : 0);
		lahete.Maksaja_id = (maksaja == null ? 0 : maksaja.Asiakas_id);
		List<string> koodit = new List<string>();
		foreach (Diagnoosi d in list_diagnoosit.Items)
		{
			koodit.Add(d.Koodi);
		}
		lahete.Diagnoosit = string.Join(" ", koodit.ToArray());
		lahete.Toimenpiteet = "";
		lahete.Kaynti_maara = kayntiMaara;
		lahete.Omavastuu = omavastuu;
		lahete.Maksusitoumus = (check_maksusitoumus.Checked ? 1 : 0);
		lahete.Vakuutus_nro = text_vakuutus_nro.Text;
		lahete.Vahinko_nro = text_vahinko_nro.Text;
		lahete.Maksu_paiva = date_vahinkopaiva.Value;
		lahete.Tavoite = text_tavoite.Text;
		lahete.Vasta_aiheet = text_vasta_aiheet.Text;

		try
		{
			IReferralService laheteDAO = ServiceFactory.GetReferralService();
			if (uusi)
			{
				laheteDAO.tallenna(lahete);
			}
			else
			{
				laheteDAO.paivita(lahete);
			}

			// uudet toimenpiteet lisätään, vanhat päivitetään (poistetut Poistettu = 1)
			ILahetteenToimenpideDAO toimenpideDAO = ServiceFactory.annaLahetteenToimenpideDAO();
			foreach (LahetteenToimenpide lt in lahetteenToimenpiteet)
			{
				lt.Lahete_id = lahete.Lahete_id;
				if (lt.Id == 0)
				{
					if (lt.Poistettu == 0)
					{
						toimenpideDAO.tallenna(lt);
					}
				}
				else
				{
					toimenpideDAO.paivita(lt);
				}
			}
		}
		catch (Exception ex)
		{
			log.Error(ex.ToString());
			Huomiolomake hl = new Huomiolomake(ex);
			hl.ShowDialog();
			return;
		}

		asiakaslomake.OnReferralAdded(lahete);
		Close();
	}

	void Button_poistaClick(object sender, EventArgs e)
	{
		MessageBoxEx vahvistus = ServiceFactory.CreateConfirmMessageBox();
		vahvistus.Caption = Translator.Translate("Lahetelomake", "poisto_otsikko");
		vahvistus.Text = Translator.Translate("Lahetelomake", "haluatko_poistaa");
		if (vahvistus.Show() != "kylla")
		{
			return;
		}
		try
		{
			lahete.Poistettu = 1;
			ServiceFactory.GetReferralService().paivita(lahete);
		}
		catch (Exception ex)
		{
			log.Error(ex.ToString());
			Huomiolomake hl = new Huomiolomake(ex);
			hl.ShowDialog();
			return;
		}
		asiakaslomake.OnReferralRemoved(lahete);
		Close();
	}

	void Button_suljeClick(object sender, EventArgs e)
	{
		Close();
	}
}
