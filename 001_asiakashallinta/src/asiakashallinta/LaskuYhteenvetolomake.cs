namespace asiakashallinta
{
    using System;
    using System.Collections.Generic;
    using System.Windows.Forms;

    /// <summary>
    /// Summary of the invoices shown in the ledger: how many, their net, VAT and gross totals, and
    /// how much of that is paid and unpaid. Lines and payments are the ledger's own lists; only
    /// those of the given invoices count.
    /// </summary>
    public partial class LaskuYhteenvetolomake : BrivavikForm
    {
        public LaskuYhteenvetolomake(List<Lasku> laskut, List<Laskutapahtuma> laskutapahtumat, List<Maksusuoritus> suoritukset)
        {
            InitializeComponent();
            paivitaTekstit();
            laskeYhteenveto(laskut, laskutapahtumat, suoritukset);
        }

        private void paivitaTekstit()
        {
            this.Text = Translator.Translate("LaskuYhteenvetolomake", "form_otsikko");
            this.column_selite.HeaderText = Translator.Translate("LaskuYhteenvetolomake", "sarake_selite");
            this.column_arvo.HeaderText = Translator.Translate("LaskuYhteenvetolomake", "sarake_arvo");
            this.button_sulje.Text = Translator.Translate("LaskuYhteenvetolomake", "button_sulje");
        }

        private void laskeYhteenveto(List<Lasku> laskut, List<Laskutapahtuma> laskutapahtumat, List<Maksusuoritus> suoritukset)
        {
            double veroton = 0.0, vero = 0.0, verollinen = 0.0, maksettu = 0.0, maksamatta = 0.0;
            int maksettuja = 0;

            foreach (Lasku lasku in laskut)
            {
                List<Laskutapahtuma> rivit = new List<Laskutapahtuma>();
                foreach (Laskutapahtuma lt in laskutapahtumat)
                {
                    if (lt.Lasku_id == lasku.Lasku_id && lt.Poistettu == 0)
                    {
                        rivit.Add(lt);
                    }
                }
                // [0] gross, [1] net and [2] VAT after discounts, as printed on the invoice.
                double[] summat = lasku.laskunLoppusumma(rivit, false);
                double laskulleMaksettu = lasku.maksettuYhteensa(laskutapahtumat, suoritukset);
                verollinen += summat[0];
                veroton += summat[1];
                vero += summat[2];
                maksettu += laskulleMaksettu;
                // An overpaid invoice counts as paid and leaves nothing unpaid; it does not lower
                // the other invoices' unpaid amount.
                if (Math.Round(summat[0] - laskulleMaksettu, 2) > 0)
                {
                    maksamatta += summat[0] - laskulleMaksettu;
                }
                else
                {
                    maksettuja++;
                }
            }

            lisaaRivi("laskuja", laskut.Count.ToString());
            lisaaRivi("maksettuja_laskuja", maksettuja.ToString());
            lisaaRivi("maksamattomia_laskuja", (laskut.Count - maksettuja).ToString());
            lisaaRivi("veroton_yhteensa", veroton.ToString("f2"));
            lisaaRivi("alv_yhteensa", vero.ToString("f2"));
            lisaaRivi("verollinen_yhteensa", verollinen.ToString("f2"));
            lisaaRivi("maksettu_yhteensa", maksettu.ToString("f2"));
            lisaaRivi("maksamatta_yhteensa", maksamatta.ToString("f2"));
        }

        private void lisaaRivi(string avain, string arvo)
        {
            dataGridView1.Rows.Add(Translator.Translate("LaskuYhteenvetolomake", avain), arvo);
        }

        void Button_suljeClick(object sender, EventArgs e)
        {
            this.Close();
        }
    }
}
