/*
 * Keeps the invoice form in step with the selected customer, locks or unlocks editing, prints,
 * deletes, and writes the invoice with its rows, payments, reminders and direct-reimbursement row
 * to storage. paivitaAsiakas rebuilds the event picker from the customer's visits, bookings, stock
 * events and unattached billing rows that are not already in the grid, and for business types 3
 * and 4 also rebuilds the referral list. tallennalasku first reads both grids into objects and
 * only then writes. A new invoice is stored once to get its id, given a reference number and
 * stored again, and generated ids are written back into the grid cells so the next save updates
 * instead of inserting. Deleting marks the invoice and its payments removed and either removes or
 * detaches its billing rows, as the user chooses.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using asiakashallinta;
using Utils.MessageBoxExLib;
using log4net;

public partial class InvoiceForm : BrivavikForm
{

    // päivittää combo-asiakkaan tiedot ym
    void paivitaAsiakas() 
    {

      // Working lists for the selected customer's bookings, stock events and billing rows, each
      // filtered to non-removed entries before feeding the event picker.
      List<Varaus>              varaukset       = new List<Varaus>();
      List<Varastotapahtuma>    tunnukset       = new List<Varastotapahtuma>();
      List<Laskutapahtuma>      ltapahtumat     = new List<Laskutapahtuma>();

      // Printing needs both a chosen customer and an invoice object; lasku stays null until
      // tallennalasku creates one or an existing invoice is loaded.
      if(combo_asiakas.SelectedIndex < 0 || lasku == null)
      {
        button_tulosta.Enabled = false;
      }
      else
      {
        button_tulosta.Enabled = true;
      }
      
      // The picker is cleared on every call, so it is left empty when no customer is selected.
      combo_tapahtumat.Items.Clear();
  
      if(combo_asiakas.SelectedIndex < 0)
      {

        button_tallenna.Enabled             = false;

        // For business types 3 and 4 the referral combo is reset to its placeholder only, because
        // paivitaLahetteet treats a null customer that way.
        if(LicenseForm.BusinessType == 3 || LicenseForm.BusinessType == 4)
        {
          paivitaLahetteet(null);
        }
      }
      else
      {

        asiakashallinta.Asiakas asiakas                = combo_asiakas.Items[combo_asiakas.SelectedIndex] as asiakashallinta.Asiakas;
        
        button_tallenna.Enabled             = true;

        //Päivitä asiakkaan tiedot
        text_asiakas_osoite.Text            = asiakas.Osoite;
        text_asiakas_puhelin.Text           = asiakas.Puhelinnumero;
       
        // a_kaynnit is a form field and is replaced on every customer change.
        a_kaynnit = haeAsiakkaanKaynnit(asiakas.Asiakas_id);
        
        VarausLokaaliDAO vDAO = new VarausLokaaliDAO();
        List<Varaus> vlista = vDAO.haeAsiakkaalla(asiakas.Asiakas_id);
        foreach(Varaus v in vlista)
          if(v.Poistettu != 1) varaukset.Add(v);

        // vtapahtumat and laskutapahtumat are form-wide lists; only this customer's rows that are
        // not marked removed are kept.
        foreach(Varastotapahtuma vt in vtapahtumat)
          if(vt.Poistettu != 1 && vt.Asiakas_id == asiakas.Asiakas_id) tunnukset.Add(vt);

        // A billing row is offered only when it is on no invoice (Lasku_id 0) or already on the
        // open invoice; rows on other invoices are skipped.
        foreach(Laskutapahtuma l in laskutapahtumat)
          if(l.Poistettu != 1 && l.Asiakas_id == asiakas.Asiakas_id)
            if(l.Lasku_id == 0 || (lasku != null && l.Lasku_id == lasku.Lasku_id))
              ltapahtumat.Add(l);
          

        // Järjestele kaikki listat päivämmäärän mukaan uusin ensin ensimmäisenä
        a_kaynnit.Sort((x, y) => y.Paivamaara.CompareTo(x.Paivamaara));
        // The sort order fixes the order of picker entries, because the loops below add entries in
        // the order of these lists.
        varaukset.Sort((x, y) => y.Aika_alkaa.CompareTo(x.Aika_alkaa));
        tunnukset.Sort((x, y) => y.Paivamaara.CompareTo(x.Paivamaara));

        //Näytetään jokaisesta käynnistä tapahtumista maksun tyyppi sekä käynnin päivämäärä. Varaus myös. 
        combo_tapahtumat.Items.Add(Translator.Translate("Laskulomake", "muu_tapahtuma"));

        // Each visit adds at most one type 1 billing row whose Tapahtuma_id equals the visit id;
        // the break stops at the first match, and rows already in the grid are skipped. Example:
        // two type 1 rows pointing at visit 12 add only the one that comes first in ltapahtumat.
        foreach(Kaynti k in a_kaynnit)
        {
          foreach(Laskutapahtuma lt in ltapahtumat)
          {
            if(lt.Tyyppi == 1 && lt.Tapahtuma_id == k.Kaynti_id && !ContainsRowWithId(lt.Laskutapahtuma_id))
            {
              combo_tapahtumat.Items.Add(lt);
              break;
            }
          }
        }

        // Same pairing for bookings: type 3 rows matched on Varaus_id, one per booking.
        foreach(Varaus v in varaukset)
        {
          foreach(Laskutapahtuma lt in ltapahtumat)
          {
              if (lt.Tyyppi == 3 && lt.Tapahtuma_id == v.Varaus_id && !ContainsRowWithId(lt.Laskutapahtuma_id))
              {
                combo_tapahtumat.Items.Add(lt);
                break;
              }
          }
        }

        // Same pairing for stock events: type 2 rows matched on Varastotapa_id, one per event.
        foreach(Varastotapahtuma vt in tunnukset)
        {
          foreach(Laskutapahtuma lt in ltapahtumat)
          {
  	        if(lt.Tyyppi == 2 && lt.Tapahtuma_id == vt.Varastotapa_id && !ContainsRowWithId(lt.Laskutapahtuma_id))
   	        {
              combo_tapahtumat.Items.Add(lt);
              break;
            }
          }
        }
        
		    // Type 0 rows have no source event, so every one not already in the grid is added
		    // after the event-linked rows.
		    foreach(Laskutapahtuma lt in ltapahtumat)
		    {
			    if(lt.Tyyppi == 0 && !ContainsRowWithId(lt.Laskutapahtuma_id)) combo_tapahtumat.Items.Add(lt);
		    }

        // Index 0 is always the translated "other event" entry added above, so this selection
        // cannot be out of range.
        combo_tapahtumat.SelectedIndex = 0;

        // Once a customer is chosen, the large guidance label is hidden.
        if(label_iso_ohje.Visible) piilotaOhje();

        button_asiakas_valitse.Text = Translator.Translate("Laskulomake", "button_asiakas_valitse");

        if(LicenseForm.BusinessType == 3 || LicenseForm.BusinessType == 4)
        {
          paivitaLahetteet(asiakas);
        }
      }

      // Runs in both branches, so the contact-person checkbox is also re-evaluated when the
      // selection is cleared.
      tarkastaNaytetaankoYhtHenkiloCheckbox();
    }
    
    
    /// <summary>
    /// Refills the referral combo. A null customer leaves only the placeholder at index 0, which is
    /// how callers clear it.
    /// </summary>
    void paivitaLahetteet(asiakashallinta.Asiakas asiakas)
    {
      comboLahetteet.Items.Clear();
      comboLahetteet.Items.Add(Translator.Translate("Laskulomake", "valitse_lahete"));
      comboLahetteet.SelectedIndex = 0;

      if(asiakas != null)
      {
        // Any exception while loading ends the filling without a message; referrals added before
        // it stay, after the placeholder.
        try
        {
          ReferralService2 pDAO    = new ReferralService2();
          List<Lahete> kaytlist = pDAO.haeAsiakkaanLahetteet(asiakas.Asiakas_id);
          // Newest referral first by Paivamaara; removed referrals are skipped below.
          kaytlist.Sort((x,y) => DateTime.Compare(y.Paivamaara, x.Paivamaara));

          foreach(Lahete k in kaytlist)
          {
            if(k.Poistettu != 1)
            {
              comboLahetteet.Items.Add(k);
            }
          }
        }
        catch(Exception)
        {
        }
      }
    }
    


		/// <summary>
		/// Enables or disables every editable control with one flag, but text_saaja is switched by
		/// ReadOnly instead of Enabled. Save stays off without a selected customer and delete stays
		/// off without an invoice, whatever arvo is.
		/// </summary>
		void salliMuutokset(bool arvo)
		{
			button_asiakas_valitse.Enabled       = arvo;
			combo_asiakas.Enabled                = arvo;
			combo_tyontekijat.Enabled            = arvo;
			text_saaja.ReadOnly                  = !arvo;
			combo_tilinro.Enabled                = arvo;
			date_paiva.Enabled                   = arvo;
			date_erapaiva.Enabled                = arvo;
			check_lahetetty.Enabled              = arvo;
			combo_maksutapa.Enabled              = arvo;
			combo_tapahtumat.Enabled             = arvo;
			button_lisaa.Enabled                 = arvo;
			button_kaikki.Enabled                = arvo;
			button_poista_lt.Enabled             = arvo;
			button_valitse_maksaja.Enabled       = arvo;
			button_poista_maksaja.Enabled        = arvo;
			checkPerinta.Enabled                 = arvo;
			checkTulostaYhthenkilo.Enabled       = arvo;
			checkCO.Enabled                      = arvo;
			button_lisaa_ms.Enabled              = arvo;
			button_poista_ms.Enabled             = arvo;
			dateTimePicker_maksusuoritus.Enabled = arvo;
			textBox_maksusuoritus_summa.Enabled  = arvo;
			checkBoxLisatiedot1.Enabled          = arvo;
			checkBoxLisatiedot2.Enabled          = arvo;
			textBoxLisatiedot1.Enabled           = arvo;
			textBoxLisatiedot2.Enabled           = arvo;
      comboLahetteet.Enabled               = arvo;
      textHuomautusViesti.Enabled          = arvo;
      listHuomautukset.Enabled             = arvo;
      buttonHuomautusUusi.Enabled          = arvo;
      buttonHuomautusPoista.Enabled        = arvo;
      
			// This overrides the plain arvo value for save, mirroring the customer check in
			// paivitaAsiakas.
			if(combo_asiakas.SelectedIndex < 0)
			{
				button_tallenna.Enabled = false;
			}
			else 
			{
				button_tallenna.Enabled = arvo;
			}

      if(lasku == null)
      {
        button_poista.Enabled           = false;
      }
      else
      {
        button_poista.Enabled           = arvo;
      }
		}



		void tarkistaMuutokset()
		{
			// Editing may be unlocked when AllowExtras is set, or at security level 1 with billing
			// changes allowed. Setting Checked raises Check_salli_muutoksetCheckedChanged when the
			// value changes, and that handler unlocks the controls.
			if(ServiceFactory.AllowExtras || (Settings.SecurityLevel == 1 && Settings.SecurityChangeBilling))
			{
				check_salli_muutokset.Checked = true;
			}
			else
			{
				// Without rights, the controls are locked and the checkbox itself is disabled, so
				// the user cannot unlock them.
				this.salliMuutokset(false);
				check_salli_muutokset.Enabled = false;
			}
		}


		/// <summary>
		/// Fills or refreshes the suorakorvaus field from the rows about to be saved; it only
		/// computes, and tallennalasku writes it later. It reads lasku, so it must run after lasku
		/// has its customer and dates.
		/// </summary>
		void tallennaSuorakorvaus(List<Laskutapahtuma> lista)
		{
      if(! LicenseForm.SalliKelaLaskutus)
      {
        return;
      }
      // Only element 0 of the returned totals is used, as the cost total.
      double[] hinnat          = lasku.laskunLoppusumma(lista, true);
      Laskutapahtuma SUORAKORV = null;
      foreach(Laskutapahtuma l in lista)
      {
        // The first type 6 row is taken as the reimbursement row. Without one, suorakorvaus keeps
        // its previous state, which may be null.
        if(l.Tyyppi == 6)
        {
          SUORAKORV = l;
          break;
        }
      }
      
      if(SUORAKORV != null)
      {
        if(suorakorvaus == null)
        {
          suorakorvaus   = new SuorakorvausRivi();
        }
        suorakorvaus.Asiakas_id       = lasku.Asiakas_id;
        suorakorvaus.Kustannukset     = hinnat[0];
        // Korvaus is the row price negated, and Omavastuu is what remains. Example: Kustannukset
        // 80 and Hinta -50 give Korvaus 50 and Omavastuu 30.
        suorakorvaus.Korvaus          = -SUORAKORV.Hinta;
        suorakorvaus.Omavastuu        = suorakorvaus.Kustannukset - suorakorvaus.Korvaus;
        suorakorvaus.Tyyppi           = 4;
        suorakorvaus.Kateismaksu_paiva = lasku.Paivamaara;
        suorakorvaus.Tilisiirron_erapaiva = lasku.Erapaiva;
      }
		}



		//______________________________________________________________________
		//* Napit

		void Check_salli_muutoksetCheckedChanged(object sender, EventArgs e)
		{
			// Fired by the checkbox and by tarkistaMuutokset setting Checked, so both paths share
			// the same locking rules.
			salliMuutokset(check_salli_muutokset.Checked);
		}


		void Button_asiakas_valitseClick(object sender, EventArgs e)
		{
      // ForceRefresh is set while the customer form opened here is open, so a second click opens
      // no second one; closing it clears the flag.
      if(ForceRefresh) return;
      CustomerForm muutmas = new CustomerForm();
      muutmas.MdiParent = (Form)ServiceFactory.GetMainForm();
      muutmas.FormClosed += delegate { ForceRefresh = false; };
      // With no customer selected, the customer form opens for a new customer; otherwise it opens
      // the selected one.
      if(combo_asiakas.SelectedIndex < 0)
      {
        muutmas.OpenWithInvoice(this, false);
      }
      else
      {
        muutmas.OpenExistingWithInvoice(this, combo_asiakas.Items[combo_asiakas.SelectedIndex] as asiakashallinta.Asiakas, false);
      }
      ForceRefresh = true;
		}


		void Button_tulostaClick(object sender, EventArgs e)
		{
			if(combo_asiakas.SelectedIndex < 0 || lasku == null)
			{
				return;
			}

			// These counters on lasku carry progress across PrintPage calls, so they are zeroed
			// before each new print job; maksuhuomautus is cleared as well.
			this.lasku.TulostusSivu                      = 0;
			this.lasku.TapahtumiaTulostettu              = 0;
      this.lasku.maksuhuomautus                    = null;
     	System.Drawing.Printing.PrintDocument doc    = new System.Drawing.Printing.PrintDocument();
			doc.PrintPage                               += new System.Drawing.Printing.PrintPageEventHandler(this.tulostaLasku);

			System.Windows.Forms.PrintDialog printDialog = new System.Windows.Forms.PrintDialog();
			printDialog.Document                         = doc;

			// Errors from the dialog or from printing are only logged; the user sees no message.
			try
			{
				if(printDialog.ShowDialog() == System.Windows.Forms.DialogResult.OK)
				{
					doc.Print();
				}
			}
			catch
			{
				log.Error("Laskun tulostaminen epäonnistui!");
			}

		}

		/// <summary>
		/// PrintPage handler. It passes the rows of laskutapahtumat that also appear in the grid,
		/// in laskutapahtumat order rather than grid order, with the payer and the payments.
		/// </summary>
		void tulostaLasku(object sender, System.Drawing.Printing.PrintPageEventArgs e)
		{
      List <Laskutapahtuma> tulostettavat = new List<Laskutapahtuma>();
      foreach(Laskutapahtuma l in this.laskutapahtumat)
      {
        if(ContainsRowWithId(l.Laskutapahtuma_id))
        {
          tulostettavat.Add(l);
        }
      }
  		this.lasku.tulostaLasku(e, combo_asiakas.Items[combo_asiakas.SelectedIndex] as asiakashallinta.Asiakas, this.maksaja, tulostettavat, this.suoritukset);
		}

		void Button_poistaClick(object sender, EventArgs e)
		{
			if(lasku == null)
			{
				return;
			}

			//Näytetään MessageBoxEx, jolla kysytään, poistetaanko laskutapahtumatkin

			MessageBoxEx messageBoxEx1 =  MessageBoxExManager.CreateMessageBox(null);
			messageBoxEx1.PlayAlsertSound = false;
			messageBoxEx1.Font = new Font("Tahoma", 9);

			messageBoxEx1.Caption = Translator.Translate("Laskulomake", "vapauta_laskutapahtumat_otsikko");
			messageBoxEx1.Text =    Translator.Translate("Laskulomake", "vapauta_laskutapahtumat");

			
			MessageBoxExButton mbb1 = new MessageBoxExButton();
			mbb1.Text  = Translator.Translate("Laskulomake", "vapauta_laskutapahtumat_poista");
			mbb1.Value = "poista";
      
			MessageBoxExButton mbb2 = new MessageBoxExButton();
			mbb2.Text  = Translator.Translate("Laskulomake", "vapauta_laskutapahtumat_vapauta");
			mbb2.Value = "vapauta";
      
			MessageBoxExButton mbb3 = new MessageBoxExButton();
			mbb3.Text  = Translator.Translate("Laskulomake", "vapauta_laskutapahtumat_peruuta");
			mbb3.Value = "peruuta";

			// Buttons appear in the order release, delete, cancel; Show returns the Value of the
			// pressed button.
			messageBoxEx1.AddButton(mbb2);
			messageBoxEx1.AddButton(mbb1);
			messageBoxEx1.AddButton(mbb3);

			string valinta = messageBoxEx1.Show();
			// Only "peruuta" stops. Any other result deletes the invoice, and rows are marked
			// removed only for "poista"; otherwise they are detached.
			if(valinta == "peruuta") return;
      


			try
			{
				InvoiceRepository laskuDAO          = ServiceFactory.GetInvoiceRepository();
				// The invoice is marked removed before its rows are touched. If a later step
				// throws, the error is logged and shown, and the form still closes.
				lasku.Poistettu                     = 1;
				laskuDAO.paivita(lasku);
        List<Lasku> laskulist               = new List<Lasku>();
        laskulist.Add(lasku);

        IBillingTransactionService ltapahtumaDAO = ServiceFactory.GetBillingTransactionService();
        List<Laskutapahtuma> laskutapahtumat1 = ltapahtumaDAO.haeLaskuilla(laskulist);

        foreach(Laskutapahtuma vt in laskutapahtumat1)
				{
          // Rows fetched by haeLaskuilla are checked again for this invoice id. Detached rows
          // (Lasku_id 0) reappear as free rows in paivitaAsiakas.
          if(vt.Lasku_id == lasku.Lasku_id)
          {
            if(valinta == "poista") vt.Poistettu = 1;
            else                 vt.Lasku_id = 0;
  					ltapahtumaDAO.paivita(vt);
          }
				}


        // Payments of the invoice are marked removed whichever row option was chosen.
        IMaksusuoritusDAO msDAO             = ServiceFactory.annaMaksusuoritusDAO();
				List<Maksusuoritus> list            = msDAO.haeLaskulla(this.lasku.Lasku_id);
				foreach(Maksusuoritus ms in list)
				{
          if(ms.Lasku_id == lasku.Lasku_id)
          {
					  ms.Poistettu = 1;
					  msDAO.paivita(ms);
          }
				}
			}
			catch(Exception e1)
			{
				log.Error(e1.ToString());
				Huomiolomake huomiolomake = new Huomiolomake(e1);
				huomiolomake.ShowDialog();
			}


			this.Close();
		}



		/// <summary>
		/// Returns true only after everything is stored. It returns false with no customer, with an
		/// empty grid, with an unreadable grid cell or unknown row id, or on a storage exception.
		/// naytaMessageBox controls only the success message.
		/// </summary>
		bool tallennalasku(bool naytaMessageBox)
		{
		  if(combo_asiakas.SelectedIndex < 0)
		  	return false;
		  
		  string tilinro                          = "";
		  if(combo_tilinro.SelectedIndex >= 0)
		  {
		  	// The account number is the trimmed text of the selected combo item, or empty when
		  	// nothing is selected.
		  	tilinro                             = Convert.ToString(combo_tilinro.Items[combo_tilinro.SelectedIndex]).Trim();
		  } 

		  if(dataGridView1.Rows.Count == 0) // laskua luodessa ei tapahtumia
		  {
        MessageBoxEx messageBoxEx1            = ServiceFactory.CreateMessageBox();
        messageBoxEx1.Caption                 = Translator.Translate("Laskulomake", "ei_tapahtumia_otsikko");
        messageBoxEx1.Text                    = Translator.Translate("Laskulomake", "ei_tapahtumia");
        messageBoxEx1.Show();
        return false;
		  }

     	List<Laskutapahtuma> tmpLista           = new List<Laskutapahtuma>();
      List<int> temprivit                   = new List<int>();

      //Grid1:n tiedot
      try
      {
        // Grid row id 0 means a new row. It comes from the hidden "laskutapahtuma" cell if set,
        // otherwise a new type 0 row, and its grid index goes into temprivit. A nonzero id must
        // exist in laskutapahtumat, or the throw below aborts the save before anything is written.
        for(int i = 0; i < dataGridView1.Rows.Count; ++i) // käydään läpi koko gridi
        {
  	      DataGridViewRow row               = dataGridView1.Rows[i];
  	      int id_laskutapahtuma             = Convert.ToInt32(row.Cells["column_id"].Value);
  	      Laskutapahtuma lt                 = null;
  	      if(id_laskutapahtuma == 0)
  	      {
  		      if(row.Cells["laskutapahtuma"].Value != null) //laskun avauksesta palannut laskutapahtuman grid
  		      {
  			      lt                        = row.Cells["laskutapahtuma"].Value as Laskutapahtuma;
  		      }
  		      else
  		      {
  			      lt                        = new Laskutapahtuma();
  			      lt.Tyyppi                 = 0;
  		      }
  		      temprivit.Add(i);
  	      }
  	      else
  	      {
  		      foreach(Laskutapahtuma lt1 in laskutapahtumat)
  		      {
  			      if(lt1.Laskutapahtuma_id == id_laskutapahtuma)
  			      {
  				      lt                    = lt1;
  				      break;
  			      }
  		      }
  		      if(lt == null) throw new Exception();
  	      }

  	      // Every row gets the selected customer, which reassigns rows if the customer was
  	      // changed.
  	      lt.Asiakas_id                     = (combo_asiakas.Items[combo_asiakas.SelectedIndex] as asiakashallinta.Asiakas).Asiakas_id;
  	      // Type 7 (procedure) rows show no price, quantity or VAT; their stored reimbursement
  	      // basis is kept as it is.
  	      if(lt.Tyyppi != 7)
  	      {
  	      lt.MaaraYht                       = Convert.ToDouble(row.Cells["column_maara"].Value);
          // Hinta is stored as the unit-price cell times the quantity. Example: 12.50 with
          // quantity 3 gives 37.50.
          lt.Hinta                          = Convert.ToDouble(row.Cells["column_verollinen_kplhinta"].Value) * lt.MaaraYht;
  	      lt.Alv                            = Convert.ToInt32(row.Cells["column_alv"].Value);
  	      lt.Ale_prosentti                  = Convert.ToInt32(row.Cells["column_ale_prosentti"].Value);
  	      }
  	      lt.Selite                         = Convert.ToString(row.Cells["column_selite"].Value);

  	      tmpLista.Add(lt);
        }
      }
      catch(Exception)
      {
        // Conversion failures and unknown ids land here, before any storage call, so nothing has
        // been written yet.
        MessageBoxEx messageBoxEx1          = ServiceFactory.CreateMessageBox();
        messageBoxEx1.Caption               = Translator.Translate("Laskulomake", "virhe_otsikko");
        messageBoxEx1.Text                  = Translator.Translate("Laskulomake", "virhe");
        messageBoxEx1.Show();
        return false;
      }
    

      //Grid2:n tiedot
      List<Maksusuoritus> tmpLista2           = new List<Maksusuoritus>();
      List<int> temprivit2                    = new List<int>();

      try
      {
        // Payments follow the same scheme: id 0 creates a new Maksusuoritus, and its grid index
        // goes into temprivit2.
        for(int i = 0; i < dataGridView2.Rows.Count; ++i) // käydään läpi koko gridi
        {
  	      DataGridViewRow row                 = dataGridView2.Rows[i];
  	      int id_suoritus                     = Convert.ToInt32(row.Cells["column_ms_id"].Value);
  	      Maksusuoritus ms                    = null;
  	      if(id_suoritus == 0)
  	      {
  		      ms                              = new Maksusuoritus();
  		      temprivit2.Add(i);
  	      }
  	      else 
  	      {
  		      foreach(Maksusuoritus ms1 in suoritukset)
  		      {
  			      if(ms1.Id == id_suoritus)
  			      {
  				      ms                      = ms1;
                break;
  			      }
  		      }
  		      if(ms == null) throw new Exception();
  	      }
  	      
  	      ms.Kirjaus_paiva                    = Convert.ToDateTime(row.Cells["column_ms_kirjauspaiva"].Value);
  	      ms.Maksu_paiva                      = Convert.ToDateTime(row.Cells["column_ms_maksupaiva"].Value);
  	      // The payment method is the position of the cell text in maksutavat; text that is not in
  	      // the list gives -1.
  	      ms.Maksutapa_id                     = this.maksutavat.IndexOf(Convert.ToString(row.Cells["column_ms_maksutapa"].Value));
  	      ms.Selite                           = Convert.ToString(row.Cells["column_ms_selite"].Value);
  	      ms.Arkistointitunnus                = Convert.ToString(row.Cells["column_ms_arkistointitunnus"].Value);
  	      ms.Summa                            = Convert.ToDouble(row.Cells["column_ms_summa"].Value);
  	      // Id is copied back from the cell, so new payments keep 0 and are inserted below.
  	      ms.Id                               = Convert.ToInt32(row.Cells["column_ms_id"].Value);

  	      tmpLista2.Add(ms);
        }
      }
      catch(Exception)
      {
        MessageBoxEx messageBoxEx1          = ServiceFactory.CreateMessageBox();
        messageBoxEx1.Caption               = Translator.Translate("Laskulomake", "virhe_otsikko");
        messageBoxEx1.Text                  = Translator.Translate("Laskulomake", "virhe_maksusuoritukset");
        messageBoxEx1.Show();
        return false;
      }

      if(lasku == null)
      {
        // The invoice object is created only after both grids parse, so a failed parse leaves a
        // new form without lasku.
        lasku                               = new Lasku();
      }

      lasku.Asiakas_id                      = (combo_asiakas.Items[combo_asiakas.SelectedIndex] as asiakashallinta.Asiakas).Asiakas_id;
      // Employee index 0 is stored as no employee (0), while payment-method index 0 below is
      // stored as is.
      if(combo_tyontekijat.SelectedIndex > 0)
      {
        lasku.Tyontekija_id                 = (combo_tyontekijat.Items[combo_tyontekijat.SelectedIndex] as Tyontekija).Tyontekija_id;
      }
      else
      {
        lasku.Tyontekija_id                 = 0;
      }
      
      if(maksaja == null)
      {
        lasku.Maksaja_id                    = 0;
      }
      else
      {
        lasku.Maksaja_id                    = maksaja.Asiakas_id;
      }
      lasku.Saaja                           = text_saaja.Text.Trim();
      lasku.Tilinumero                      = tilinro;
      lasku.Pankin_nimi                     = label_pankin_nimi_arvo.Text;
      lasku.Bic                             = label_bic_arvo.Text;
      lasku.Paivamaara                      = date_paiva.Value;
      lasku.Erapaiva                        = date_erapaiva.Value;
      lasku.Lahetetty                       = Convert.ToInt32(check_lahetetty.Checked);
      lasku.Lisatiedot1                     = textBoxLisatiedot1.Text;
      lasku.Lisatiedot2                     = textBoxLisatiedot2.Text;
      // Bit mask: 1 prints the first extra text, 2 the second, and both give 3.
      // Tulosta_yht_henkilon_nimi uses 1 for the contact name and 2 for checkCO.
      lasku.Tulosta_lisatiedot              = 0;
      if(checkBoxLisatiedot1.Checked)
      {
        lasku.Tulosta_lisatiedot           |= 1;
      }
      if(checkBoxLisatiedot2.Checked)
      {
        lasku.Tulosta_lisatiedot           |= 2;
      }
      lasku.Perinnassa                      = Convert.ToInt32(checkPerinta.Checked);
      lasku.Tulosta_yht_henkilon_nimi       = 0;
      if(checkTulostaYhthenkilo.Checked)
      {
        lasku.Tulosta_yht_henkilon_nimi    |= 1;
      }
      if(checkCO.Checked)
      {
        lasku.Tulosta_yht_henkilon_nimi    |= 2;
      }
      // An old paid invoice's paid state was shown as a payment row, which is saved below as a
      // real payment, so the old state is cleared and the payment is not counted twice.
      lasku.muutaUudeksiTallennettaessa();
      if(combo_maksutapa.SelectedIndex >= 0)
      {
        // The payment method is stored as the combo position itself.
        lasku.Maksutapa_id                  = combo_maksutapa.SelectedIndex;
      }
      else
      {
        lasku.Maksutapa_id                  = 0;
      }

      // Runs after Asiakas_id, Paivamaara and Erapaiva are set, because it copies them into the
      // reimbursement row.
      tallennaSuorakorvaus(tmpLista);

      try
      {
        InvoiceRepository laskuDAO          = ServiceFactory.GetInvoiceRepository();
        IBillingTransactionService DAO      = ServiceFactory.GetBillingTransactionService();
        IMaksusuoritusDAO msDAO             = ServiceFactory.annaMaksusuoritusDAO();
        IMaksuhuomautusDAO mhDAO            = ServiceFactory.annaMaksuhuomautusDAO();
        ISuorakorvausRiviDAO skDAO          = ServiceFactory.annaSuorakorvausriviDAO();

        // Ids 0 and -1 both mean the invoice is not stored yet. "0" fills Viitenumero for the
        // first insert, lisaaViitenumero runs after tallenna has given the invoice its id, and the
        // second paivita writes the result.
        if(lasku.Lasku_id == 0 || lasku.Lasku_id == -1)
        {
          lasku.Viitenumero                 = "0";
          laskuDAO.tallenna(lasku);
          lasku.lisaaViitenumero();
          laskuDAO.paivita(lasku);
        }
        else
        {
          laskuDAO.paivita(lasku);
        }


        // uusiRivi walks temprivit in step with the id-0 rows of tmpLista, which were collected in
        // the same grid order. The k-th new row's id goes into the k-th recorded grid row, so the
        // next save updates it.
        int uusiRivi                        = 0;
        foreach(Laskutapahtuma lt1 in tmpLista)
        {
          lt1.Lasku_id                        = lasku.Lasku_id;
          if(lt1.Laskutapahtuma_id == 0)
          {
            DAO.tallenna(lt1);
            laskutapahtumat.Add(lt1);
            dataGridView1.Rows[temprivit[uusiRivi]].Cells["column_id"].Value = lt1.Laskutapahtuma_id;
            ++uusiRivi;
          }
          else
          {
            DAO.paivita(lt1);
          }
        }

        
        // Rows still tied to this invoice but no longer in the grid (reference comparison) are
        // handled here: type 6 reimbursement rows are marked removed, and other rows are freed
        // with Lasku_id 0 for later invoices.
        foreach(Laskutapahtuma vt in laskutapahtumat)
        {
          if(vt.Lasku_id == lasku.Lasku_id && tmpLista.IndexOf(vt) == -1)
          {
            if(vt.Tyyppi == 6)
            {
              vt.Poistettu                    = 1;
            }
            else
            {
              vt.Lasku_id                     = 0;
            }
            DAO.paivita(vt);
          }
        }
 
        
        // Same id write-back for payments, using temprivit2.
        uusiRivi                            = 0;
        foreach(Maksusuoritus ms1 in tmpLista2)
        {
          ms1.Lasku_id                        = lasku.Lasku_id;
          if(ms1.Id == 0 || ms1.Id == -1)
          {
            msDAO.tallenna(ms1);
            suoritukset.Add(ms1);
            dataGridView2.Rows[temprivit2[uusiRivi]].Cells["column_ms_id"].Value = ms1.Id;
            ++uusiRivi;
          }
          else
          {
            msDAO.paivita(ms1);
          }
        }
        // Payments whose ids are queued in poistettavatSuoritukset are marked removed and dropped
        // from suoritukset. i advances only when nothing is removed, so RemoveAt never skips the
        // next item.
        for(int i=0;i<suoritukset.Count;)
        {
          Maksusuoritus ms1                   = suoritukset[i];
          if(poistettavatSuoritukset.IndexOf(ms1.Id) >= 0)
          {
            ms1.Poistettu                     = 1;
            msDAO.paivita(ms1);
            suoritukset.RemoveAt(i);
          }
          else
          {
            ++i;
          }
        }
        poistettavatSuoritukset.Clear();

        // Reminders with Id 0 are inserted under this invoice; others are updated. Queued
        // deletions are then marked removed and the queue is cleared.
        for(int i=0;i<this.listHuomautukset.Items.Count;++i)
        {
          Maksuhuomautus jo              = this.listHuomautukset.Items[i] as Maksuhuomautus;
          if(jo.Id == 0)
          {
            jo.Lasku_id                     = lasku.Lasku_id;
            mhDAO.tallenna(jo);
          }
          else
          {
            mhDAO.paivita(jo);
          }
        }
        foreach(Maksuhuomautus jo in poistettavatHuomautukset)
        {
          jo.Poistettu                      = 1;
          mhDAO.paivita(jo);
        }
        poistettavatHuomautukset.Clear();

        //SuorakorvausRivi

        if(suorakorvaus != null)
        {
          // The reimbursement row stores the invoice id in Tapahtuma_id; ids 0 and -1 mean it is
          // inserted.
          suorakorvaus.Tapahtuma_id           = lasku.Lasku_id;
          if(suorakorvaus.Suorakorvausrivi_id == 0 || suorakorvaus.Suorakorvausrivi_id == -1)
          {
            skDAO.tallenna(suorakorvaus);
          }
          else
          {
            skDAO.paivita(suorakorvaus);
          }
        }

      }
      catch(Exception e1)
      {
        log.Error(e1.ToString());
        Huomiolomake huomiolomake           = new Huomiolomake(e1);
        huomiolomake.ShowDialog();
        return false;
      }

		  // Negative ids are shown as their absolute value plus 10000; for example, -25 shows as
		  // 10025. Non-negative ids are shown unchanged.
		  int laskunumero                       = lasku.Lasku_id >= 0 ? lasku.Lasku_id : -lasku.Lasku_id + 10000;
      this.text_numero.Text                 = laskunumero.ToString();
		  this.text_viitenro.Text               = lasku.tulostaViitenumero();
		  // After success the form switches to existing-invoice mode: title changed, delete and
		  // print enabled, muutoksiaSuorituksiin reset.
		  label_otsikko.Text                    = Translator.Translate("Laskulomake", "label_otsikko_vanha");
		  button_poista.Enabled                = true;
		  button_tulosta.Enabled               = true;
      
      muutoksiaSuorituksiin                 = false;
		  if(naytaMessageBox)
		  {
        MessageBoxEx messageBoxEx1          = ServiceFactory.CreateMessageBox();
			  messageBoxEx1.Caption               = Translator.Translate("Laskulomake", "tallennus_otsikko");
			  messageBoxEx1.Text                  = Translator.Translate("Laskulomake", "tallennus");
			  messageBoxEx1.Show();
		  }
		  return true;
		}
    /// ___________________ LAskun TALLENNUS


		void Button_tallennaClick(object sender, EventArgs e)
		{
      
			// Shows the confirmation on success; the returned flag is not used here.
			tallennalasku(true);
		}


		void Button_suljeClick(object sender, EventArgs e)
		{

			// Closes without saving.
			this.Close();
		}


}
