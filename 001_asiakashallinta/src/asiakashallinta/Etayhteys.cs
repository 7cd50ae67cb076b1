using System;
using System.Collections.Generic;
using System.IO;
using System.Net.Sockets;
using System.Net;
using System.Threading;
using System.Text;
using Utils.MessageBoxExLib;
using System.Xml;

namespace asiakashallinta
{
    public class Etayhteys
    {
        // Vakiot
        private static Thread EtayhteysSaie = null;
        private static Boolean SuoritaSaietta = true;
        private static int Viive = 1000; // Kuuntelun viive, vähintään 100
        public delegate void AvaaLomake(Asiakas asiakastiedot);

        /// <summary>
        /// Etäyhteyssaikeen suoritusmetodi
        /// </summary>
        public static void SuoritaEtayhteytta()
        {
            // Käynnistetään kuuntelija, TcpListener
            TcpListener TCPKuuntelija = new TcpListener(IPAddress.Loopback, Settings.Etahallinta_portti);
            TCPKuuntelija.Start();

            // The flag is read once per pass, so after it is cleared the loop ends within about
            // one Viive plus any work already in progress; polling Pending() instead of blocking
            // in AcceptTcpClient is what lets the flag be seen at all.
            while (SuoritaSaietta)
            {
                // Onko uusia viestejä saapunut?
                if (TCPKuuntelija.Pending())
                {
                    // Yhteys clientiin, viestin vastaanotto
                    TcpClient tc = TCPKuuntelija.AcceptTcpClient();
                    byte[] luettu_data = new byte[4096];
                    int luettu_tavu = 0;
                    try
                    {
                        NetworkStream data = tc.GetStream();
                        do
                        {
                            // Reads at most 2048 bytes per call and never past the 4096-byte
                            // buffer, so a longer message is cut off and fails to parse later.
                            // Read returns 0 when the sender closes, which ends the loop once
                            // DataAvailable is false.
                            luettu_tavu += data.Read(luettu_data, luettu_tavu, Math.Min(2048, luettu_data.Length - luettu_tavu));
                        } while (data.DataAvailable && luettu_tavu < luettu_data.Length);
                        data.Close();
                    }
                    catch (IOException)
                    {
                        tc.Close();
                        // A failed read still waits one polling period before the next check, just
                        // as a successful one does.
                        Thread.Sleep(Viive);
                        continue;
                    }
                    catch (InvalidOperationException)
                    {
                        tc.Close();
                        Thread.Sleep(Viive);
                        continue;
                    }
                    // The client is closed before the message is handled, so a slow form never
                    // holds the connection open.
                    tc.Close();
                    // Tulkitaan viesti
                    KasitteleData(luettu_data);
                }

                //viive
                Thread.Sleep(Viive);
            }
            TCPKuuntelija.Stop();
        }

        /// <summary>
        /// Käynnistää etäyhteyssäikeen
        /// </summary>
        public static void KaynnistaEtayhteys()
        {
            SuoritaSaietta = true;
            EtayhteysSaie = new Thread(new ThreadStart(Etayhteys.SuoritaEtayhteytta));
            // Lowest priority keeps the one-second polling from competing with the UI thread.
            EtayhteysSaie.Priority = System.Threading.ThreadPriority.Lowest;
            EtayhteysSaie.Start();
        }

        /// <summary>
        /// Sulkee etäyhteyssäikeen suorituksen
        /// </summary>
        public static void SuljeEtayhteys()
        {
            if (EtayhteysSaie != null)
            {
                SuoritaSaietta = false;
                // Waits one and a half polling periods so the loop can notice the cleared flag and
                // stop the listener itself; Interrupt then only wakes a thread still sleeping in
                // Thread.Sleep.
                Thread.Sleep((int)(Viive * 1.5));
                EtayhteysSaie.Interrupt();
                EtayhteysSaie.Join();
            }
        }

