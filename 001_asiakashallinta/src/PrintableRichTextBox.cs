using System;
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;

/// <summary>
/// RichTextBox, jonka teksti voidaan tulostaa sivu kerrallaan.
/// </summary>
public class PrintableRichTextBox : RichTextBox
{
	private string teksti;
	private Font[] fontit;
	private StringFormat muoto;

	/// <summary>
	/// Tulostaa merkit alku..loppu sivun marginaalien sisään rivitettynä, kukin editorin
	/// fontilla; sivun alaosa jätetään allekirjoituksille. Sivu on asetettu
	/// AppUtilities.asetaTulostusyksikko-kutsulla. Palauttaa ensimmäisen tulostamatta jääneen
	/// merkin indeksin, joten kutsuja jatkaa siitä seuraavalla sivulla.
	/// </summary>
	public int tulosta(int alku, int loppu, PrintPageEventArgs e)
	{
		teksti = Text;
		loppu = Math.Min(loppu, teksti.Length);
		float alaraja = Math.Min(e.MarginBounds.Bottom, e.PageBounds.Height - 140);
		muoto = (StringFormat)StringFormat.GenericTypographic.Clone();
		muoto.FormatFlags |= StringFormatFlags.MeasureTrailingSpaces;

		// Merkkien fontit luetaan valinnan kautta; käyttäjän valinta palautetaan.
		int valinta = SelectionStart, valittu = SelectionLength;
		fontit = new Font[loppu];
		for (int i = alku; i < loppu; i++)
		{
			Select(i, 1);
			fontit[i] = SelectionFont ?? Font;
		}
		Select(valinta, valittu);

		float y = e.MarginBounds.Top;
		while (alku < loppu)
		{
			// Rivi: sanoja välilyönteineen niin monta kuin marginaalien väliin mahtuu.
			int j = alku;
			while (j < loppu && teksti[j] != '\n')
			{
				int sana = j;
				while (sana < loppu && teksti[sana] != '\n' && teksti[sana] != ' ')
					sana++;
				if (piirra(alku, sana, -1, e) > e.MarginBounds.Width)
				{
					// Marginaaleja leveämpi sana katkaistaan riveille merkki kerrallaan.
					if (j == alku)
					{
						j = alku + 1;
						while (piirra(alku, j + 1, -1, e) <= e.MarginBounds.Width)
							j++;
					}
					break;
				}
				while (sana < loppu && teksti[sana] == ' ')
					sana++;
				j = sana;
			}
			// Rivin korkeus ja perusviiva sen suurimman fontin mukaan, sivun yksikössä (1/100 tuumaa).
			float korkeus = 0, nousu = 0;
			for (int i = alku; i < Math.Max(j, alku + 1); i++)
			{
				korkeus = Math.Max(korkeus, fontit[i].GetHeight(100));
				nousu = Math.Max(nousu, fontinNousu(fontit[i]));
			}
			if (y + korkeus > alaraja && y > e.MarginBounds.Top)
				break;
			piirra(alku, j, y + nousu, e);
			y += korkeus;
			alku = j < loppu && teksti[j] == '\n' ? j + 1 : j;
		}
		return alku;
	}

	/// <summary>
	/// Mittaa merkit a..b fontti kerrallaan ja piirtää ne riville, jonka perusviiva on annettu
	/// (negatiivinen: vain mitataan). Palauttaa leveyden.
	/// </summary>
	private float piirra(int a, int b, float perusviiva, PrintPageEventArgs e)
	{
		float x = 0;
		while (a < b)
		{
			int k = a + 1;
			while (k < b && fontit[k].Equals(fontit[a]))
				k++;
			string pala = teksti.Substring(a, k - a);
			if (perusviiva >= 0)
				e.Graphics.DrawString(pala, fontit[a], Brushes.Black, e.MarginBounds.Left + x, perusviiva - fontinNousu(fontit[a]), muoto);
			x += e.Graphics.MeasureString(pala, fontit[a], PointF.Empty, muoto).Width;
			a = k;
		}
		return x;
	}

	private static float fontinNousu(Font fontti)
	{
		return fontti.GetHeight(100) * fontti.FontFamily.GetCellAscent(fontti.Style) / fontti.FontFamily.GetLineSpacing(fontti.Style);
	}
}
