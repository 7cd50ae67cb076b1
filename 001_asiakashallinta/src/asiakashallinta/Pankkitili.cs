namespace asiakashallinta
{
    using System;

    /// <summary>
    /// One bank statement file offered by the bank ("lue tilit"): the account it belongs to and
    /// the file reference that "lue tiliote" asks for. The account list shows the account number.
    /// </summary>
    public class Pankkitili
    {
        private string tilinnumero;
        private string tunniste;

        public Pankkitili(string tilinnumero, string tunniste)
        {
            this.tilinnumero = tilinnumero;
            this.tunniste = tunniste;
        }

        public string Tilinnumero
        {
            get { return tilinnumero; }
        }

        public string Tunniste
        {
            get { return tunniste; }
        }

        public override string ToString()
        {
            return tilinnumero;
        }
    }
}
