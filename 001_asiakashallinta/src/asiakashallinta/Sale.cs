/*
 * Holds the details of one sale (product, visit, customer, employee, stock row, unit price,
 * quantity and description) in plain fields with matching get/set properties, and turns them into
 * one display line. Nothing here checks the values or writes them to the database.
 */
namespace asiakashallinta
{
    /**
     * Luokka, joka kuvaa myyntitapahtumaa
     */
    public class Sale
    {
        private Tuote m_tuote;
        private Kaynti m_kaynti;
        private Asiakas m_asiakas;
        private Tyontekija m_tyontekija;
        private Varasto m_varasto;
        private double hinta;
        private int maara;
        private string selite;


        /**
         * Luokan konstruktori
         */
        public Sale(Tuote m_tuote, Kaynti m_kaynti, Asiakas m_asiakas, Tyontekija m_tyontekija, Varasto m_varasto,
            double hinta, int maara, string selite)
        {
            // Each argument is stored as given, including null references.
            this.m_tuote = m_tuote;
            this.m_kaynti = m_kaynti;
            this.m_asiakas = m_asiakas;
            this.m_tyontekija = m_tyontekija;
            this.m_varasto = m_varasto;
            this.hinta = hinta;
            this.maara = maara;
            this.selite = selite;
        }

        public Tuote M_tuote
        {
            get { return m_tuote; }
            set { m_tuote = value; }
        }

        public Kaynti M_kaynti
        {
            get { return m_kaynti; }
            set { m_kaynti = value; }
        }

        public Asiakas M_asiakas
        {
            get { return m_asiakas; }
            set { m_asiakas = value; }
        }

        public Tyontekija M_tyontekija
        {
            get { return m_tyontekija; }
            set { m_tyontekija = value; }
        }

        public Varasto M_varasto
        {
            get { return m_varasto; }
            set { m_varasto = value; }
        }

        public double Hinta
        {
            get { return hinta; }
            set { hinta = value; }
        }

        public int Maara
        {
            get { return maara; }
            set { maara = value; }
        }

        public string Selite
        {
            get { return selite; }
            set { selite = value; }
        }

        public override string ToString()
        {
            // Reads m_tuote.Nimi, so a null product throws here. Quantity 3 and price 12.5 give
            // "Name,  3 <translated word>,  12.50 €", where "f2" fixes two decimals and the
            // decimal separator follows the current culture.
            return m_tuote.Nimi + ",  " + Maara + " " + Translator.Translate("Tuotteidenmyyntilomake", "teksti_kappaleita") + 
                ",  " + Hinta.ToString("f2") + " €";
        } //END ToString()
    } //Sale
}