        /// <summary>
        /// Avaa asiakaskortin muista ohjelmista tulevaa viestiä varten.
        /// </summary>
        /// <param name="asiakastiedot">Asiakkaan tiedot, jos löytyy -> täytetään</param>
        public static void AvaaAsiakaskortti(Asiakas asiakastiedot)
        {
            // Tarkistetaan henkilötunnus, jos löytyy niin avataan
            CustomerRepository2 hallinta = ServiceFactory.GetCustomerRepository();
            List<Asiakas> tiedot;

            // An empty ID skips the lookup and always saves a new customer, so repeated messages
            // without an ID create duplicates.
            if (asiakastiedot.Teksti5.Length > 0)
            {
                tiedot = hallinta.haeHenkilotunnuksella(asiakastiedot.Teksti5, 0, 7);
                // Exactly one match opens that stored customer and ignores the incoming details;
                // no match falls through to saving the incoming data.
                if (tiedot.Count == 1)
                {
                    CustomerForm asCard = new CustomerForm();
                    asCard.MdiParent = MainForm.Instance;
                    asCard.OpenExistingCustomer(tiedot[0]);
                    return;
                }
                else if (tiedot.Count > 1)
                {
                    //Monta samaa henkilötunnusta löytyi, täytyy monistaa käyttäjä ja näyttää riittävä tieto
                    MonistettuHenkilotunnus(tiedot);
                    return;
                }
            }

            // Asiakkaan tietoja ei löytynyt, täytetään tiedot ja tallennetaan
            hallinta.tallenna(asiakastiedot);

            // Tallennetaan asiakaskortti avataan asiakaskortti
            CustomerForm newCard = new CustomerForm();
            newCard.MdiParent = MainForm.Instance;
            newCard.OpenExistingCustomer(asiakastiedot);
        }

        /// <summary>
        /// Avaa Varauslomakkeen muista ohjelmista tulevaa viestiä varten
        /// </summary>
        /// <param name="asiakastiedot">Asiakkaan tiedot, jos löytyy -> täytetään</param>
        public static void AvaaVarauslomake(Asiakas asiakastiedot)
        {
            // Tarkistatan henkilötunnus, jos löytyy niin täytetään
            if (asiakastiedot.Teksti5.Length > 0)
            {
                CustomerRepository2 hallinta = ServiceFactory.GetCustomerRepository();
                List<Asiakas> tiedot;

                tiedot = hallinta.haeHenkilotunnuksella(asiakastiedot.Teksti5, 0, 7);
                if (tiedot.Count == 1)
                {
                    ReservationForm varausLomake = new ReservationForm();
                    varausLomake.MdiParent = MainForm.Instance;
                    varausLomake.alustaUusi(true, tiedot[0]);
                    return;
                }
                else if (tiedot.Count > 1)
                {
                    //Monta samaa henkilötunnusta löytyi, täytyy monistaa käyttäjä ja näyttää riittävä tieto
                    MonistettuHenkilotunnus(tiedot);
                    return;
                }
            }

            // Luodaan uusi varausasiakas
            ReservationForm varaus = new ReservationForm();
            varaus.MdiParent = MainForm.Instance;

            // Varaus luonti
            varaus.alustaUusi(false, asiakastiedot);
        }

        /// <summary>
        /// Hälyttää käyttäjää siitä, että useampi samaa henkilötunnusta löytyi ja näyttää näkymän, josta saa tarvittavat tiedot
        /// </summary>
        /// <param name="asiakkaat"></param>
        public static void MonistettuHenkilotunnus(List<Asiakas> asiakkaat)
        {
            // Luodaan ilmoitus
            MessageBoxEx asiakkuusIlmous = ServiceFactory.CreateMessageBox(); // Luodaan ilmoitus
            asiakkuusIlmous.Caption = Translator.Translate("Etayhteys", "monistettu_htunnus_otsikko");
            asiakkuusIlmous.Text = Translator.Translate("Etayhteys", "monistettu_htunnus");
            // Show is called before the search form is built, so the grid of matching customers
            // appears only after the notice has been shown.
            asiakkuusIlmous.Show();

            CustomerSearchForm lomake = new CustomerSearchForm();
            lomake.MdiParent = MainForm.Instance;
            lomake.asetaAsiakkaatGridiin(asiakkaat);
            lomake.Show();
        }

