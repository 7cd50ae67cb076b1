/*
 * Builds and edits an invoice in a form with two grids: dataGridView1 holds billing-transaction
 * rows with net and gross prices, and dataGridView2 holds payments. Transactions are picked from
 * combo_tapahtumat. A transaction added as a row is removed from the combo, and deleting its row
 * puts it back. The huomioi_muokkaukset flag stops cell writes made by code from re-entering
 * DataGridView1CellValueChanged. Every row change ends in laskeYhteensa, which recomputes the
 * total labels. LaskulomakeShown loads all data, fills the controls from an existing lasku if
 * there is one, and then applies any preselected customer, worker or transactions.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;
using asiakashallinta;
using Utils.MessageBoxExLib;

public partial class InvoiceForm : BrivavikForm {
	#region Tapahtumat
	/// <summary>
	/// Both a customer and a transaction must be selected. Combo index 0 stands for a free "other"
	/// row built from an empty transaction; any other entry is added together with its read-only
	/// child rows.
	/// </summary>
	private void Button_lisaaClick (object sender, EventArgs e) {
		if (combo_asiakas.SelectedIndex < 0 || combo_tapahtumat.SelectedIndex < 0) {
			return;
		}

		if (combo_tapahtumat.SelectedIndex == 0) {
			lisaaRivi(null);
		} else {
			Laskutapahtuma lt = combo_tapahtumat.Items[combo_tapahtumat.SelectedIndex] as Laskutapahtuma;
			lisaaRivi(lt);
			lisaaPalvelunToimenpiteetKaynninLaskutapahtumalta(lt);
		}
	}

	private void lisaaPalvelunToimenpiteetKaynninLaskutapahtumalta(Laskutapahtuma lt) {
		// Child rows are added only for type 1 transactions and only when SalliKelaLaskutus is on.
		// Each type 7 transaction whose Isanta_id equals this transaction's id is added read-only,
		// unless ContainsRowWithId reports it is already in the grid.
		if (lt.Tyyppi == 1 && LicenseForm.SalliKelaLaskutus) {
			//Tälle käynnille tehdyt lisäpalvelut
			foreach (Laskutapahtuma palvelu in laskutapahtumat) {
				if (palvelu.Tyyppi == 7 && lt.Laskutapahtuma_id == palvelu.Isanta_id && !ContainsRowWithId(palvelu.Laskutapahtuma_id)) {
					this.lisaaRivi(palvelu, true);
				}
			}
		}
	}

	/// <summary>
	/// Lisää rivin laskulomakkeelle
	/// </summary>
	/// <param name="lt">Lisättävä laskutapahtuma</param>
	private void lisaaRivi(Laskutapahtuma lt) {
		this.lisaaRivi(lt, false);
	}

	/// <summary>
	/// The flag is cleared while the cells are filled, so these writes do not trigger the
	/// recalculation in DataGridView1CellValueChanged. It is restored before the totals are
	/// recomputed.
	/// </summary>
	private void lisaaRivi(Laskutapahtuma lt, bool vainLuku) {
		huomioi_muokkaukset = false;

		if (lt == null) { //Muu laskutapahtuma
			lt = new Laskutapahtuma();
			lt.Tyyppi = 0;
		} else {
			// Taking the transaction off the pick list keeps it from being added to the grid
			// twice.
			combo_tapahtumat.Items.Remove(lt); //Poistetaan valintalistalta
		}

		DataGridViewRow dgvr = dataGridView1.Rows[dataGridView1.Rows.Add()];

		// The quantity is MaaraYht when that is nonzero. Otherwise, for type 2 it is the absolute
		// Muutos of the first stock event whose Varastotapa_id matches Tapahtuma_id, and in all
		// other cases it is 1. Example: Hinta 30 with Muutos -3 gives quantity 3 and a unit price
		// of 10.
		double tuotteenKplMaara = 1; //Lisätäänkö vain 1 vai määrä ilmoitettu laskutapahtumassa?
		if (lt.MaaraYht == 0) {
			if (lt.Tyyppi == 2) {
				foreach (Varastotapahtuma vt in vtapahtumat) {
					if (vt.Varastotapa_id == lt.Tapahtuma_id) {
						tuotteenKplMaara = System.Math.Abs(vt.Muutos);
						break;
					}
				}
			}
		} else {
			tuotteenKplMaara = lt.MaaraYht;
		}

		double kplHinta = lt.Hinta / tuotteenKplMaara; //Hinta kappaletta kohden

		dgvr.Cells["laskutapahtuma"].Value = lt;
		dgvr.Cells["column_id"].Value = lt.Laskutapahtuma_id;

		//Tapahtuma, tai tapahtuman nappi
		if (lt.Tyyppi == 1 || lt.Tyyppi == 3) {
			dgvr.Cells["column_nayta_nappi"].Value = Translator.Translate("Laskulomake", "sarake_1");
		} else {
			dgvr.Cells["column_nayta_nappi"].Value = null;
		}
		dgvr.Cells["column_poista_nappi"].Value = Translator.Translate("Laskulomake", "sarake_2");
		dgvr.Cells["column_tapahtuma"].Value = lt.Tyyppi != 0 ? lt.ToString() : Translator.Translate("Laskulomake", "muu_tapahtuma");
		dgvr.Cells["column_selite"].Value = lt.Selite;

		// Hinta is read as a gross total. Example: Hinta 124, quantity 1, Alv 24 gives a net unit
		// price of 100 and a net total of 100. Ale 10 then gives 90 net and 111.60 gross. Type 7
		// rows fill only the compensation-basis column, so their empty price cells add nothing to
		// the totals.
		if (lt.Tyyppi != 7) {
			double vklhinta = kplHinta / (1.0 + lt.Alv / 100.0);
			dgvr.Cells["column_veroton_kplhinta"].Value = vklhinta.ToString("f2");
			dgvr.Cells["column_verollinen_kplhinta"].Value = kplHinta.ToString("f2");
			dgvr.Cells["column_maara"].Value = tuotteenKplMaara;
			dgvr.Cells["column_alv"].Value = lt.Alv;
			double vkokhinta = vklhinta * tuotteenKplMaara;
			dgvr.Cells["column_veroton_kokonaishinta"].Value = vkokhinta.ToString("f2");
			dgvr.Cells["column_ale_prosentti"].Value = lt.Ale_prosentti;
			double vyht = (1.0 - lt.Ale_prosentti / 100.0) * vkokhinta;
			dgvr.Cells["column_veroton_yht"].Value = vyht.ToString("f2");
			double uyht = vyht * (1.0 + lt.Alv / 100.0);
			dgvr.Cells["column_verollinen_yht"].Value = uyht.ToString("f2");
		} else {
			dgvr.Cells["column_korvausperuste"].Value = lt.Hinta.ToString("f2");
		}

		// Read-only rows are greyed, and their delete-button text is cleared. Because the delete
		// handler returns when that cell is null, these rows go only when their parent row is
		// deleted.
		if (vainLuku) {
			foreach (DataGridViewCell dgvc in dgvr.Cells) {
				dgvc.ReadOnly = true;
				dgvc.Style.BackColor = Color.LightGray;
			}
			dgvr.Cells["column_poista_nappi"].Value = null;
		}

		huomioi_muokkaukset = true;
		laskeYhteensa();
	}

	/// <summary>
	/// With null a new payment is built from the input controls. If the sum text does not parse, a
	/// message box is shown and no row is added. Maksutapa_id takes the combo index, and that same
	/// number is later used to index maksutavat.
	/// </summary>
	private void lisaaMaksusuoritus(Maksusuoritus ms) {
		if (ms == null) {
			//Luodaan uusi maksusuoritus
			ms = new Maksusuoritus();
			try {
				ms.Summa = Convert.ToDouble(textBox_maksusuoritus_summa.Text);
			} catch (Exception) {
				MessageBoxEx messageBox = ServiceFactory.CreateMessageBox();
				messageBox.Caption = Translator.Translate("Laskulomake", "virheellinen_summa_otsikko");
				messageBox.Text = Translator.Translate("Laskulomake", "virheellinen_summa");
				messageBox.Show();
				return;
			}
			ms.Kirjaus_paiva = dateTimePicker_maksusuoritus.Value.Date;
			ms.Maksu_paiva = dateTimePicker_maksusuoritus.Value.Date;
			ms.Maksutapa_id = combo_maksutapa.SelectedIndex;
		}

		dataGridView2.Rows.Add();

		// Rows.Add appends, so the new row is the last one.
		DataGridViewRow dgvr = dataGridView2.Rows[dataGridView2.Rows.Count - 1];
		dgvr.Cells["column_ms_kirjauspaiva"].Value = ms.Kirjaus_paiva;
		dgvr.Cells["column_ms_maksupaiva"].Value = ms.Maksu_paiva;
		dgvr.Cells["column_ms_maksutapa"].Value = maksutavat[ms.Maksutapa_id];
		dgvr.Cells["column_ms_selite"].Value = ms.Selite;
		dgvr.Cells["column_ms_arkistointitunnus"].Value = ms.Arkistointitunnus;
		dgvr.Cells["column_ms_summa"].Value = ms.Summa;
		dgvr.Cells["column_ms_valinta"].Value = false;
		dgvr.Cells["column_ms_id"].Value = ms.Id;

		this.laskeYhteensa();
	}

	/// <summary>
	/// Writing the cells below raises this event again. Clearing the flag first makes those nested
	/// calls return at once.
	/// </summary>
	private void DataGridView1CellValueChanged(object sender, DataGridViewCellEventArgs e) {
		if (!huomioi_muokkaukset) {
			return;
		}

		huomioi_muokkaukset = false;

		DataGridViewRow dgvr = dataGridView1.Rows[e.RowIndex];

		try {
			// Commas are swapped for dots before invariant parsing, so typed input reads the same whatever
			// decimal separator the user enters; a value that still fails to parse skips the whole
			// update through the empty catch.
			double vklhinta = Convert.ToDouble(Convert.ToString(dgvr.Cells["column_veroton_kplhinta"].Value).Replace(',', '.'), CultureInfo.InvariantCulture);
			double kklhinta = Convert.ToDouble(Convert.ToString(dgvr.Cells["column_verollinen_kplhinta"].Value).Replace(',', '.'), CultureInfo.InvariantCulture);
			double maara = Convert.ToDouble(Convert.ToString(dgvr.Cells["column_maara"].Value).Replace(',', '.'), CultureInfo.InvariantCulture);
			// VAT and discount are read as integers, so a fractional value throws and skips the
			// update.
			int alv = Convert.ToInt32(dgvr.Cells["column_alv"].Value);
			int ale = Convert.ToInt32(dgvr.Cells["column_ale_prosentti"].Value);

			int sarake = e.ColumnIndex;
			// Editing column 5 or 8 derives the gross unit price from the net one, and editing
			// column 6 does the reverse. Example: net 10 with alv 24 gives gross 12.40. Any other
			// column recomputes the totals from the prices as read.
			switch (sarake) {
				case 5://VerottomatRivit
				case 8:
					kklhinta = vklhinta * (1.0 + alv / 100.0);
					break;
				case 6://VerollisetRivit
					vklhinta = kklhinta / (1.0 + alv / 100.0);
					break;
				case 7://Muut
				default:
					break;
			}

			dgvr.Cells["column_veroton_kplhinta"].Value = vklhinta.ToString("f2");
			dgvr.Cells["column_verollinen_kplhinta"].Value = kklhinta.ToString("f2");
			dgvr.Cells["column_maara"].Value = maara;
			dgvr.Cells["column_alv"].Value = alv;
			dgvr.Cells["column_veroton_kokonaishinta"].Value = (vklhinta * maara).ToString("f2");
			dgvr.Cells["column_ale_prosentti"].Value = ale;
			// The discount scales both totals. The net and gross totals use the unrounded unit
			// prices, not the two-decimal strings shown.
			dgvr.Cells["column_veroton_yht"].Value = ((1.0 - ale / 100.0) * vklhinta * maara).ToString("f2");
			dgvr.Cells["column_verollinen_yht"].Value = ((1.0 - ale / 100.0) * kklhinta * maara).ToString("f2");
		} catch (Exception) {
		}
		// The flag is restored and the totals are refreshed even when parsing failed.
		huomioi_muokkaukset = true;

		laskeYhteensa();
	}
	#endregion Tapahtumat
	#region Muut kontrollit
	private void DataGridView1CellContentClick (object sender, DataGridViewCellEventArgs e) {
		// Visits (type 1) and reservations (type 3) open in their own MDI child forms. If the
		// record is not found, or any exception occurs, nothing happens.
		if (e.ColumnIndex == 1) { //Näytä-nappi on sarakkeessa 1.
			try {
				int id = Convert.ToInt32(dataGridView1.Rows[e.RowIndex].Cells["column_id"].Value);

				KayntiLokaaliDAO kldao = new KayntiLokaaliDAO();
				VarausLokaaliDAO vldao = new VarausLokaaliDAO();
				foreach (Laskutapahtuma lt in laskutapahtumat) {
					if (lt.Laskutapahtuma_id == id) {
						if (lt.Tyyppi == 1) {
							Kaynti k = kldao.annaKaynti(lt.Tapahtuma_id);
							if (k != null) {
								VisitForm kayntiLomake = new VisitForm();
								kayntiLomake.MdiParent = ServiceFactory.GetMainForm();
								kayntiLomake.alustaVanha(k);
							}
						} else if (lt.Tyyppi == 3) {
							Varaus v = vldao.anna(lt.Tapahtuma_id);
							if (v != null) {
								ReservationForm varausLomake = new ReservationForm();
								varausLomake.MdiParent = ServiceFactory.GetMainForm();
								varausLomake.alustaVanha(v);
							}
						}
						break;
					}
				}
			} catch (Exception) {
			}
		} else if (e.ColumnIndex == 2 && check_salli_muutokset.Checked) { //Poista-nappi on ja sallittu muutokset
			if (dataGridView1.Rows[e.RowIndex].Cells[e.ColumnIndex].Value == null) {
				return;
			}
			try {
				int id = Convert.ToInt32(dataGridView1.Rows[e.RowIndex].Cells["column_id"].Value);
				foreach (Laskutapahtuma lt in laskutapahtumat) {
					if (lt.Laskutapahtuma_id == id) {
						// Types 6 and 7 are not returned to the pick list, which matches
						// Button_kaikkiClick never adding them as top-level rows.
						if (lt.Tyyppi != 6 && lt.Tyyppi != 7) {
							combo_tapahtumat.Items.Add(lt);
						}

						if (!LicenseForm.SalliKelaLaskutus) {
							break;
						}

						//Etsitään lista käynnin tapahtuman liitetyistä kelatapahtumista
						List<DataGridViewRow> list = new List<DataGridViewRow>();
						// Child rows are first collected and then removed, because removing rows
						// while enumerating dataGridView1.Rows would change the collection being
						// iterated.
						foreach (DataGridViewRow dgvr in dataGridView1.Rows) {
							Laskutapahtuma ylaLtapahtuma = dgvr.Cells["laskutapahtuma"].Value as Laskutapahtuma;
							if (ylaLtapahtuma.Isanta_id == lt.Laskutapahtuma_id && ylaLtapahtuma.Tyyppi == 7) {
								list.Add(dgvr);
							}
						}
						foreach (DataGridViewRow dgvr in list) {
							dataGridView1.Rows.Remove(dgvr);
						}
						break;
					}
				}
			} catch (Exception) {
			}

			// The clicked row is removed after its children, and then the totals are refreshed.
			dataGridView1.Rows.RemoveAt(e.RowIndex);
			this.laskeYhteensa();
		}
	}

	/// <summary>
	/// Rebuilds the grid with every non-deleted transaction of the selected customer that is
	/// unbilled (Lasku_id 0) or already on this invoice. Types 6 and 7 are left out; type 7 ones
	/// arrive as read-only children. Clearing the grid does not return earlier rows to the pick
	/// list.
	/// </summary>
	private void Button_kaikkiClick (object sender, EventArgs e) {
		if (combo_asiakas.SelectedIndex < 0) {
			return;
		}

		dataGridView1.Rows.Clear();
		Asiakas a = combo_asiakas.Items[combo_asiakas.SelectedIndex] as Asiakas;
		foreach (Laskutapahtuma lt in laskutapahtumat) {
			if (lt.Asiakas_id != a.Asiakas_id || lt.Poistettu != 0) {
				continue;
			}

			if (lt.Lasku_id == 0 || (lasku != null && lt.Lasku_id == lasku.Lasku_id)) {
				if (lt.Tyyppi != 6 && lt.Tyyppi != 7) {
					this.lisaaRivi(lt);
					combo_tapahtumat.Items.Remove(lt);
					lisaaPalvelunToimenpiteetKaynninLaskutapahtumalta(lt);
				}
			}
		}
	}

	private void Button_poista_ltClick (object sender, EventArgs e) {
		if (combo_asiakas.SelectedIndex < 0) {
			return;
		}

		// Index 0 is the free "other" entry, which has no transaction to delete.
		if (combo_tapahtumat.SelectedIndex <= 0) { //Index 0 on muu
			return;
		}

		MessageBoxEx messageBox = ServiceFactory.CreateConfirmMessageBox();
		messageBox.Caption = Translator.Translate("Laskulomake", "poisto_otsikko");
		messageBox.Text = Translator.Translate("Laskulomake", "lt_poisto_varmistus");
		if (messageBox.Show() == "ei") {
			return;
		}

		Laskutapahtuma lt = combo_tapahtumat.Items[combo_tapahtumat.SelectedIndex] as Laskutapahtuma;
		// The transaction is always marked deleted and taken off the list. It is saved through the
		// service only if it has a nonzero id, so an unsaved one just disappears from the list.
		lt.Poistettu = 1;
		combo_tapahtumat.Items.Remove(lt);

		if (lt.Laskutapahtuma_id != 0) {
			IBillingTransactionService dao = ServiceFactory.GetBillingTransactionService();
			dao.paivita(lt);
		}
	}

	/// <summary>
	/// Lasketaan laskun yhteishinta, yhteensä ja erikseen veroton ja verollinen
	/// </summary>
	private void laskeYhteensa() {
		// Type 6 row gross totals are also summed separately and shown negated in their own label.
		// Example: a type 6 row of -20.00 is shown as 20.00. A row whose cell fails to convert is
		// skipped by the empty catch.
		double yht_veroton = 0.0, yht_verollinen = 0.0, kelakorvaus_yht = 0.0, maksu_yht = 0.0;

		//Lasketaan yhteensä
		foreach (DataGridViewRow dgvr in this.dataGridView1.Rows) {
			try {
				yht_veroton += Convert.ToDouble(dgvr.Cells["column_veroton_yht"].Value);
				yht_verollinen += Convert.ToDouble(dgvr.Cells["column_verollinen_yht"].Value);

				Laskutapahtuma lt = dgvr.Cells["laskutapahtuma"].Value as Laskutapahtuma;
				if (lt != null && lt.Tyyppi == 6) {
					kelakorvaus_yht += Convert.ToDouble(dgvr.Cells["column_verollinen_yht"].Value);
				}
			} catch (Exception) {
			}
		}

		//Lasketaan maksut yhteen
		foreach (DataGridViewRow dgvr in this.dataGridView2.Rows) {
			try {
				maksu_yht += Convert.ToDouble(dgvr.Cells["column_ms_summa"].Value);
			} catch (Exception) {
			}
		}
		#region Label teksit
		label_veroton_yht.Text = Translator.Translate("Laskulomake", "label_veroton_yht") + ": " + yht_veroton.ToString("f2");
		label_verollinen_yht.Text = Translator.Translate("Laskulomake", "label_verollinen_yht") + ": " + yht_verollinen.ToString("f2");
		label_maksettu_yht.Text = Translator.Translate("Laskulomake", "label_maksettu_yht") + ": " + maksu_yht.ToString("f2");
		label_kelakorvaus_yht.Text = Translator.Translate("Laskulomake", "label_kelakorvaus_yht") + ": " + (-kelakorvaus_yht).ToString("f2");
		#endregion Label teksit
	}
	#endregion Muut kontrollit

	#region Asiakasjuttuja
	private void Text_asiakas_hakuTextChanged (object sender, EventArgs e) {
		combo_asiakas.Items.Clear();

		// Commas are removed and the text is split on spaces into search words.
		String haku = text_asiakas_haku.Text.Replace(",", "");

		CustomerDao ddao = new CustomerDao();
		List<Asiakas> l = ddao.haeSanalla(haku.Split(' '), 50, null);
		AppUtilities.SortAsiakasList(l);
		// With fewer than 30 hits, the visit and reservation counts are loaded into
		// ReservationView, and naytaKaynnit is set true for each customer only while it is added.
		// A failure in loading the counts is logged and the search goes on.
		if (l.Count < 30) {
			try {
				CustomerDao dao = new CustomerDao();
				ReservationView.asiakkaan_kaynnit = dao.haeKayntienMaara();
				ReservationView.asiakkaan_varaukset = dao.haeVaraustenMaara();
			} catch (Exception ex) {
				log.Error(ex.ToString());
			}
		}
		foreach (Asiakas a in l) {
			if (l.Count < 30) {
				a.naytaKaynnit = true;
			} else {
				a.naytaKaynnit = false;
			}

			// The first pass lists customers with Poistettu 0, plus this invoice's own customer
			// whatever its state.
			if (a.Poistettu == 0 || (lasku != null && lasku.Asiakas_id == a.Asiakas_id)) {
				combo_asiakas.Items.Add(a);
			}

			a.naytaKaynnit = false;
		}

		//Kallista varmistaa etta nimen mukaan haettuna tulee ensin aktiiviset ja sitten vasta poistetut, joten etsitään poistetut erikseen
		if (combo_asiakas.Items.Count == 0) {
			foreach (Asiakas a in l) {
				if (l.Count < 30) {
					a.naytaKaynnit = true;
				} else {
					a.naytaKaynnit = false;
				}

				if (a.Poistettu == 2 || (lasku != null && lasku.Asiakas_id == a.Asiakas_id)) {
					combo_asiakas.Items.Add(a);
				}

				a.naytaKaynnit = false;
			}
		}

		// Selecting index 0 raises SelectedIndexChanged, which runs paivitaAsiakas. When nothing
		// is found, the address, phone and transaction list are cleared instead.
		if (combo_asiakas.Items.Count > 0) {
			combo_asiakas.SelectedIndex = 0;
		} else {
			text_asiakas_osoite.Text = "";
			text_asiakas_puhelin.Text = "";
			combo_tapahtumat.Items.Clear();
		}
	}

	private void Combo_asiakasSelectedIndexChanged (object sender, EventArgs e) {
		paivitaAsiakas();
	}
	#endregion Asiakasjuttuja

	private void LaskulomakeShown (object sender, EventArgs e) {
		// Any load error is logged and shown in Huomiolomake, and the rest of the setup is
		// skipped.
		try {
			IVarastotapahtumaDAO ltvdao = ServiceFactory.GetVarastotapahtumaDAO();
			vtapahtumat = ltvdao.annaKaikki();

			EmployeeRepository tdao = ServiceFactory.GetEmployeeRepository();
			tyontekijat = tdao.annaKaikki();

			IBillingTransactionService ltdao = ServiceFactory.GetBillingTransactionService();
			laskutapahtumat = ltdao.annaKaikki();
			// The index advances only when nothing was removed, so the element that shifts into
			// slot i is also checked.
			for (int i = 0; i < laskutapahtumat.Count; ) { //Poistetaan poistetut laskutapahtumat
				if (laskutapahtumat[i].Poistettu == 1) {
					laskutapahtumat.RemoveAt(i);
				} else {
					i++;
				}
			}
			AppUtilities.jarjestaLaskutapahtumat(laskutapahtumat);

			if (lasku != null) {
				IMaksusuoritusDAO msdao = ServiceFactory.annaMaksusuoritusDAO();
				suoritukset = msdao.haeLaskulla(lasku.Lasku_id);
				for (int i = 0; i < suoritukset.Count; ) { //Ei näytetä poistettuja maksusuorituksia laskulomakkeella
					if (suoritukset[i].Poistettu == 1) {
						suoritukset.RemoveAt(i);
					} else {
						i++;
					}
				}

				IMaksuhuomautusDAO mhdao = ServiceFactory.annaMaksuhuomautusDAO();
				List<Maksuhuomautus> huomautusLista = mhdao.annaKaikki();
				foreach (Maksuhuomautus huomautus in huomautusLista) {
					if (huomautus.Lasku_id == lasku.Lasku_id && huomautus.Poistettu != 1) { //Ei näytetä poistettuja huomautuksia lomakkeella
						listHuomautukset.Items.Add(huomautus);
					}
				}

				if (LicenseForm.SalliKelaLaskutus) {
					ISuorakorvausRiviDAO skdao = ServiceFactory.annaSuorakorvausriviDAO();
					// Only the first row returned for this invoice is kept in suorakorvaus.
					List<SuorakorvausRivi> skl = skdao.haeTapahtumalla(4, lasku.Lasku_id);
					if (skl.Count > 0) {
						suorakorvaus = skl[0];
					}
				}
			} else {
				suoritukset = new List<Maksusuoritus>();
			}
		} catch (Exception ex) {
			log.Error(ex.ToString());
			Huomiolomake hlomake = new Huomiolomake(ex);
			hlomake.ShowDialog();
			return;
		}

		tyontekijat.Sort(CompareEmployeesByLastName);

		// Index 0 is the "no worker" entry, which is why the search below starts at 1.
		combo_tyontekijat.Items.Add(Translator.Translate("Laskulomake", "ei_tyontekijaa"));
		foreach (Tyontekija tyontekija in tyontekijat) { //Lisätään vain tyontekijat, jotka näkyvät "normaalisti" (eli ei poistettu, eikä päätoimipisteessä)
			if (tyontekija.Poistettu == 0 && tyontekija.Toimipiste_id != 0 && tyontekija.Toimipiste_id != -1) {
				combo_tyontekijat.Items.Add(tyontekija);
			}
		}

		combo_tyontekijat.SelectedIndex = 0;

		if (lasku != null) {
			CustomerDao aldao = new CustomerDao();

			if (lasku.Asiakas_id != 0 && lasku.Asiakas_id != -1) {
				Asiakas a = aldao.annaAsiakas(lasku.Asiakas_id);
				if (a != null) {
					combo_asiakas.Items.Add(a);
					combo_asiakas.SelectedIndex = 0;
				}
			}
			if (lasku.Maksaja_id != 0 && lasku.Maksaja_id != -1) {
				Asiakas a = aldao.annaAsiakas(lasku.Maksaja_id);
				if (a != null) {
					maksaja = a;
					text_maksaja.Text = a.ToString();
				}
			}

			label_otsikko.Text = Translator.Translate("Laskulomake", "label_otsikko_vanha");

			if (lasku.Tyontekija_id != 0 && lasku.Tyontekija_id != -1) {
				for (int i = 1; i < combo_tyontekijat.Items.Count; i++) { //alotetaan 1sta koska 0 on "Ei väliä".
					Tyontekija tyontekija = combo_tyontekijat.Items[i] as Tyontekija;
					if (tyontekija.Tyontekija_id == lasku.Tyontekija_id) {
						combo_tyontekijat.SelectedIndex = i;
						break;
					}
				}

				// If the invoice's worker was filtered out above, that worker is appended and
				// selected so the saved value still shows.
				if (combo_tyontekijat.SelectedIndex == 0) { //Ei löytynyt, käydään läpi kaikki työntekijät
					foreach (Tyontekija tyontekija in tyontekijat) {
						if (tyontekija.Tyontekija_id == lasku.Tyontekija_id) {
							combo_tyontekijat.Items.Add(tyontekija);
							combo_tyontekijat.SelectedIndex = combo_tyontekijat.Items.Count - 1;
							break;
						}
					}
				}
			}
			#region Laskun juttuja
			// A negative id is shown as -id + 10000. Example: -5 is shown as 10005.
			if (lasku.Lasku_id >= 0) {
				text_numero.Text = lasku.Lasku_id.ToString();
			} else {
				text_numero.Text = (-lasku.Lasku_id + 10000).ToString();
			}

			text_viitenro.Text = lasku.tulostaViitenumero();
			text_saaja.Text = lasku.Saaja;
			date_paiva.Value = lasku.Paivamaara;
			date_erapaiva.Value = lasku.Erapaiva;
			textBoxLisatiedot1.Text = lasku.Lisatiedot1;
			textBoxLisatiedot2.Text = lasku.Lisatiedot2;
			checkBoxLisatiedot1.Checked = ((lasku.Tulosta_lisatiedot & 1) != 0 ? true : false);
			checkBoxLisatiedot2.Checked = ((lasku.Tulosta_lisatiedot & 2) != 0 ? true : false);
			checkPerinta.Checked = (lasku.Perinnassa != 0) ? true : false;
			checkTulostaYhthenkilo.Checked = ((lasku.Tulosta_yht_henkilon_nimi & 1) != 0 ? true : false);
			checkCO.Checked = ((lasku.Tulosta_yht_henkilon_nimi & 2) != 0 ? true : false);

			if (lasku.Lahetetty != 0) {
				check_lahetetty.Checked = true;
			}

			// Maksutapa_id is used directly as the combo index.
			combo_maksutapa.SelectedIndex = lasku.Maksutapa_id;

			bool oli = false;
			// The saved account number is matched by its string form. If it is not in the list, it
			// is appended and selected.
			for (int i = 0; i < combo_tilinro.Items.Count; i++) {
				if (Convert.ToString(combo_tilinro.Items[i]) == lasku.Tilinumero) {
					combo_tilinro.SelectedIndex = i;
					oli = true;
					break;
				}
			}
			if (!oli) {
				combo_tilinro.Items.Add(lasku.Tilinumero);
				combo_tilinro.SelectedIndex = combo_tilinro.Items.Count - 1;
			}

			label_pankin_nimi_arvo.Text = lasku.Pankin_nimi;
			label_bic_arvo.Text = lasku.Bic;

			//Rivit
			double laskunSumma = 0.0;
			// laskunSumma adds up each row's Hinta after discount. Example: Hinta 100 with Ale 10
			// adds 90. It serves only as the fallback sum for the automatic payment below.
			foreach (Laskutapahtuma laskutapahtuma in laskutapahtumat) {
				if (laskutapahtuma.Lasku_id == lasku.Lasku_id) {
					lisaaRivi(laskutapahtuma);
					laskunSumma += laskutapahtuma.Hinta * ((100 - laskutapahtuma.Ale_prosentti) / 100.0);
				}
			}

			//Maksut
			foreach (Maksusuoritus ms in suoritukset) {
				lisaaMaksusuoritus(ms);
			}

			// For an invoice marked paid, an extra payment row dated on the invoice date is shown.
			// It uses MaksettuSumma when that is nonzero and laskunSumma otherwise, and it is
			// added only to the grid, not to suoritukset.
			if (lasku.Maksettu > 0) {
				//Lisätään vielä automattinen maksusuoritus
				Maksusuoritus ms = new Maksusuoritus();
				ms.Kirjaus_paiva = lasku.Paivamaara;
				ms.Maksu_paiva = lasku.Paivamaara;
				if (lasku.MaksettuSumma != 0) {
					ms.Summa = lasku.MaksettuSumma;
				} else {
					ms.Summa = laskunSumma;
				}
				ms.Selite = "";
				ms.Arkistointitunnus = "";
				ms.Maksutapa_id = lasku.Maksutapa_id;
				lisaaMaksusuoritus(ms);
			}
			#endregion Laskun juttuja
		}

		// The customer, change state and totals are settled before any preselected customer,
		// worker or transactions are applied on top.
		paivitaAsiakas();
		tarkistaMuutokset();
		this.laskeYhteensa();

		//Tässä välissä täytyy vielä esivalita asiakkuus, jos tultiin asiakkaan ikkunasta.
		if (SelectedCustomer != null) {
			SetCustomer(SelectedCustomer);
		} else if (CustomerForm.ValittuAsiakas() != null) {
			SetCustomer(CustomerForm.ValittuAsiakas());
		}

		if (SelectedWorker != null) {
			SelectWorker(SelectedWorker);
		}
		if (SelectedTransaction != null) {
			AddRowsForTransaction(SelectedTransaction);
		}
		if (SelectedTransactions != null) {
			AddRowsForTransactions(SelectedTransactions);
		}

		// The flag is cleared only after every loading step has run.
		this.muutoksiaSuorituksiin = false;
	}

	#region Maksaja napit
	/// <summary>
	/// Clears the payer and then rechecks the visibility of the contact-person checkbox through
	/// tarkastaNaytetaankoYhtHenkiloCheckbox.
	/// </summary>
	private void Button_poista_maksajaClick (object sender, EventArgs e) {
		maksaja = null;
		text_maksaja.Text = "";
		tarkastaNaytetaankoYhtHenkiloCheckbox();
	}

	private void Button_valitse_maksajaClick (object sender, EventArgs e) {
		if (ForceRefresh) {
			return;
		}

		CustomerForm asiakasLomake = new CustomerForm();
		asiakasLomake.MdiParent = ServiceFactory.GetMainForm();
		// Closing the customer window clears the flag again.
		asiakasLomake.FormClosed += delegate { ForceRefresh = false; };

		// The customer window opens empty when there is no payer yet, and on the current payer
		// otherwise.
		if (maksaja == null) {
			asiakasLomake.OpenWithInvoice(this, true);
		} else {
			asiakasLomake.OpenExistingWithInvoice(this, maksaja, true);
		}

		// The flag blocks a second payer window until this one is closed.
		ForceRefresh = true;
	}
	#endregion Maksaja napit
}
