namespace asiakashallinta
{
    using System;
    using System.Security.Cryptography.X509Certificates;
    using System.Windows.Forms;
    using Utils.MessageBoxExLib;

    /// <summary>
    /// Bank connection setup, opened in place of the statement window while the certificate
    /// settings are empty. Records the serial of the client certificate in the user's certificate
    /// store (the bank helper looks it up by its lower-case serial), the bank's server certificate
    /// serial, the customer number and the data group.
    /// </summary>
    public partial class SertAsennus : BrivavikForm
    {
        private static log4net.ILog log = log4net.LogManager.GetLogger(typeof(SertAsennus));

        public SertAsennus()
        {
            InitializeComponent();
            paivitaTekstit();
            lueVarmenteet();
            combo_client_sert.Text = Settings.Pankki_client_cert_serial;
            text_server_sert.Text = Settings.Pankki_server_cert_serial;
            text_asiakasnumero.Text = Settings.Pankki_asiakasnumero;
            text_aineistoryhma.Text = Settings.Pankki_aineistoryhma;
        }

        private void paivitaTekstit()
        {
            this.Text = Translator.Translate("SertAsennus", "form_otsikko");
            label_ohje.Text = Translator.Translate("SertAsennus", "label_ohje");
            label_client_sert.Text = Translator.Translate("SertAsennus", "label_client_sert");
            label_server_sert.Text = Translator.Translate("SertAsennus", "label_server_sert");
            label_asiakasnumero.Text = Translator.Translate("SertAsennus", "label_asiakasnumero");
            label_aineistoryhma.Text = Translator.Translate("SertAsennus", "label_aineistoryhma");
            button_tallenna.Text = Translator.Translate("SertAsennus", "button_tallenna");
            button_sulje.Text = Translator.Translate("SertAsennus", "button_sulje");
        }

        /// <summary>
        /// Offers the serials of the certificates with a private key in the user's store. A
        /// serial can also be typed in.
        /// </summary>
        private void lueVarmenteet()
        {
            try
            {
                X509Store store = new X509Store(StoreName.My, StoreLocation.CurrentUser);
                store.Open(OpenFlags.ReadOnly);
                foreach (X509Certificate2 sert in store.Certificates)
                {
                    if (sert.HasPrivateKey)
                    {
                        combo_client_sert.Items.Add(sert.SerialNumber.ToLower());
                    }
                }
                store.Close();
            }
            catch (Exception ex)
            {
                log.Error(ex.ToString());
            }
        }

        void Button_tallennaClick(object sender, EventArgs e)
        {
            string client = combo_client_sert.Text.Trim().ToLower();
            string server = text_server_sert.Text.Trim().ToLower();
            if (client.Length == 0 || server.Length == 0)
            {
                MessageBoxEx mb = ServiceFactory.CreateMessageBox();
                mb.Caption = Translator.Translate("SertAsennus", "puuttuu_otsikko");
                mb.Text = Translator.Translate("SertAsennus", "puuttuu");
                mb.Show();
                return;
            }
            Settings.Pankki_client_cert_serial = client;
            Settings.Pankki_server_cert_serial = server;
            Settings.Pankki_asiakasnumero = text_asiakasnumero.Text.Trim();
            Settings.Pankki_aineistoryhma = text_aineistoryhma.Text.Trim();
            Settings.Save();
            this.Close();
        }

        void Button_suljeClick(object sender, EventArgs e)
        {
            this.Close();
        }
    }
}