        /// <summary>
        /// Käsitellään etäyhteydestä saatu data ja jatketaan ajoa
        /// </summary>
        /// <param name="data">Datalähetykset byte -tavuna</param>
        private static void KasitteleData(Byte[] data)
        {
            // The whole buffer is decoded and the NUL characters of the unused tail are trimmed
            // off; a message that fills the buffer can be cut in the middle of a multi-byte
            // UTF-8 character.
            string xmlString = Encoding.UTF8.GetString(data).TrimEnd('\0');
            string komentokoodi = "";
            Asiakas asiakastiedot = new Asiakas();

            //Tulkitaan data
            XmlDocument xmldoc = new XmlDocument();
            // With no resolver, external DTDs and entities in the incoming XML are not fetched.
            xmldoc.XmlResolver = null;
            try
            {
                xmldoc.LoadXml(xmlString);
            }
            catch (XmlException)
            {
                // Unparseable messages are dropped silently; the sender gets no reply either way.
                return;
            }
            if (xmldoc.GetElementsByTagName("Komento").Count == 0)
            {
                return;
            }
            // Only the first Komento element counts. "0" opens the customer card, "1" opens a new
            // reservation, and any other value is ignored after the fields are read.
            komentokoodi = xmldoc.GetElementsByTagName("Komento")[0].InnerText; // 0->uusi asiakaskortti, 1->uusi varaus

            asiakastiedot.Teksti5 = (xmldoc.GetElementsByTagName("Henkilotunnus").Count > 0) ? xmldoc.GetElementsByTagName("Henkilotunnus")[0].InnerText : "";
            asiakastiedot.Etunimi = (xmldoc.GetElementsByTagName("Etunimi").Count > 0) ? xmldoc.GetElementsByTagName("Etunimi")[0].InnerText : "";
            asiakastiedot.Sukunimi = (xmldoc.GetElementsByTagName("Sukunimi").Count > 0) ? xmldoc.GetElementsByTagName("Sukunimi")[0].InnerText : "";
            asiakastiedot.Puhelinnumero = (xmldoc.GetElementsByTagName("Puhelin").Count > 0) ? xmldoc.GetElementsByTagName("Puhelin")[0].InnerText : "";
            asiakastiedot.Sahkoposti = (xmldoc.GetElementsByTagName("Sahkoposti").Count > 0) ? xmldoc.GetElementsByTagName("Sahkoposti")[0].InnerText : "";
            // Missing address parts still leave the separators, so a message with none of them
            // gives ", " as the address.
            asiakastiedot.Osoite = ((xmldoc.GetElementsByTagName("Katuosoite").Count > 0) ? xmldoc.GetElementsByTagName("Katuosoite")[0].InnerText : "") + ", " + ((xmldoc.GetElementsByTagName("Postinumero").Count > 0) ? xmldoc.GetElementsByTagName("Postinumero")[0].InnerText : "") + " " + ((xmldoc.GetElementsByTagName("Postipaikka").Count > 0) ? xmldoc.GetElementsByTagName("Postipaikka")[0].InnerText : "");
            asiakastiedot.Teksti1 = (xmldoc.GetElementsByTagName("Lisatiedot1").Count > 0) ? xmldoc.GetElementsByTagName("Lisatiedot1")[0].InnerText : "";
            asiakastiedot.Teksti2 = (xmldoc.GetElementsByTagName("Lisatiedot2").Count > 0) ? xmldoc.GetElementsByTagName("Lisatiedot2")[0].InnerText : "";
            asiakastiedot.Teksti3 = (xmldoc.GetElementsByTagName("Lisatiedot3").Count > 0) ? xmldoc.GetElementsByTagName("Lisatiedot3")[0].InnerText : "";
            asiakastiedot.Teksti4 = (xmldoc.GetElementsByTagName("Lisatiedot4").Count > 0) ? xmldoc.GetElementsByTagName("Lisatiedot4")[0].InnerText : "";

            // Käydään suoritettava metodi varsinaisessa säikeessä
            if (komentokoodi == "0")
            {
                // Avataan asiakaskortti
                brivavikAktiiviseksi();
                // Forms must be created on the UI thread, so the call is marshalled there; Invoke
                // blocks this listener thread until the form has opened, and no new connections
                // are accepted meanwhile.
                MainForm.Instance.Invoke(new AvaaLomake(AvaaAsiakaskortti), new Object[] { asiakastiedot });
            }
            else if (komentokoodi == "1")
            {
                // Avataan varauslomake
                brivavikAktiiviseksi();
                MainForm.Instance.Invoke(new AvaaLomake(AvaaVarauslomake), new Object[] { asiakastiedot });
            }
        }

        private static void brivavikAktiiviseksi()
        {
            MainForm.Instance.Activate();
        }
    }
}
