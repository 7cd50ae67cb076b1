/*
 * Loads diagnosis records from an XML file into a shared static list and looks them up by code.
 * lueDiagnoosit streams the file with XmlTextReader. It builds one Diagnoosi per Diagnose element
 * and fills its Koodi and Nimi from the text of child Id and Name elements, then appends each
 * finished record to Diagnoosit. etsiDiagnoosi scans that list, so it finds nothing until
 * lueDiagnoosit has run. Read errors are logged and shown to the user in a message box rather than
 * thrown.
 */
using System;
using System.Collections.Generic;
using System.Xml;

using Utils.MessageBoxExLib;

namespace asiakashallinta
{

    /// <summary>
    /// Diagnoosi-entiteetti.
    /// </summary>
    public class Diagnoosi
    {
        /// <summary>
        /// Diagnoosin koodi.
        /// </summary>
        private string koodi;
        /// <summary>
        /// Diagnoosin nimi.
        /// </summary>
        private string nimi;

        /// <summary>
        /// Lukee diagnoosit tiedostosta.
        /// </summary>
        public static void lueDiagnoosit()
        {
            Diagnoosi diagnoosi = null;
            // Tracks which field the next text node fills: 0 for Id, 1 for Name, -1 for none.
            int xmlRole = -1;

            try
            {
                XmlTextReader xmlReader = new XmlTextReader(diagnoosi_tiedosto);
                // Setting the resolver to null stops the reader from fetching external resources,
                // such as DTDs, that the file references.
                xmlReader.XmlResolver = null;
                while (xmlReader.Read())
                {
                    switch (xmlReader.NodeType)
                    {
                        case XmlNodeType.Element:
                            if (xmlReader.Name == "Diagnose")
                            {
                                diagnoosi = new Diagnoosi();
                            }
                            else
                            {
                                // Any other element name clears the role, so text inside unknown
                                // elements is skipped.
                                xmlRole = -1;
                                if (xmlReader.Name == "Id")
                                {
                                    xmlRole = 0;
                                }
                                else if (xmlReader.Name == "Name")
                                {
                                    xmlRole = 1;
                                }
                            }
                            break;

                        case XmlNodeType.Text:
                            switch (xmlRole)
                            {
                                case 0:
                                    diagnoosi.Koodi = xmlReader.Value;
                                    break;
                                case 1:
                                    diagnoosi.Nimi = xmlReader.Value;
                                    break;
                            }

                            // The role is reset after each text node, so only the first text node
                            // of an Id or Name element is stored.
                            xmlRole = -1;
                            break;

                        case XmlNodeType.EndElement:
                            if (xmlReader.Name == "Diagnose")
                            {
                                // Entries are appended without clearing the list first, so a
                                // second call adds the records again.
                                Diagnoosit.Add(diagnoosi);
                                diagnoosi = null;
                            }
                            break;
                    }
                }
            }
            catch (Exception ex)
            {
                // Records added before the failure stay in Diagnoosit, and the method returns
                // normally after showing the message.
                log.Error(ex.ToString());
                MessageBoxEx messageBox = ServiceFactory.CreateMessageBox();
                messageBox.Caption = Translator.Translate("Diagnoosi", "luku_virhe_otsikko");
                messageBox.Text = Translator.Translate("Diagnoosi", "luku_virhe");
                messageBox.Show();
            }
        }

        /// <summary>
        /// Etsii listasta etsityn koodin.
        /// </summary>
        /// <param name="id">Koodi</param>
        /// <returns>Koodin diagnoosi.</returns>
        public static Diagnoosi etsiDiagnoosi(string id)
        {
            // This is a linear search using ordinal string equality that returns the first match,
            // so with duplicate codes the earliest loaded record wins.
            foreach (Diagnoosi diag in Diagnoosit)
            {
                if (diag.Koodi == id)
                {
                    return diag;
                }
            }

            // Returned when no code matches, including before the file has been read.
            return null;
        }

        /// <summary>
        /// Diagnoosin log4net-loki.
        /// </summary>
        private static readonly log4net.ILog log = log4net.LogManager.GetLogger(typeof(Diagnoosi));

        /// <summary>
        /// Tietorakenne johon diagnoosit luetaan.
        /// </summary>
        public static List<Diagnoosi> Diagnoosit = new List<Diagnoosi>();

        /// <summary>
        /// Diagnoositiedoston nimi.
        /// </summary>
        public static String diagnoosi_tiedosto = "icd10.zml";

        /// <summary>
        /// Parametriton oletuskonstruktori.
        /// </summary>
        public Diagnoosi()
        {

        }

        /// <summary>
        /// Oletuskonstruktori.
        /// </summary>
        /// <param name="uusiKoodi">Uuden diagnoosin koodi.</param>
        /// <param name="uusiNimi">Uuden diagnoosin nimi.</param>
        public Diagnoosi(String uusiKoodi, String uusiNimi)
        {
            koodi = uusiKoodi;
            nimi = uusiNimi;
        }

        /// <summary>
        /// Getteri koodiin.
        /// </summary>
        public string Koodi
        {
            get { return koodi; }
            set { koodi = value; }
        }

        /// <summary>
        /// Getteri nimelle.
        /// </summary>
        public string Nimi
        {
            get { return nimi; }
            set { nimi = value; }
        }

        public override string ToString()
        {
            // For example, Koodi "K1" and Nimi "N" give "K1 N"; a null part becomes an empty
            // string, leaving only the space.
            return Koodi + " " + Nimi;
        }
    }
}
