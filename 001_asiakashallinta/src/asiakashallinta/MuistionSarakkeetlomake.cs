/*
 * Lets the user edit the list of memo columns. When the form is shown, it loads every column
 * through the generic DAO, sorts them, and lists those not marked deleted. The add, remove, rename
 * and up/down buttons work on the list box items and their objects. paivitaJarjestys rewrites each
 * item's Jarjestys from its list position after adds, removes and moves. No changes are written
 * until Tallenna, which rejects duplicate names, confirms deletions, stores every listed column
 * and asks the owning Muistiolomake to refresh.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using NHibernate;
using log4net;
using Utils.MessageBoxExLib;

namespace asiakashallinta
{
	public partial class MuistionSarakkeetlomake : BrivavikForm
	{
		private static readonly ILog log = LogManager.GetLogger(typeof(MuistionSarakkeetlomake));
		/// <summary>
		/// Columns removed from the list that were already stored (non-zero Id). Saving marks them
		/// with Poistettu = 1 instead of simply leaving them out.
		/// </summary>
		List<MuistionSarake> poistettavat = new List<MuistionSarake>();
		Muistiolomake mlomake;
		public MuistionSarakkeetlomake(Muistiolomake uusiMlomake)
		{
			mlomake = uusiMlomake;
			InitializeComponent();
			paivitaTekstit();
		}
		void paivitaTekstit(){
			this.Text              = Translator.Translate( "MuistionSarakkeetlomake", "form_otsikko" );
			labelNimi.Text         = Translator.Translate( "MuistionSarakkeetlomake", "label_nimi" );
			label_ohje.Text        = Translator.Translate( "MuistionSarakkeetlomake", "label_ohje" );
			buttonPaivitaNimi.Text = Translator.Translate( "MuistionSarakkeetlomake", "button_paivita" );
			buttonLisaa.Text       = Translator.Translate( "MuistionSarakkeetlomake", "button_lisaa" );
			buttonPoista.Text      = Translator.Translate( "MuistionSarakkeetlomake", "button_poista" );
			buttonTallenna.Text    = Translator.Translate( "MuistionSarakkeetlomake", "button_tallenna" );
			buttonSulje.Text       = Translator.Translate( "MuistionSarakkeetlomake", "button_sulje" );
		}

		/// <summary>
		/// Sets each item's Jarjestys to its current list index. For example, after the third of
		/// four items moves up, the values are again 0, 1, 2, 3 with no gaps or repeats.
		/// </summary>
		void paivitaJarjestys(){
			for( int i = 0; i < listBox1.Items.Count; i++){
				MuistionSarake m = (MuistionSarake)listBox1.Items[i];
				m.Jarjestys = i;
			}
		}

		void MuistionSarakkeetlomakeShown(object sender, EventArgs e)
		{
			try{
				IGeneerinenDAO<MuistionSarake> ddao = ServiceFactory.annaGeneerinenDAO<MuistionSarake>();
				List<MuistionSarake> ds = ddao.annaKaikki();
				AppUtilities.jarjestaMuistionSarakkeet(ds);
				foreach(MuistionSarake ms3 in ds){
					// Columns already marked deleted are not listed, so the save loop never writes
					// them again.
					if( ms3.Poistettu != 1 ){
						listBox1.Items.Add( ms3 );
					}
				}
				if( listBox1.Items.Count > 0 ){
					listBox1.SelectedIndex = 0;
				}
			} catch(Exception e2){
				log.Error(e2.ToString());
				Huomiolomake h = new Huomiolomake(e2);
				h.ShowDialog();
			}
		}
		void ListBox1SelectedIndexChanged(object sender, EventArgs e)
		{
			if(listBox1.SelectedIndex >= 0)
				textBox1.Text = (listBox1.SelectedItem as MuistionSarake).Nimi;
			else
				textBox1.Text = "";
		}
		void ButtonYlosClick(object sender, EventArgs e)
		{
			int i = listBox1.SelectedIndex;
			if(i > 0){
				Object p = listBox1.SelectedItem;
				// Removing the item and inserting it at i-1 swaps it with the one above. It is
				// reselected afterwards so repeated clicks keep moving the same item.
				listBox1.Items.Remove(p);
				listBox1.Items.Insert(i-1, p);
				paivitaJarjestys();
				listBox1.SelectedItem = p;
			}
		}
		void ButtonAlasClick(object sender, EventArgs e)
		{
			int i = listBox1.SelectedIndex;
			// The upper bound stops the last item from moving past the end, and the check for -1
			// covers having no selection.
			if(i >= 0 && i < listBox1.Items.Count - 1){
				Object p = listBox1.SelectedItem;
				listBox1.Items.Remove(p);
				listBox1.Items.Insert(i+1, p);
				paivitaJarjestys();
				listBox1.SelectedItem = p;
			}
		}
		void ButtonLisaaClick(object sender, EventArgs e)
		{
			string s = textBox1.Text.Trim();
			MuistionSarake m = new MuistionSarake();
			// The order value set here is overwritten right after by paivitaJarjestys. An empty or
			// blank text box gives the default name instead.
			m.Jarjestys = listBox1.Items.Count;
			if(s.Length > 0){
				m.Nimi = s;
			} else {
				m.Nimi = "Uusi sarake";
			}
			listBox1.Items.Add(m);
			paivitaJarjestys();
			listBox1.SelectedIndex = listBox1.Items.Count - 1;
		}
		void ButtonPoistaClick(object sender, EventArgs e)
		{
			if(listBox1.SelectedIndex >= 0){
				MuistionSarake m = (MuistionSarake)listBox1.SelectedItem;
				// An Id of 0 means the column was never stored, so it is only dropped from the
				// list.
				if(m.Id != 0){
					poistettavat.Add(m);
				}
				listBox1.Items.Remove(m);
				paivitaJarjestys();
				if( listBox1.Items.Count > 0 ){
					listBox1.SelectedIndex = 0;
				}
			}
		}
		void ButtonPaivitaNimiClick(object sender, EventArgs e)
		{
			string s = textBox1.Text.Trim();
			if(listBox1.SelectedItem != null && s.Length > 0){
				MuistionSarake m = (MuistionSarake)listBox1.SelectedItem;
				m.Nimi = s;
				// Assigning the same object back to its slot makes the list box show the changed
				// name.
				listBox1.Items[listBox1.SelectedIndex] = m;
			}
		}
		void ButtonTallennaClick(object sender, EventArgs e)
		{
			try{
				// Checks every pair of distinct items by name, n*n comparisons for n items. The
				// first duplicate stops the save with a message before anything is written.
				foreach (Object p1 in listBox1.Items) {
					foreach(Object p2 in listBox1.Items){
						if(p1 != p2 && ((MuistionSarake)p1).Nimi == ((MuistionSarake)p2).Nimi){
							MessageBoxEx box1 = ServiceFactory.CreateMessageBox();
							box1.Caption = Translator.Translate( "MuistionSarakkeetlomake", "samannimisia_sarakkeita_otsikko" );
							box1.Text    = Translator.Translate( "MuistionSarakkeetlomake", "samannimisia_sarakkeita" );
							box1.Show();
							return;
						}
					}
				}
				IGeneerinenDAO<MuistionSarake> ddao = ServiceFactory.annaGeneerinenDAO<MuistionSarake>();
				if(poistettavat.Count > 0){
					MessageBoxEx box1 = ServiceFactory.CreateConfirmMessageBox();
					box1.Caption = Translator.Translate( "MuistionSarakkeetlomake", "poisto_vahvistus_otsikko" );
					box1.Text    = Translator.Translate( "MuistionSarakkeetlomake", "poisto_vahvistus" );
					// Answering "ei" closes the form without writing anything, so all edits are
					// discarded, not only the deletions.
					if( box1.Show() == "ei" ){
						Close();
						return;
					}
					foreach(MuistionSarake s in poistettavat){
						s.Poistettu = 1;
						ddao.paivita(s);
					}
				}
				foreach (Object o in listBox1.Items) {
					MuistionSarake m = (MuistionSarake)o;
					// Id 0 marks a new column, which is inserted. Stored ones are updated, which
					// also saves their new order and names.
					if(m.Id == 0){
						ddao.tallenna(m);
					} else {
						ddao.paivita(m);
					}
				}
				// The owning memo form reloads its data before this form closes.
				mlomake.paivitaData();
				Close();
			} catch(Exception e2){
				log.Error(e2.ToString());
				Huomiolomake h = new Huomiolomake(e2);
				h.ShowDialog();
			}
		}
		void ButtonSuljeClick(object sender, EventArgs e)
		{
			Close();
		}
	}
}
