/*
 * Windows Forms dialog with three jobs: saving the local database file, restoring selected tables
 * into MySQL, and a renew action that renames the database files and ends the program. Saving
 * copies "database.db" to the chosen path, either as is or encrypted through BackupManager,
 * depending on Settings.SecurityLevel. For each checked table, restoring reads its rows through
 * TableGateway, drops and recreates the MySQL table with AUTO_INCREMENT set to the largest id
 * found, then inserts the rows through a data adapter. The save and restore handlers advance the
 * shared progress bar, and nollaaStatusPerustilaan resets it. The constructor removes the restore
 * tab, so its controls are not displayed unless the tab is added back.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Data;
using System.Windows.Forms;
using System.Threading;
using System.Text;
using System.IO;
using log4net;


using Utils;
using System.Data.SQLite;
using MySql.Data.MySqlClient;



using Utils.MessageBoxExLib;
using asiakashallinta;

/// <summary>
/// Backuppien ja palautusten luontiin liittyviä metodeja.
/// </summary>
public class DatabaseBackupForm : BrivavikForm
{
    /// <summary>
    /// Class-level log4net logger keyed by this form's type.
    /// </summary>
    private static readonly ILog log = LogManager.GetLogger(typeof(DatabaseBackupForm));
    /// <summary>
    /// Replaced by a new dialog on each restore browse click, so only the latest instance is kept.
    /// </summary>
    private OpenFileDialog openFileDialog1;
    /// <summary>
    /// Replaced by a new dialog on each save browse click; its preset name comes from the target
    /// text box.
    /// </summary>
    private SaveFileDialog saveFileDialog2;

    /// <summary>
    /// Muodostin hoitaa näytön ylläpitoon ja muuttuneiden kielivalintojen päivittämisen
    /// </summary>
    public DatabaseBackupForm()
    {
        // Must run before paivitaTekstit, because it creates the controls that paivitaTekstit
        // assigns text to.
        InitializeComponent();
        paivitaTekstit();

        /* Palautusvälilehti piilotetaan */
        varmuuskopiointi.TabPages.Remove(palautus);


        // Default name is this prefix plus today's short date string.
        string alkuosa = "asiakashallinta_varmistus_";
        // The date is split at every character that is invalid in a file name and rejoined with
        // underscores. With a "d/M/yyyy" pattern, for example, each '/' becomes '_', while a '.'
        // separator is valid and stays.
        String tiedostonimi = alkuosa + string.Join("_", System.DateTime.Now.ToShortDateString().Split(Path.GetInvalidFileNameChars()));

        /* Sqlite varmistustiedoston oletusnimeksi asetetaan .db */
        if (Settings.SecurityLevel == 0)
        {
            // Level 0 matches the plain File.Copy branch of Nappula_talletaClick.
            tiedostonimi += ".db";
        }
        else  //Muuten varmistustiedoston oletusnimeksi asetetaan .dat
        {
            // Any other level gets the encrypted output written by BackupManager.EncryptFile.
            tiedostonimi += ".dat";
        }

        // The box is read-only (set in InitializeComponent), so after this the name changes only
        // through SelaaSijaintiaClick.
        boxi_tiedostonimi_talletettava.Text = tiedostonimi;

        nappula_talleta.Enabled = true;

        if (LicenseForm.IsDemo)
        {
            // Demo licences cannot start a restore; the button stays disabled for this form's
            // lifetime.
            nappula_palauta.Enabled = false;
        }

    }

    /// <summary>
    /// Näytön tekstien käännös järjestelmän kielen mukaan
    /// </summary>
    private void paivitaTekstit()
    {
        // All keys are looked up in the "TietokantojenVarmistus" section and replace the
        // placeholder texts set in InitializeComponent.
        this.Text = Translator.Translate("TietokantojenVarmistus", "form_otsikko");
        statusTeksti.Text = Translator.Translate("TietokantojenVarmistus", "status_valmis");
        label1.Text = Translator.Translate("TietokantojenVarmistus", "label_talletettava");
        huomautusteksti.Text = Translator.Translate("TietokantojenVarmistus", "label_huomautus");
        label2.Text = Translator.Translate("TietokantojenVarmistus", "label_palautettava");
        varoitusteksti.Text = Translator.Translate("TietokantojenVarmistus", "label_varoitus");
        talleta_asiakkaat.Text = Translator.Translate("TietokantojenVarmistus", "check_talleta_asiakastiedot");
        talleta_kaynnit.Text = Translator.Translate("TietokantojenVarmistus", "check_talleta_kayntitiedot");
        talleta_tyontekijat.Text = Translator.Translate("TietokantojenVarmistus", "check_talleta_tyontekijatiedot");
        palauta_asiakkaat.Text = Translator.Translate("TietokantojenVarmistus", "check_palauta_asiakastiedot");
        palauta_kaynnit.Text = Translator.Translate("TietokantojenVarmistus", "check_palauta_kayntitiedot");
        palauta_tyontekijat.Text = Translator.Translate("TietokantojenVarmistus", "check_palauta_tyontekijatiedot");
        // Välilehtien tekstit
        talletus.Text = Translator.Translate("TietokantojenVarmistus", "tab_talleta");
        // The restore tab gets its text even though the constructor removes the tab right after
        // this call.
        palautus.Text = Translator.Translate("TietokantojenVarmistus", "tab_palauta");
        nappula_talleta.Text = Translator.Translate("TietokantojenVarmistus", "button_talleta");
        nappula_palauta.Text = Translator.Translate("TietokantojenVarmistus", "button_palauta");
        nappula_selaaSijaintia.Text = Translator.Translate("TietokantojenVarmistus", "button_selaa");
        nappula_selaa.Text = Translator.Translate("TietokantojenVarmistus", "button_selaa");
        nappula_sulje.Text = Translator.Translate("TietokantojenVarmistus", "button_sulje");

        // The renew tab and its button, title and instructions are translated like the other tabs.
        tab_uudista.Text = Translator.Translate("TietokantojenVarmistus", "tab_uudista");
        button_uudista.Text = Translator.Translate("TietokantojenVarmistus", "button_uudista");
        label_uudista_otsikko.Text = Translator.Translate("TietokantojenVarmistus", "label_uudista_otsikko");
        label_uudista_ohje.Text = Translator.Translate("TietokantojenVarmistus", "label_uudista_ohje");

    }

    /// <summary>
    /// Talletusvälilehdellä olevan tiedostodialogin käsittely, jolla käyttäjä voi valita tietokannan talletussijainnin
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    void SelaaSijaintiaClick(object sender, EventArgs e)
    {

        // A fresh dialog each time, so earlier choices are carried only through the text box
        // value.
        saveFileDialog2 = new SaveFileDialog();
        saveFileDialog2.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop);
        // FilterIndex is 1-based, so the "*.db" entry is preselected, even when the security level
        // gives the default name a ".dat" extension.
        saveFileDialog2.Filter = "database files (*.db)|*.db|All files (*.*)|*.*";
        saveFileDialog2.FilterIndex = 1;
        // Starts from the current target name, so the dialog opens with the constructor's default
        // or the previous pick.
        saveFileDialog2.FileName = boxi_tiedostonimi_talletettava.Text;
        saveFileDialog2.RestoreDirectory = true;
        // The dialog result is not checked; the next line copies whatever FileName holds after the
        // dialog closes.
        saveFileDialog2.ShowDialog();
        boxi_tiedostonimi_talletettava.Text = saveFileDialog2.FileName;
    }

    /// <summary>
    /// Kun Sulje nappulaa painetaan, ikkuna suljetaan
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    void Nappula_suljeClick(object sender, EventArgs e)
    {
        // Closes the form only; the program keeps running.
        this.Close();
    }

    /// <summary>
    /// Tiedostoon talletetaan tietokanta.
    /// Tätä nappulaa painettaessa tietokanta kopioidaan tai salataan valittuun tiedostoon
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    void Nappula_talletaClick(object sender, EventArgs e)
    {
        // Hides the restore tab's checkboxes once a save starts.
        palauta_asiakkaat.Visible = false;
        palauta_kaynnit.Visible = false;
        palauta_tyontekijat.Visible = false;

        // The local database the program uses, in the working directory (as TableGateway opens it).
        string lahde = "database.db";
        // Can be a bare file name, such as the constructor's default, which then resolves against
        // the working directory.
        string kohde = boxi_tiedostonimi_talletettava.Text;
        try
        {
            // Creating and disposing the target at once checks that the path can be written.
            // File.Create truncates an existing file with that name, and any failure jumps to the
            // outer catch.
            using (File.Create(kohde))
            {
            }

            try
            {
                // Removes the probe file, because File.Copy without an overwrite flag throws when
                // the target exists. A failed delete is ignored here and then surfaces as that
                // File.Copy exception.
                File.Delete(kohde);
            }
            catch (Exception)
            {
            }

            // This must match the choice in the constructor: security level 0 gives a plain .db copy,
            // and any other level gives an encrypted .dat file.
            if (Settings.SecurityLevel == 0)
            {
                // Plain byte copy of the database file to the chosen target.
                File.Copy(lahde, kohde);
            }
            else
            {
                // A relative name resolves against the current working directory.
                // A leftover file with this name is overwritten by the copy.
                string temp = "database_temp.db";
                // The third argument allows overwriting a temp file left by an earlier run.
                System.IO.File.Copy(lahde, temp, true);

                try
                {
                    /* Tietokannasta tehdään väliaikainen kopio, joka salataan varmistustiedostoon. */
                    BackupManager salaaja = new BackupManager(Settings.AltUserId + Settings.AltPassword);
                    // The key string is AltUserId and AltPassword concatenated. The encrypted
                    // output goes straight to the chosen target.
                    salaaja.EncryptFile(temp, kohde);
                }
                finally
                {
                    // Poistetaan väliaikainen tiedosto.
                    System.IO.File.Delete(temp);
                }
            }


            // Runs only after the copy or encryption has finished, so the bar shows completion
            // rather than real progress.
            vieritaStatusPalkki();

            // Success message with the full target path appended to the translated text.
            Utils.MessageBoxExLib.MessageBoxEx viesti4a = ServiceFactory.CreateMessageBox();
            viesti4a.Text = Translator.Translate("TietokantojenVarmistus", "talletettu_tiedostoon") + kohde;
            viesti4a.Show();
        }
        catch
        {
            // Any exception from the probe, copy, encryption or temp cleanup lands here. The
            // message joins three translated fragments around the source and target paths, and the
            // exception itself is not shown.
            MessageBox.Show(
                Translator.Translate("TietokantojenVarmistus", "kopiointi_epaonnistui_1") + lahde +
                Translator.Translate("TietokantojenVarmistus", "kopiointi_epaonnistui_2") + kohde +
                Translator.Translate("TietokantojenVarmistus", "kopiointi_epaonnistui_3"));
        }
    }

    /// <summary>
    /// Tiedostojen varmistuksen edistyminen näytetään status palkilla viivytysten avulla.
    /// </summary>
    void vieritaStatusPalkki()
    {
        // Steps of 20+20+20+40 add up to 100, the progress bar's default maximum, with 100 ms
        // sleeps between them. This blocks the UI thread for about 300 ms.
        statusBar.Visible = true;
        statusTeksti.Text = Translator.Translate("TietokantojenVarmistus", "status_kopioi");
        statusBar.Increment(20);
        // Refresh repaints right away, because the message loop cannot run during the sleeps.
        this.Refresh();
        System.Threading.Thread.Sleep(100);
        statusBar.Increment(20);
        this.Refresh();
        System.Threading.Thread.Sleep(100);
        statusBar.Increment(20);
        this.Refresh();
        System.Threading.Thread.Sleep(100);
        statusBar.Increment(40);
        this.Refresh();
        // Returns the bar to 0 and the ready text once the fill reaches 100.
        nollaaStatusPerustilaan();

    }

    /// <summary>
    /// Tiedostodialogin käsittely, kun käyttäjä selaa itselleen sopivan palautettavan varmistustiedoston.
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    void Nappula_selaaClick(object sender, EventArgs e)
    {
        // A fresh dialog per click, with the XML filter preselected through FilterIndex 1.
        openFileDialog1 = new OpenFileDialog();
        openFileDialog1.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop);
        openFileDialog1.Filter = "xml files (*.xml)|*.xml|All files (*.*)|*.*";
        openFileDialog1.FilterIndex = 1;
        openFileDialog1.RestoreDirectory = true;
        openFileDialog1.ShowDialog();
        // Copied whatever the dialog result. An empty value makes Nappula_palautaClick stop at its
        // emptiness check.
        boxi_tiedostonimi_palautettava.Text = openFileDialog1.FileName;
    }

    /// <summary>
    /// Valitut taulut palautetaan takaisin tietokantaan käyttämällä tätä metodia
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    void Nappula_palautaClick(object sender, EventArgs e)
    {


        // status bar; teksti vaihdetaan
        statusBar.Visible = true;
        // The first of five 20-step increments, which together fill the bar to 100.
        statusTeksti.Text = Translator.Translate("TietokantojenVarmistus", "status_palautus");
        statusBar.Increment(20);
        this.Refresh();

        // The chosen path is only tested for emptiness; the restore helpers take no argument and
        // read their rows through TableGateway.
        string palautettava = boxi_tiedostonimi_palautettava.Text;
        if (palautettava == "")
        {
            // Resets the bar before the message, so the 20 already added does not stay visible.
            nollaaStatusPerustilaan();
            MessageBoxEx viesti7 = ServiceFactory.CreateMessageBox();
            viesti7.Text = Translator.Translate("TietokantojenVarmistus", "palautus_ei_tiedostoa");
            viesti7.Show();
            return;
        }

        // Each stage adds 20 whether or not its checkbox is ticked. The checkboxes start
        // unchecked, so with none ticked the handler only animates and reports success.
        statusBar.Increment(20);
        if (palauta_asiakkaat.Checked)
        {
            // If a helper returns early after its error message, only that helper ends; this
            // handler goes on to the next stage.
            palautaAsiakkaat();
        }

        statusBar.Increment(20);
        if (palauta_kaynnit.Checked)
        {
            palautaKaynnit();
        }

        statusBar.Increment(20);
        if (palauta_tyontekijat.Checked)
        {
            palautaTyontekijat();
        }

        statusBar.Increment(20);
        statusTeksti.Text = Translator.Translate("TietokantojenVarmistus", "status_palautus_valmis");
        this.Refresh();

        // Shown after all three stages, whatever the helpers reported.
        MessageBoxEx viesti6 = ServiceFactory.CreateMessageBox();
        viesti6.Text = Translator.Translate("TietokantojenVarmistus", "palautus_onnistui");
        viesti6.Show();

        // Resets after the success message has been shown.
        nollaaStatusPerustilaan();


    }

    /// <summary>
    /// Jos palautettavaa taulua ei löydy, virheilmoitusikkuna aukeaa.
    /// </summary>
    private void palautusvirhe()
    {
        MessageBoxEx viesti4b = ServiceFactory.CreateMessageBox();
        // A fixed Finnish text, not looked up through Translator like the other messages.
        viesti4b.Text = "Tietokannan palauttaminen epäonnistui. Tietokantaa ei löytynyt kyseisestä tiedostosta. ";
        viesti4b.Show();
    }

    /// <summary>
    /// Status palkki ja teksti palautetaan perustilaan
    /// </summary>
    private void nollaaStatusPerustilaan()
    {
        // Shared reset used by both handlers and by the restore helpers' error paths.
        statusBar.Value = 0;
        statusTeksti.Text = Translator.Translate("TietokantojenVarmistus", "status_valmis");
        this.Refresh();
    }



    //Taulujen nimet
    private string mysql_taulu_asiakkaat = "asiakkaat";
    /// <summary>
    /// These names feed the DROP, CREATE and SELECT statements, so changing one changes all three
    /// for that table.
    /// </summary>
    private string mysql_taulu_tyontekijat = "tyontekijat";
    private string mysql_taulu_kaynnit = "kaynnit";

    /// <summary>
    /// Asiakastaulu pudotetaan ennen sen uudelleenluontia.
    /// </summary>
    /// <returns></returns>
    private string poistaAsiakkaatTauluKomento()
    {
        // Backticks quote the identifier for MySQL, and IF EXISTS makes the drop a no-op when the
        // table is absent.
        return "DROP TABLE IF EXISTS `" + mysql_taulu_asiakkaat + "`;";
    }

    /// <summary>
    /// Käyntitaulu pudotetaan ennen sen uudelleenluontia.
    /// </summary>
    /// <returns></returns>
    private string poistaKaynnitTauluKomento()
    {

        // Same pattern for the visits table.
        return "DROP TABLE IF EXISTS `" + mysql_taulu_kaynnit + "`;";
    }

    /// <summary>
    /// Työntekijätaulu pudotetaan ennen sen uudelleenluontia.
    /// </summary>
    /// <returns></returns>
    private string poistaHierojatTauluKomento()
    {
        // Same pattern for the employees table.
        return "DROP TABLE IF EXISTS `" + mysql_taulu_tyontekijat + "`;";
    }
    /// <summary>
    /// Mysql komennon AUTO_INCREMENT arvoksi annetaan varmistuksen suurin asiakas id
    /// komento -> Tietokantaan luodaan Asiakastaulu
    /// </summary>
    /// <returns></returns>
    private string annaAsiakkaatLuonti(int suurin_id)
    {
        // Sent in one command string right after the DROP, so IF NOT EXISTS meets a dropped table.
        // AUTO_INCREMENT takes the largest backed-up id: ids 3, 7 and 5 give AUTO_INCREMENT=7, and
        // an empty table gives 0.
        string s = "CREATE TABLE IF NOT EXISTS `" + mysql_taulu_asiakkaat + "` " +
        " (  `asiakas_id` int(10) unsigned NOT NULL auto_increment, " +
        "`etunimi` varchar(45) NOT NULL default '', " +
        "`sukunimi` varchar(45) NOT NULL default '', " +
        "`osoite` varchar(100) NOT NULL default '', " +
        "`puhelinnumero` varchar(15) NOT NULL default '', " +
        "`syntymavuosi` int(4) NOT NULL default '0', " +
        "`ammatti` varchar(60) NOT NULL default '', " +
        "`liikuntaharrastukset` varchar(160) NOT NULL default '', " +
        "`sairaudet_vammat` varchar(160) NOT NULL default '', " +
        "`lahete` int(1) NOT NULL default '0', " +
        "`diagnoosi` varchar(250) NOT NULL default '', " +
        "`anamneesi` varchar(250) NOT NULL default '', " +
        "`hoitotavoite` varchar(250) NOT NULL default '', " +
        "`hoitosuunnitelma` varchar(250) NOT NULL default '', " +
        "`hieronta_syy` varchar(200) NOT NULL default '', " +
        "`aikatunniste` timestamp NOT NULL default CURRENT_TIMESTAMP on update CURRENT_TIMESTAMP, " +
        "`tyontekija_id` int(10) NOT NULL default '0', " +
        "`poistettu` int(1) NOT NULL default '0', " +
        "PRIMARY KEY  (`asiakas_id`)) ENGINE=InnoDB DEFAULT CHARSET=latin1 AUTO_INCREMENT=" + suurin_id + " ;";

        // The schema here must match the columns of the rows that Sql_yhteys imports.
        return s;
    }
    /// <summary>
    /// Mysql komennon AUTO_INCREMENT arvoksi annetaan varmistuksen suurin käynti id
    /// komento -> Tietokantaan luodaan Käyntitaulu
    /// </summary>
    /// <returns></returns>
    private string annaKaynnitLuonti(int suurin_id)
    {


        // Visits use decimal(10,2) for the total price and a datetime with a fixed default for the
        // date, and the largest kaynti_id goes into AUTO_INCREMENT.
        string s = "CREATE TABLE IF NOT EXISTS `" + mysql_taulu_kaynnit + "` " +
                    "( `kaynti_id` int(10) unsigned NOT NULL auto_increment, " +
                    "`asiakas_id` int(10) NOT NULL default '0', " +
                    "`havainnot` varchar(200) NOT NULL default '', " +
                    "`aikatunniste` timestamp NOT NULL default CURRENT_TIMESTAMP on update CURRENT_TIMESTAMP, " +
                    "`palvelut` varchar(200) NOT NULL default '', " +
                    "`tyontekija_id` int(10) NOT NULL default '0', " +
                    "`kokonaishinta` decimal(10,2) NOT NULL default '0.00', " +
                    "`paivamaara` datetime NOT NULL default '1906-00-00 00:00:00', " +
                    "`poistettu` int(1) NOT NULL default '0', " +
                    "`toimipiste` int(1) NOT NULL default '0', " +
                    "`palvelu_id` int(10) unsigned NOT NULL default '0' ," +
                    "PRIMARY KEY  (`kaynti_id`) ) ENGINE=InnoDB DEFAULT CHARSET=latin1 AUTO_INCREMENT=" + suurin_id + " ;";
        // Returned to palautaKaynnit, which prefixes the DROP statement.
        return s;
    }
    /// <summary>
    /// Mysql komennon AUTO_INCREMENT arvoksi annetaan varmistuksen suurin työntekijä id
    /// komento -> Tietokantaan luodaan Työntekijätaulu
    /// </summary>
    /// <returns></returns>
    private string annaTekijatLuonti(int suurin_id)
    {

        // Unlike the other two tables, this one uses the MyISAM engine and a signed id column.
        string s = "CREATE TABLE IF NOT EXISTS `" + mysql_taulu_tyontekijat + "` " +
                    "( `tyontekija_id` int(10) NOT NULL auto_increment, " +
                    "`poistettu` int(1) NOT NULL default '0', " +
                    "`etunimi` varchar(45) NOT NULL default '', " +
                    "`sukunimi` varchar(45) NOT NULL default '', " +
                    "`aikatunniste` timestamp NOT NULL default CURRENT_TIMESTAMP on update CURRENT_TIMESTAMP, " +
                    "PRIMARY KEY  (`tyontekija_id`)) ENGINE=MyISAM DEFAULT CHARSET=latin1 AUTO_INCREMENT=" + suurin_id + " ;";
        // Returned to palautaTyontekijat, which prefixes the DROP statement.
        return s;
    }




    /// <summary>
    /// Metodi suorittaa annetun komennon Mysql tietokannassa.
    /// </summary>
    /// <param name="komento"></param>
    private void suoritaMysqlKomento(string komento)
    {

        // Each call reads the connection string again from Settings.
        string dsn = Settings.GetConnectionString();

        MySqlConnection conn = new MySqlConnection(dsn);
        MySqlCommand savu = new MySqlCommand(komento, conn);
        try
        {
            // If opening fails, the error message is shown and the command is skipped, so the
            // caller goes on without the table having been recreated.
            conn.Open();
        }
        catch (Exception eek)
        {
            eek.GetBaseException();
            MessageBox.Show(eek.Message.ToString());
            return;
        }

        // ExecuteReader runs the DROP and CREATE batch, and the reader is closed at once because
        // no rows come back. Errors during execution are not caught here and pass to the caller.
        MySqlDataReader pauhu = savu.ExecuteReader();
        pauhu.Close();
    }


    /// <summary>
    /// Palautettavat rivit lisätään Mysql tietokannan tauluun.
    /// </summary>
    /// <param name="taulun_nimi_sql"></param>
    /// <param name="lisattavat"></param>
    void Sql_yhteys(string taulun_nimi_sql, DataTable lisattavat)
    {

        // hae data table, yhteys täytyy avata
        DataSet dataset = new DataSet();

        // Opens its own connection, separate from the one suoritaMysqlKomento used.
        string dsn = Settings.GetConnectionString();
        MySqlConnection conn = new MySqlConnection(dsn);
        try
        {
            conn.Open();

        }
        catch (Exception e4)
        {
            MessageBox.Show(e4.Message.ToString());
            conn.Close();
            return;
        }

        // Fill loads the current MySQL rows, which are none right after the recreate. The
        // adapter's schema comes from this SELECT.
        string sql = "SELECT * FROM `" + taulun_nimi_sql + "`";
        MySqlDataAdapter adapt = new MySqlDataAdapter(sql, conn);

        if (conn.State == ConnectionState.Open)
        {
            adapt.Fill(dataset, taulun_nimi_sql);
            // The builder attaches to the adapter and supplies the INSERT and UPDATE commands that
            // adapt.Update uses; the local variable itself is not needed afterwards.
            MySqlCommandBuilder cb = new MySqlCommandBuilder(adapt);
        }




        // ImportRow keeps each source row's RowState, and Update sends only rows marked Added,
        // Modified or Deleted. What reaches MySQL therefore depends on the states that
        // TableGateway.SelectAll leaves on its rows.
        foreach (DataRow uuta in lisattavat.Rows)
        {
            //lisää rivin datasetin tauluun
            dataset.Tables[taulun_nimi_sql].ImportRow(uuta);

        }


        //lisää data kokonaan tietokantaan
        try
        {

            // Writes the pending rows to MySQL, and AcceptChanges then marks them unchanged in the
            // DataSet. A failure only shows its message.
            adapt.Update(dataset, taulun_nimi_sql);
            dataset.AcceptChanges();

        }
        catch (Exception e4)
        {
            MessageBox.Show(e4.Message);
        }

    }

    /// <summary>
    /// Asiakastiedon palauttamisen apurutiini- Mysql komennot.
    /// </summary>
    private void palautaAsiakkaat()
    {

        // Reads every customer row through TableGateway; a null result is treated as the table not
        // being found.
        TableGateway t_a = new TableGateway("asiakkaat");
        DataTable dtA = t_a.SelectAll();

        // Etsii varmistetusta tietokannasta suurimman asiakkaiden id numeron AUTO_INCREMENT kenttää varten.
        if (dtA == null)
        {

            // Resets the bar and shows the fixed error text, then returns without touching MySQL.
            nollaaStatusPerustilaan();
            palautusvirhe();
            return;
        }

        // Starts at 0, so an empty table yields AUTO_INCREMENT=0.
        int aId = 0;
        foreach (DataRow asiak in dtA.Rows)
        {
            // Goes through ToString and Convert.ToInt32, so a value that is not numeric text
            // throws FormatException here.
            int aId2 = Convert.ToInt32(asiak["asiakas_id"].ToString());
            if (aId2 > aId)
            {
                aId = aId2;
            }
        }


        string komento;

        komento = poistaAsiakkaatTauluKomento();
        // DROP and CREATE are joined with a space into one batch for suoritaMysqlKomento.
        komento += " " + annaAsiakkaatLuonti(aId);

        // The table must be recreated before Sql_yhteys runs, because that step selects from it
        // and inserts into it.
        suoritaMysqlKomento(komento);

        Sql_yhteys(mysql_taulu_asiakkaat, dtA);


    }

    /// <summary>
    /// Käyntitiedon palauttamisen apurutiini- Mysql komennot.
    /// </summary>
    private void palautaKaynnit()
    {


        // Same flow as palautaAsiakkaat, for the visits table keyed by kaynti_id.
        TableGateway t_k = new TableGateway("kaynnit");
        DataTable dtK = t_k.SelectAll();

        if (dtK == null)
        {

            nollaaStatusPerustilaan();
            palautusvirhe();
            return;
        }

        int kId = 0;
        foreach (DataRow kaynt in dtK.Rows)
        {
            // Finds the largest kaynti_id for the AUTO_INCREMENT value.
            int kId2 = Convert.ToInt32(kaynt["kaynti_id"].ToString());
            if (kId2 > kId)
            {
                kId = kId2;
            }
        }

        string komento2;

        // Here the separating space is appended to the DROP part instead of prefixed to the CREATE
        // part.
        komento2 = poistaKaynnitTauluKomento() + " " ;
        komento2 += annaKaynnitLuonti(kId);

        suoritaMysqlKomento(komento2);

        Sql_yhteys(mysql_taulu_kaynnit, dtK);


    }

    /// <summary>
    /// Työntekijätiedon palauttamisen apurutiini- Mysql komennot.
    /// </summary>
    private void palautaTyontekijat()
    {


        // Same flow for employees, keyed by tyontekija_id.
        TableGateway t_t = new TableGateway("tyontekijat");
        DataTable dtT = t_t.SelectAll();

        if (dtT == null)
        {

            nollaaStatusPerustilaan();
            palautusvirhe();
            return;
        }

        int hId = 0;
        foreach (DataRow hieroj in dtT.Rows)
        {
            // Finds the largest tyontekija_id; an empty table leaves 0.
            int hId2 = Convert.ToInt32(hieroj["tyontekija_id"].ToString());
            if (hId2 > hId)
            {
                hId = hId2;
            }
        }
        string komento3;

        komento3 = poistaHierojatTauluKomento();
        komento3 += " " + annaTekijatLuonti(hId);

        // Recreates the MyISAM employees table before the rows are inserted.
        suoritaMysqlKomento(komento3);

        Sql_yhteys(mysql_taulu_tyontekijat, dtT);


    }

    /// <summary>
    /// Tietokannan uudistus: olemassa olevat tietokantatiedostot nimetään uudelleen ja ohjelma suljetaan.
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    private void Button_uudistaClick(object sender, EventArgs e)
    {
        try
        {

            // Offline mode is forced into the catch below, so it shows the same message as a
            // failing repository call.
            if (!ServiceFactory.IsOnline)
            {
                throw new Exception();
            }
            else
            {
                // GetAll serves only as a reachability probe; its result is discarded and any
                // exception counts as offline.
                CustomerRepository tiedostonal = new CustomerRepository();
                tiedostonal.GetAll();

            }
        }
        catch (Exception)
        {
            MessageBoxEx viesti3 = ServiceFactory.CreateMessageBox();
            viesti3.Caption = Translator.Translate("TietokantojenVarmistus", "uudistus_otsikko");
            viesti3.Text = Translator.Translate("TietokantojenVarmistus", "uudistus_offline");
            viesti3.Show();
            return;
        }

        //pysäytetään taustasäie.
        if (MainForm.Instance.Worker != null)
        {
            // Clears the running flag, then Interrupt wakes the thread from any sleep or wait.
            // Join blocks the UI until the thread ends, so the connection is closed afterwards
            // with the worker stopped.
            MainForm.Instance.Worker.IsRunning = false;
            MainForm.Instance.Worker.WorkerThread.Interrupt();
            MainForm.Instance.Worker.WorkerThread.Join();
        }

        if (MainForm.DatabaseInitialized)
        {
            // Closes the shared connection only if the database was initialized, and before the
            // renames, so this connection no longer holds the file open.
            TableGateway.CloseConnection();
        }


        // Nimetään olemassaolevat tietokannat uudelleen
        try
        {
            // These relative names resolve against the working directory, as the save's do.
            if (System.IO.File.Exists("database.db"))
            {
                string vanha = "database.db";
                string uusi = "database_corrupted_";
                // Renames to "database_corrupted_" plus the yyyyMMdd date plus ".db". File.Move
                // throws if that name exists, so a second renew on the same day reaches the catch
                // below.
                System.IO.File.Move(vanha, uusi + DateTime.Now.ToString("yyyyMMdd") + ".db");


            }

            if (System.IO.File.Exists("database.dat"))
            {

                string vanha1 = "database.dat";
                string uusi1 = "database_corrupted_";
                // Runs after the .db rename; if this move fails, the .db file stays renamed.
                System.IO.File.Move(vanha1, uusi1 + DateTime.Now.ToString("yyyyMMdd") + ".dat");
            }

        }
        catch (Exception)
        {
            // Any failure in either rename shows this message and returns without exiting.
            MessageBoxEx viesti2 = ServiceFactory.CreateMessageBox();
            viesti2.Caption = Translator.Translate("TietokantojenVarmistus", "uudistus_otsikko");
            viesti2.Text = Translator.Translate("TietokantojenVarmistus", "uudistus_rename");
            viesti2.Show();
            return;
        }


        // Ilmoitetaan onnistumisesta ja ohjelma suljetaan.
        MessageBoxEx viesti1 = ServiceFactory.CreateMessageBox();
        viesti1.Caption = Translator.Translate("TietokantojenVarmistus", "uudistus_otsikko");
        viesti1.Text = Translator.Translate("TietokantojenVarmistus", "uudistus_onnistui");
        viesti1.Show();

        // Ends the whole process with exit code 0 once the message call returns, with no further
        // form closing.
        System.Environment.Exit(0);

    }

    #region Component Designer generated code

    /// <summary>
    /// Clean up any resources being used.
    /// </summary>
    protected override void Dispose(bool disposing)
    {
        // Disposes the component container only when called from Dispose() and the container
        // exists.
        if (disposing && (components != null))
        {
            components.Dispose();
        }
        base.Dispose(disposing);
    }

    /// <summary>
    /// Required method for Designer support - do not modify
    /// the contents of this method with the code editor.
    /// </summary>
    private void InitializeComponent()
    {
        System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(DatabaseBackupForm));

        //
        // varmuuskopiointi
        //
        this.varmuuskopiointi = new System.Windows.Forms.TabControl();
        //
        // talletus
        //
        this.talletus = new System.Windows.Forms.TabPage();
        this.nappula_sulje = new System.Windows.Forms.Button();
        this.huomautusteksti = new System.Windows.Forms.Label();
        this.nappula_talleta = new System.Windows.Forms.Button();
        this.talleta_tyontekijat = new System.Windows.Forms.CheckBox();
        this.talleta_kaynnit = new System.Windows.Forms.CheckBox();
        this.talleta_asiakkaat = new System.Windows.Forms.CheckBox();
        this.label1 = new System.Windows.Forms.Label();
        this.nappula_selaaSijaintia = new System.Windows.Forms.Button();
        this.boxi_tiedostonimi_talletettava = new System.Windows.Forms.TextBox();


        //
        // palautus
        //
        this.palautus = new System.Windows.Forms.TabPage();
        this.varoitusteksti = new System.Windows.Forms.Label();
        this.nappula_palauta = new System.Windows.Forms.Button();
        this.palauta_tyontekijat = new System.Windows.Forms.CheckBox();
        this.palauta_kaynnit = new System.Windows.Forms.CheckBox();
        this.palauta_asiakkaat = new System.Windows.Forms.CheckBox();
        this.label2 = new System.Windows.Forms.Label();
        this.nappula_selaa = new System.Windows.Forms.Button();
        this.boxi_tiedostonimi_palautettava = new System.Windows.Forms.TextBox();

        //
        // tab_uudista
        //
        this.tab_uudista = new System.Windows.Forms.TabPage();
        this.button_uudista = new System.Windows.Forms.Button();
        this.label_uudista_ohje = new System.Windows.Forms.Label();
        this.label_uudista_otsikko = new System.Windows.Forms.Label();

        //
        // statusStrip1
        //
        this.statusStrip1 = new System.Windows.Forms.StatusStrip();
        this.statusBar = new System.Windows.Forms.ToolStripProgressBar();
        this.statusTeksti = new System.Windows.Forms.ToolStripStatusLabel();

        this.varmuuskopiointi.SuspendLayout();
        this.talletus.SuspendLayout();
        this.palautus.SuspendLayout();
        this.tab_uudista.SuspendLayout();
        this.statusStrip1.SuspendLayout();
        this.SuspendLayout();


        //
        // varmuuskopiointi
        //
        this.varmuuskopiointi.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left |
            System.Windows.Forms.AnchorStyles.Right;
        this.varmuuskopiointi.Controls.Add(this.talletus);
        this.varmuuskopiointi.Controls.Add(this.palautus);
        this.varmuuskopiointi.Controls.Add(this.tab_uudista);
        this.varmuuskopiointi.Location = new System.Drawing.Point(3, 5);
        this.varmuuskopiointi.Name = "varmuuskopiointi";
        this.varmuuskopiointi.SelectedIndex = 0;
        this.varmuuskopiointi.Size = new System.Drawing.Size(491, 254);
        this.varmuuskopiointi.TabIndex = 0;


        //
        // talletus
        //
        this.talletus.Controls.Add(this.nappula_sulje);
        this.talletus.Controls.Add(this.huomautusteksti);
        this.talletus.Controls.Add(this.nappula_talleta);
        this.talletus.Controls.Add(this.talleta_tyontekijat);
        this.talletus.Controls.Add(this.talleta_kaynnit);
        this.talletus.Controls.Add(this.talleta_asiakkaat);
        this.talletus.Controls.Add(this.label1);
        this.talletus.Controls.Add(this.nappula_selaaSijaintia);
        this.talletus.Controls.Add(this.boxi_tiedostonimi_talletettava);
        this.talletus.Location = new System.Drawing.Point(4, 22);
        this.talletus.Name = "talletus";
        this.talletus.Padding = new System.Windows.Forms.Padding(3);
        this.talletus.Size = new System.Drawing.Size(483, 228);
        this.talletus.TabIndex = 0;
        this.talletus.Text = "_Talleta tiedostoon";
        this.talletus.UseVisualStyleBackColor = true;
        // 
        // nappula_sulje
        // 
        this.nappula_sulje.BackColor = System.Drawing.Color.RoyalBlue;
        this.nappula_sulje.Font = new System.Drawing.Font("Tahoma", 11F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, ((byte)(0)));
        this.nappula_sulje.Location = new System.Drawing.Point(286, 188);
        this.nappula_sulje.Name = "nappula_sulje";
        this.nappula_sulje.Size = new System.Drawing.Size(173, 25);
        this.nappula_sulje.TabIndex = 16;
        this.nappula_sulje.Text = "_Sulje";
        this.nappula_sulje.UseVisualStyleBackColor = false;
        this.nappula_sulje.Click += new System.EventHandler(this.Nappula_suljeClick);
        // 
        // huomautusteksti
        // 
        this.huomautusteksti.Font = new System.Drawing.Font("Tahoma", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World, ((byte)(0)));
        this.huomautusteksti.Location = new System.Drawing.Point(19, 50);
        this.huomautusteksti.Name = "huomautusteksti";
        this.huomautusteksti.Size = new System.Drawing.Size(261, 163);
        this.huomautusteksti.TabIndex = 15;
        this.huomautusteksti.Text = resources.GetString("huomautusteksti.Text");
        // 
        // nappula_talleta
        // 
        this.nappula_talleta.BackColor = System.Drawing.Color.Lime;
        this.nappula_talleta.Font = new System.Drawing.Font("Tahoma", 11F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, ((byte)(0)));
        this.nappula_talleta.Location = new System.Drawing.Point(286, 81);
        this.nappula_talleta.Name = "nappula_talleta";
        this.nappula_talleta.Size = new System.Drawing.Size(173, 32);
        this.nappula_talleta.TabIndex = 6;
        this.nappula_talleta.Text = "_Talleta tiedostoon";
        this.nappula_talleta.UseVisualStyleBackColor = false;
        this.nappula_talleta.Click += new System.EventHandler(this.Nappula_talletaClick);
        // 
        // talleta_tyontekijat
        // 
        this.talleta_tyontekijat.Checked = true;
        this.talleta_tyontekijat.CheckState = System.Windows.Forms.CheckState.Checked;
        this.talleta_tyontekijat.Location = new System.Drawing.Point(288, 160);
        this.talleta_tyontekijat.Name = "talleta_tyontekijat";
        this.talleta_tyontekijat.Size = new System.Drawing.Size(155, 24);
        this.talleta_tyontekijat.TabIndex = 5;
        this.talleta_tyontekijat.Text = "_Talleta Työntekijätiedot";
        this.talleta_tyontekijat.UseVisualStyleBackColor = true;
        this.talleta_tyontekijat.Visible = false;
        // 
        // talleta_kaynnit
        // 
        this.talleta_kaynnit.Checked = true;
        this.talleta_kaynnit.CheckState = System.Windows.Forms.CheckState.Checked;
        this.talleta_kaynnit.Location = new System.Drawing.Point(288, 140);
        this.talleta_kaynnit.Name = "talleta_kaynnit";
        this.talleta_kaynnit.Size = new System.Drawing.Size(155, 24);
        this.talleta_kaynnit.TabIndex = 4;
        this.talleta_kaynnit.Text = "_Talleta Käyntitiedot";
        this.talleta_kaynnit.UseVisualStyleBackColor = true;
        this.talleta_kaynnit.Visible = false;
        // 
        // talleta_asiakkaat
        // 
        this.talleta_asiakkaat.Checked = true;
        this.talleta_asiakkaat.CheckState = System.Windows.Forms.CheckState.Checked;
        this.talleta_asiakkaat.Location = new System.Drawing.Point(288, 119);
        this.talleta_asiakkaat.Name = "talleta_asiakkaat";
        this.talleta_asiakkaat.Size = new System.Drawing.Size(155, 24);
        this.talleta_asiakkaat.TabIndex = 3;
        this.talleta_asiakkaat.Text = "_Talleta Asiakastiedot";
        this.talleta_asiakkaat.UseVisualStyleBackColor = true;
        this.talleta_asiakkaat.Visible = false;
        // 
        // label1
        // 
        this.label1.Font = new System.Drawing.Font("Tahoma", 11F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, ((byte)(0)));
        this.label1.Location = new System.Drawing.Point(19, 7);
        this.label1.Name = "label1";
        this.label1.Size = new System.Drawing.Size(241, 17);
        this.label1.TabIndex = 2;
        this.label1.Text = "_Talletettavan tiedoston sijainti ja nimi:";
        // 
        // nappula_selaaSijaintia
        // 
        this.nappula_selaaSijaintia.BackColor = System.Drawing.Color.DeepSkyBlue;
        this.nappula_selaaSijaintia.Font = new System.Drawing.Font("Tahoma", 11F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, ((byte)(0)));
        this.nappula_selaaSijaintia.Location = new System.Drawing.Point(286, 53);
        this.nappula_selaaSijaintia.Name = "nappula_selaaSijaintia";
        this.nappula_selaaSijaintia.Size = new System.Drawing.Size(173, 25);
        this.nappula_selaaSijaintia.TabIndex = 1;
        this.nappula_selaaSijaintia.Text = "_Selaa";
        this.nappula_selaaSijaintia.UseVisualStyleBackColor = false;
        this.nappula_selaaSijaintia.Click += new System.EventHandler(this.SelaaSijaintiaClick);
        // 
        // boxi_tiedostonimi_talletettava
        // 
        this.boxi_tiedostonimi_talletettava.Location = new System.Drawing.Point(19, 27);
        this.boxi_tiedostonimi_talletettava.Name = "boxi_tiedostonimi_talletettava";
        this.boxi_tiedostonimi_talletettava.ReadOnly = true;
        this.boxi_tiedostonimi_talletettava.Size = new System.Drawing.Size(442, 20);
        this.boxi_tiedostonimi_talletettava.TabIndex = 0;



        // 
        // palautus
        // 
        this.palautus.Controls.Add(this.varoitusteksti);
        this.palautus.Controls.Add(this.nappula_palauta);
        this.palautus.Controls.Add(this.palauta_tyontekijat);
        this.palautus.Controls.Add(this.palauta_kaynnit);
        this.palautus.Controls.Add(this.palauta_asiakkaat);
        this.palautus.Controls.Add(this.label2);
        this.palautus.Controls.Add(this.nappula_selaa);
        this.palautus.Controls.Add(this.boxi_tiedostonimi_palautettava);
        this.palautus.Location = new System.Drawing.Point(4, 22);
        this.palautus.Name = "palautus";
        this.palautus.Padding = new System.Windows.Forms.Padding(3);
        this.palautus.Size = new System.Drawing.Size(483, 228);
        this.palautus.TabIndex = 1;
        this.palautus.Text = "_Palauta tiedostosta";
        this.palautus.UseVisualStyleBackColor = true;
        // 
        // varoitusteksti
        // 
        this.varoitusteksti.Font = new System.Drawing.Font("Tahoma", 11F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, ((byte)(0)));
        this.varoitusteksti.Location = new System.Drawing.Point(202, 89);
        this.varoitusteksti.Name = "varoitusteksti";
        this.varoitusteksti.Size = new System.Drawing.Size(241, 113);
        this.varoitusteksti.TabIndex = 14;
        this.varoitusteksti.Text = resources.GetString("varoitusteksti.Text");
        // 
        // nappula_palauta
        // 
        this.nappula_palauta.BackColor = System.Drawing.Color.Red;
        this.nappula_palauta.Font = new System.Drawing.Font("Tahoma", 11F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, ((byte)(0)));
        this.nappula_palauta.Location = new System.Drawing.Point(19, 193);
        this.nappula_palauta.Name = "nappula_palauta";
        this.nappula_palauta.Size = new System.Drawing.Size(155, 25);
        this.nappula_palauta.TabIndex = 13;
        this.nappula_palauta.Text = "_Palauta tietokantaan";
        this.nappula_palauta.UseVisualStyleBackColor = false;
        this.nappula_palauta.Click += new System.EventHandler(this.Nappula_palautaClick);
        // 
        // palauta_tyontekijat
        // 
        this.palauta_tyontekijat.Location = new System.Drawing.Point(19, 149);
        this.palauta_tyontekijat.Name = "palauta_tyontekijat";
        this.palauta_tyontekijat.Size = new System.Drawing.Size(155, 24);
        this.palauta_tyontekijat.TabIndex = 12;
        this.palauta_tyontekijat.Text = "_Palauta Työntekijätiedot";
        this.palauta_tyontekijat.UseVisualStyleBackColor = true;
        // 
        // palauta_kaynnit
        // 
        this.palauta_kaynnit.Location = new System.Drawing.Point(19, 119);
        this.palauta_kaynnit.Name = "palauta_kaynnit";
        this.palauta_kaynnit.Size = new System.Drawing.Size(155, 24);
        this.palauta_kaynnit.TabIndex = 11;
        this.palauta_kaynnit.Text = "_Palauta Käyntitiedot";
        this.palauta_kaynnit.UseVisualStyleBackColor = true;
        // 
        // palauta_asiakkaat
        // 
        this.palauta_asiakkaat.Location = new System.Drawing.Point(19, 89);
        this.palauta_asiakkaat.Name = "palauta_asiakkaat";
        this.palauta_asiakkaat.Size = new System.Drawing.Size(155, 24);
        this.palauta_asiakkaat.TabIndex = 10;
        this.palauta_asiakkaat.Text = "_Palauta Asiakastiedot";
        this.palauta_asiakkaat.UseVisualStyleBackColor = true;
        // 
        // label2
        // 
        this.label2.Font = new System.Drawing.Font("Tahoma", 11F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, ((byte)(0)));
        this.label2.Location = new System.Drawing.Point(19, 19);
        this.label2.Name = "label2";
        this.label2.Size = new System.Drawing.Size(241, 17);
        this.label2.TabIndex = 9;
        this.label2.Text = "_Palautettavan tiedoston sijainti ja nimi:";
        // 
        // nappula_selaa
        // 
        this.nappula_selaa.BackColor = System.Drawing.Color.Green;
        this.nappula_selaa.Font = new System.Drawing.Font("Tahoma", 11F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, ((byte)(0)));
        this.nappula_selaa.Location = new System.Drawing.Point(324, 35);
        this.nappula_selaa.Name = "nappula_selaa";
        this.nappula_selaa.Size = new System.Drawing.Size(119, 25);
        this.nappula_selaa.TabIndex = 8;
        this.nappula_selaa.Text = "_Selaa";
        this.nappula_selaa.UseVisualStyleBackColor = false;
        this.nappula_selaa.Click += new System.EventHandler(this.Nappula_selaaClick);
        // 
        // boxi_tiedostonimi_palautettava
        // 
        this.boxi_tiedostonimi_palautettava.Location = new System.Drawing.Point(19, 39);
        this.boxi_tiedostonimi_palautettava.Name = "boxi_tiedostonimi_palautettava";
        this.boxi_tiedostonimi_palautettava.Size = new System.Drawing.Size(299, 20);
        this.boxi_tiedostonimi_palautettava.TabIndex = 7;

        // 
        // tab_uudista
        // 
        this.tab_uudista.Controls.Add(this.button_uudista);
        this.tab_uudista.Controls.Add(this.label_uudista_ohje);
        this.tab_uudista.Controls.Add(this.label_uudista_otsikko);
        this.tab_uudista.Location = new System.Drawing.Point(4, 22);
        this.tab_uudista.Name = "tab_uudista";
        this.tab_uudista.Padding = new System.Windows.Forms.Padding(3);
        this.tab_uudista.Size = new System.Drawing.Size(483, 228);
        this.tab_uudista.TabIndex = 2;
        this.tab_uudista.Text = "uudista";
        this.tab_uudista.UseVisualStyleBackColor = true;
        //
        // button_uudista
        //
        this.button_uudista.BackColor = System.Drawing.Color.Red;
        this.button_uudista.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.button_uudista.Location = new System.Drawing.Point(100, 147);
        this.button_uudista.Name = "button_uudista";
        this.button_uudista.Size = new System.Drawing.Size(257, 35);
        this.button_uudista.TabIndex = 2;
        this.button_uudista.Text = "uudista";
        this.button_uudista.UseVisualStyleBackColor = false;
        this.button_uudista.Click += new System.EventHandler(this.Button_uudistaClick);
        //
        // label_uudista_ohje
        //
        this.label_uudista_ohje.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.label_uudista_ohje.Location = new System.Drawing.Point(6, 46);
        this.label_uudista_ohje.Name = "label_uudista_ohje";
        this.label_uudista_ohje.Size = new System.Drawing.Size(455, 72);
        this.label_uudista_ohje.TabIndex = 1;
        this.label_uudista_ohje.Text = "ohje";
        //
        // label_uudista_otsikko
        //
        this.label_uudista_otsikko.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.label_uudista_otsikko.Location = new System.Drawing.Point(6, 12);
        this.label_uudista_otsikko.Name = "label_uudista_otsikko";
        this.label_uudista_otsikko.Size = new System.Drawing.Size(455, 23);
        this.label_uudista_otsikko.TabIndex = 0;
        this.label_uudista_otsikko.Text = "otsikko";

        //
        // statusStrip1
        //
        this.statusStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
        this.statusBar,
        this.statusTeksti});
        this.statusStrip1.Location = new System.Drawing.Point(0, 287);
        this.statusStrip1.Name = "statusStrip1";
        this.statusStrip1.Size = new System.Drawing.Size(496, 22);
        this.statusStrip1.TabIndex = 2;
        this.statusStrip1.Text = "statusStrip1";
        //
        // statusBar
        //
        this.statusBar.Name = "statusBar";
        this.statusBar.Size = new System.Drawing.Size(100, 16);
        //
        // statusTeksti
        //
        this.statusTeksti.Name = "statusTeksti";
        this.statusTeksti.Size = new System.Drawing.Size(165, 17);
        this.statusTeksti.Text = "Valmiina varmuuskopioimaan";

        // 
        // DatabaseBackupForm
        //
        this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
        this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
        this.ClientSize = new System.Drawing.Size(496, 309);
        this.Controls.Add(this.statusStrip1);
        this.Controls.Add(this.varmuuskopiointi);
        this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
        this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
        this.MaximizeBox = false;
        this.MinimizeBox = false;


        this.Name = "TietokantojenVarmistus";
        this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
        this.Text = "Tietokantojen Varmistus ja Palauttaminen";
        this.varmuuskopiointi.ResumeLayout(false);
        this.talletus.ResumeLayout(false);
        this.talletus.PerformLayout();
        this.palautus.ResumeLayout(false);
        this.palautus.PerformLayout();
        this.tab_uudista.ResumeLayout(false);
        this.statusStrip1.ResumeLayout(false);
        this.statusStrip1.PerformLayout();
        this.ResumeLayout(false);
        this.PerformLayout();

    }

    #endregion

    #region Windows controls
    /// <summary>
    /// Title label on the renew tab; its text comes from paivitaTekstit.
    /// </summary>
    private System.Windows.Forms.Label label_uudista_otsikko;
    private System.Windows.Forms.Label label_uudista_ohje;
    private System.Windows.Forms.Button button_uudista;
    private System.Windows.Forms.TabPage tab_uudista;
    private System.Windows.Forms.Button nappula_sulje;
    private System.Windows.Forms.ToolStripStatusLabel statusTeksti;
    /// <summary>
    /// Uses the default maximum of 100, which the increments in both handlers are sized to reach.
    /// </summary>
    private System.Windows.Forms.ToolStripProgressBar statusBar;
    private System.Windows.Forms.StatusStrip statusStrip1;
    /// <summary>
    /// Container that Dispose releases; the null check there covers the case where it was never
    /// created.
    /// </summary>
    private System.ComponentModel.IContainer components;
    /// <summary>
    /// Editable restore path, filled by Nappula_selaaClick or typed by hand, and only tested for
    /// emptiness.
    /// </summary>
    private TextBox boxi_tiedostonimi_palautettava;
    private Button nappula_selaa;
    private Label label2;
    /// <summary>
    /// These three restore checkboxes start unchecked and decide which helper Nappula_palautaClick
    /// calls.
    /// </summary>
    private CheckBox palauta_asiakkaat;
    private CheckBox palauta_kaynnit;
    private CheckBox palauta_tyontekijat;
    private Button nappula_palauta;
    private Label varoitusteksti;
    private Label huomautusteksti;
    /// <summary>
    /// Read-only save target, filled by the constructor or by SelaaSijaintiaClick and read by
    /// Nappula_talletaClick.
    /// </summary>
    private TextBox boxi_tiedostonimi_talletettava;
    /// <summary>
    /// The designer makes these three save checkboxes checked and hidden.
    /// </summary>
    private CheckBox talleta_asiakkaat;
    private CheckBox talleta_kaynnit;
    private CheckBox talleta_tyontekijat;
    private Button nappula_selaaSijaintia;
    private Button nappula_talleta;
    /// <summary>
    /// Removed from varmuuskopiointi in the constructor, so this tab is not displayed.
    /// </summary>
    private TabPage palautus;
    private Label label1;
    private TabPage talletus;
    /// <summary>
    /// Holds the save, restore and renew tabs in that order.
    /// </summary>
    private TabControl varmuuskopiointi;
    #endregion
}
