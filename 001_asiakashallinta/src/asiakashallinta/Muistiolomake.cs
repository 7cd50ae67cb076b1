using System;
using System.Data;
using System.Windows.Forms;
using log4net;

namespace asiakashallinta
{
	/// <summary>
	/// Muistio: vapaa taulukko, jonka sarakkeet muokataan MuistionSarakkeetlomakkeella. Ensimmäinen
	/// sarake on rivin id, toinen rivin valinta, muut MuistionSolu-soluja.
	/// </summary>
	public partial class Muistiolomake : BrivavikForm
	{
		private static readonly ILog log = LogManager.GetLogger(typeof(Muistiolomake));
		private DataTable muistio;

		public Muistiolomake()
		{
			InitializeComponent();
			paivitaTekstit();
		}

		void paivitaTekstit()
		{
			this.Text = Translator.Translate("Muistiolomake", "form_otsikko");
			button_lisaa_rivi.Text = Translator.Translate("Muistiolomake", "button_lisaa_rivi");
			button_poista_valitut.Text = Translator.Translate("Muistiolomake", "button_poista_valitut");
			button_sarakkeet.Text = Translator.Translate("Muistiolomake", "button_sarakkeet");
			button_tallenna.Text = Translator.Translate("Muistiolomake", "button_tallenna");
			button_sulje.Text = Translator.Translate("Muistiolomake", "button_sulje");
		}

		/// <summary>
		/// Lukee muistion uudelleen tietokannasta.
		/// </summary>
		public void paivitaData()
		{
			try
			{
				muistio = ServiceFactory.annaMuistioDAO().lueMuistio();
				dataGrid_muistio.DataSource = muistio;
			}
			catch (Exception e)
			{
				log.Error(e.ToString());
				Huomiolomake h = new Huomiolomake(e);
				h.ShowDialog();
			}
		}

		void MuistiolomakeShown(object sender, EventArgs e)
		{
			paivitaData();
		}

		void DataGrid_muistioDataBindingComplete(object sender, DataGridViewBindingCompleteEventArgs e)
		{
			if (dataGrid_muistio.Columns.Count < 2)
			{
				return;
			}
			dataGrid_muistio.Columns[0].Visible = false;
			dataGrid_muistio.Columns[1].HeaderText = "";
			dataGrid_muistio.Columns[1].Width = 30;
		}

		/// <summary>
		/// Muokattavan solun alkuperäinen olio: sillä on sarake- ja rivitunnuksensa.
		/// </summary>
		private MuistionSolu muokattava;

		void DataGrid_muistioCellBeginEdit(object sender, DataGridViewCellCancelEventArgs e)
		{
			muokattava = dataGrid_muistio.Rows[e.RowIndex].Cells[e.ColumnIndex].Value as MuistionSolu;
		}

		/// <summary>
		/// Tekstistä muunnettu uusi solu korvataan alkuperäisellä, johon muokattu teksti
		/// kirjoitetaan, jotta solu tallentuu päivityksenä oikeaan sarakkeeseen ja riviin.
		/// </summary>
		void DataGrid_muistioCellValueChanged(object sender, DataGridViewCellEventArgs e)
		{
			if (e.RowIndex < 0 || e.ColumnIndex < 2 || muokattava == null)
			{
				return;
			}
			MuistionSolu uusi = dataGrid_muistio.Rows[e.RowIndex].Cells[e.ColumnIndex].Value as MuistionSolu;
			if (uusi != null && uusi != muokattava)
			{
				MuistionSolu solu = muokattava;
				muokattava = null;
				solu.Arvo = uusi.Arvo;
				solu.muokattu = true;
				dataGrid_muistio.Rows[e.RowIndex].Cells[e.ColumnIndex].Value = solu;
			}
		}

		void Button_lisaa_riviClick(object sender, EventArgs e)
		{
			if (muistio == null)
			{
				return;
			}
			DataRow rivi = muistio.NewRow();
			rivi[0] = 0;
			rivi[1] = false;
			for (int i = 2; i < muistio.Columns.Count; i++)
			{
				rivi[i] = new MuistionSolu((int)muistio.Columns[i].ExtendedProperties["id"], 0);
			}
			muistio.Rows.Add(rivi);
		}

		/// <summary>
		/// Valitut rivit merkitään poistetuiksi; tallentamattomat uudet rivit vain poistetaan.
		/// </summary>
		void Button_poista_valitutClick(object sender, EventArgs e)
		{
			if (muistio == null)
			{
				return;
			}
			dataGrid_muistio.EndEdit();
			try
			{
				IGeneerinenDAO<MuistionRivi> rividao = ServiceFactory.annaGeneerinenDAO<MuistionRivi>();
				for (int i = muistio.Rows.Count - 1; i >= 0; i--)
				{
					DataRow rivi = muistio.Rows[i];
					if (rivi[1] is bool && (bool)rivi[1])
					{
						if ((int)rivi[0] != 0)
						{
							MuistionRivi poistettava = rividao.annaIdlla((int)rivi[0]);
							poistettava.Poistettu = 1;
							rividao.paivita(poistettava);
						}
						muistio.Rows.RemoveAt(i);
					}
				}
			}
			catch (Exception ex)
			{
				log.Error(ex.ToString());
				Huomiolomake h = new Huomiolomake(ex);
				h.ShowDialog();
			}
		}

		void Button_sarakkeetClick(object sender, EventArgs e)
		{
			MuistionSarakkeetlomake sarakkeet = new MuistionSarakkeetlomake(this);
			sarakkeet.MdiParent = this.MdiParent;
			sarakkeet.Show();
		}

		void Button_tallennaClick(object sender, EventArgs e)
		{
			if (muistio == null)
			{
				return;
			}
			dataGrid_muistio.EndEdit();
			try
			{
				ServiceFactory.annaMuistioDAO().tallennaMuistio(muistio);
			}
			catch (Exception ex)
			{
				log.Error(ex.ToString());
				Huomiolomake h = new Huomiolomake(ex);
				h.ShowDialog();
			}
		}

		void Button_suljeClick(object sender, EventArgs e)
		{
			Close();
		}
	}
}
