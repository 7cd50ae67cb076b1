using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;

/// <summary>
/// Tulostaa DataGridView-taulukon sivuittain: otsikko, sarakeotsikot, rivien otsikot ja
/// solujen tekstit taustaväreineen. Draw kutsutaan PrintPage-tapahtumassa; se palauttaa
/// true niin kauan kuin rivejä on jäljellä seuraaville sivuille.
/// </summary>
public class DataGridViewPrinter
{
    private DataGridView taulukko;
    private PrintDocument dokumentti;
    private bool keskita;
    private bool otsikollinen;
    private string otsikko;
    private Font otsikkoFontti;
    private Color otsikkoVari;
    private bool sivunumerot;

    // Seuraavaksi tulostettava rivi ja sivun numero
    private int rivi = 0;
    private int sivu = 0;

    public DataGridViewPrinter(DataGridView taulukko, PrintDocument dokumentti, bool keskita, bool otsikollinen,
        string otsikko, Font otsikkoFontti, Color otsikkoVari, bool sivunumerot)
    {
        this.taulukko = taulukko;
        this.dokumentti = dokumentti;
        this.keskita = keskita;
        this.otsikollinen = otsikollinen;
        this.otsikko = otsikko;
        this.otsikkoFontti = otsikkoFontti;
        this.otsikkoVari = otsikkoVari;
        this.sivunumerot = sivunumerot;
    }

    /// <summary>
    /// Piirtää yhden sivun reunusten sisään (alue: PrintPageEventArgs.MarginBounds). Palauttaa true,
    /// jos rivejä jäi seuraavalle sivulle.
    /// </summary>
    public bool Draw(Graphics g, Rectangle alue)
    {
        float vasen = alue.Left;
        float ylin = alue.Top;
        float leveys = alue.Width;
        float alin = alue.Bottom;

        List<DataGridViewColumn> sarakkeet = new List<DataGridViewColumn>();
        float taulukonLeveys = taulukko.RowHeadersVisible ? taulukko.RowHeadersWidth : 0;
        foreach (DataGridViewColumn sarake in taulukko.Columns)
        {
            if (sarake.Visible)
            {
                sarakkeet.Add(sarake);
                taulukonLeveys += sarake.Width;
            }
        }
        // Liian leveä taulukko kavennetaan sivun levyiseksi.
        float kerroin = taulukonLeveys > leveys ? leveys / taulukonLeveys : 1;
        float x0 = vasen;
        if (keskita)
        {
            x0 = vasen + (leveys - taulukonLeveys * kerroin) / 2;
        }

        float y = ylin;
        if (otsikollinen)
        {
            using (Brush sivellin = new SolidBrush(otsikkoVari))
            {
                SizeF koko = g.MeasureString(otsikko, otsikkoFontti, (int)leveys);
                float ox = keskita ? vasen + (leveys - koko.Width) / 2 : vasen;
                g.DrawString(otsikko, otsikkoFontti, sivellin, new RectangleF(ox, y, leveys, koko.Height));
                y += koko.Height + 5;
            }
        }

        Font fontti = taulukko.DefaultCellStyle.Font ?? taulukko.Font;
        // Sarakeotsikot tulostetaan, vaikka taulukko ei näyttäisi niitä: päivänäkymä kirjoittaa niihin työntekijöiden nimet.
        float otsikonKorkeus = taulukko.ColumnHeadersHeight;
        {
            float x = x0;
            if (taulukko.RowHeadersVisible)
            {
                piirraSolu(g, "", x, y, taulukko.RowHeadersWidth * kerroin, otsikonKorkeus, fontti, Color.LightGray, Color.Black);
                x += taulukko.RowHeadersWidth * kerroin;
            }
            foreach (DataGridViewColumn sarake in sarakkeet)
            {
                piirraSolu(g, sarake.HeaderText, x, y, sarake.Width * kerroin, otsikonKorkeus, fontti, Color.LightGray, Color.Black);
                x += sarake.Width * kerroin;
            }
            y += otsikonKorkeus;
        }

        float rivienAlku = y;
        for (; rivi < taulukko.Rows.Count; rivi++)
        {
            DataGridViewRow r = taulukko.Rows[rivi];
            if (!r.Visible)
            {
                continue;
            }
            // Sivulle mahtuu ainakin yksi rivi, vaikka rivi olisi sivua korkeampi.
            if (y + r.Height > alin && y > rivienAlku)
            {
                sivu++;
                piirraSivunumero(g, vasen, leveys, alin);
                return true;
            }
            float x = x0;
            if (taulukko.RowHeadersVisible)
            {
                piirraSolu(g, Convert.ToString(r.HeaderCell.Value), x, y, taulukko.RowHeadersWidth * kerroin, r.Height, fontti, Color.LightGray, Color.Black);
                x += taulukko.RowHeadersWidth * kerroin;
            }
            foreach (DataGridViewColumn sarake in sarakkeet)
            {
                DataGridViewCell solu = r.Cells[sarake.Index];
                Color tausta = solu.Style.BackColor.IsEmpty ? solu.InheritedStyle.BackColor : solu.Style.BackColor;
                Color teksti = solu.Style.ForeColor.IsEmpty ? solu.InheritedStyle.ForeColor : solu.Style.ForeColor;
                string arvo = (solu.Value == null || solu.Value == DBNull.Value) ? "" : solu.Value.ToString();
                piirraSolu(g, arvo, x, y, sarake.Width * kerroin, r.Height, fontti, tausta, teksti);
                x += sarake.Width * kerroin;
            }
            y += r.Height;
        }

        sivu++;
        piirraSivunumero(g, vasen, leveys, alin);
        // Valmis: seuraava tulostus alkaa alusta.
        rivi = 0;
        sivu = 0;
        return false;
    }

    private void piirraSolu(Graphics g, string teksti, float x, float y, float w, float h, Font fontti, Color tausta, Color tekstinVari)
    {
        using (Brush taustaSivellin = new SolidBrush(tausta))
        using (Brush tekstiSivellin = new SolidBrush(tekstinVari))
        // Kuten ruudulla: liian pitkä teksti katkaistaan "…"-merkkiin eikä jatku solusta puoliksi näkyvälle riville.
        using (StringFormat muoto = new StringFormat { Trimming = StringTrimming.EllipsisCharacter })
        {
            g.FillRectangle(taustaSivellin, x, y, w, h);
            g.DrawRectangle(Pens.Gray, x, y, w, h);
            g.DrawString(teksti, fontti, tekstiSivellin, new RectangleF(x + 2, y + 2, w - 4, h - 4), muoto);
        }
    }

    private void piirraSivunumero(Graphics g, float vasen, float leveys, float alin)
    {
        if (!sivunumerot)
        {
            return;
        }
        string teksti = Translator.Translate("Yleiset", "sivu") + " " + sivu;
        SizeF koko = g.MeasureString(teksti, otsikkoFontti);
        using (Brush sivellin = new SolidBrush(otsikkoVari))
        {
            g.DrawString(teksti, otsikkoFontti, sivellin, vasen + (leveys - koko.Width) / 2, alin);
        }
    }
}
