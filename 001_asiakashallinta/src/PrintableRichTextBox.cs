using System;
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;

/// <summary>
/// RichTextBox, jonka teksti voidaan tulostaa sivu kerrallaan.
/// </summary>
public class PrintableRichTextBox : RichTextBox
{
	/// <summary>
	/// Tulostaa merkit alku..loppu sivun marginaalien sisään rivitettynä; sivun alaosa jätetään
	/// allekirjoituksille. Palauttaa ensimmäisen tulostamatta jääneen merkin indeksin, joten
	/// kutsuja jatkaa siitä seuraavalla sivulla.
	/// </summary>
	public int tulosta(int alku, int loppu, PrintPageEventArgs e)
	{
		string teksti = Text;
		loppu = Math.Min(loppu, teksti.Length);
		if (alku >= loppu)
		{
			return loppu;
		}

		float alaraja = Math.Min(e.MarginBounds.Bottom, e.PageBounds.Height - 140);
		RectangleF alue = new RectangleF(e.MarginBounds.Left, e.MarginBounds.Top, e.MarginBounds.Width, alaraja - e.MarginBounds.Top);
		StringFormat muoto = new StringFormat();
		muoto.Trimming = StringTrimming.Word;

		string sivulle = teksti.Substring(alku, loppu - alku);
		int mahtuu;
		int riveja;
		e.Graphics.MeasureString(sivulle, Font, alue.Size, muoto, out mahtuu, out riveja);
		mahtuu = Math.Max(1, Math.Min(mahtuu, sivulle.Length));

		e.Graphics.DrawString(sivulle.Substring(0, mahtuu), Font, Brushes.Black, alue, muoto);
		return alku + mahtuu;
	}
}
