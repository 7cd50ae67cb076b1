/*
 * Holds one message with a nickname, text, two timestamps, two ids and a type number, exposed
 * through plain get/set properties with no validation.
 */
using System;

namespace asiakashallinta
{
	public class Pikaviesti
	{
		int paikallinenId;
		int nettiId;

		/// <summary>
		/// Stays 0 with the parameterless constructor; the five-argument constructor sets it to 1.
		/// </summary>
		int tyyppi = 0;

		DateTime paikallinenAika = DateTime.Now;
		/// <summary>
		/// Fixed default until set, whereas paikallinenAika defaults to the moment of construction.
		/// </summary>
		DateTime nettiAika = new DateTime(2009,1,1,0,0,0);
		string nimimerkki = "";
		string viesti = "";

		public Pikaviesti()
		{
		}
		/// <summary>
		/// Leaves paikallinenId at its default of 0.
		/// </summary>
		public Pikaviesti(int nid, DateTime paika, DateTime naika, string nimim, string msg)
		{
			nettiId = nid;
			paikallinenAika = paika;
			nettiAika = naika;
			nimimerkki = nimim;
			viesti = msg;
			tyyppi = 1;
		}

		public int PaikallinenId
		{
			get { return paikallinenId; }
			set { paikallinenId = value; }
		}

		public int NettiId
		{
			get { return nettiId; }
			set { nettiId = value; }
		}


		public DateTime PaikallinenAika
		{
			get { return paikallinenAika; }
			set { paikallinenAika = value; }
		}

		public DateTime NettiAika
		{
			get { return nettiAika; }
			set { nettiAika = value; }
		}

		public string Nimimerkki
		{
			get { return nimimerkki; }
			set { nimimerkki = value; }
		}

		public string Viesti
		{
			get { return viesti; }
			set { viesti = value; }
		}

		public int Tyyppi
		{
			get { return tyyppi; }
			set { tyyppi = value; }
		}		
	}
}
