using System;
using System.Collections.Generic;
using System.Windows.Forms;
using asiakashallinta;
using log4net;
using Utils;

/// <summary>
/// Handlaa lomakkeen tiedot
/// </summary>
public class AukioloPresenter
{
    private static ILog log = LogManager.GetLogger(typeof(AukioloPresenter)); 
    /// <summary>
    /// Laittaa lomakkellä olevan jokaisen alivälilehden päälle.
    /// </summary>
    public void LoadOpeningHours()
    {
        // Adds one tab per storage the service returns and keeps them for enabling, saving and
        // reloading.
        aukiolot = lomake.lisaaValilehdet(ServiceFactory.GetBranches(true));
    }

    /// <summary>
    /// Mahdollistaa lomakkeen.
    /// </summary>
    public void EnableHours()
    {
        foreach (AukioloTab al in aukiolot)
        {
            al.Enabled = true; 
        }
    }
    
    /// <summary>
    /// Tekee lomakkeen mahdottomaksi tietojen muokkaamiseen.
    /// </summary>
    public void DisableHours()
    {
        foreach (AukioloTab al in aukiolot)
        {
            al.Enabled = false; 
        }
    }
    /// <summary>
    /// Talletetaan lomakkeella olevat tiedot tietokantaan
    /// </summary> 
    public void SaveOpeningHours()
    {
        // Muodostetaan aukiolojen lista

        List<Aukiolo> uudetAukiolot = new List<Aukiolo>();
        // Every tab must give a valid opening-hours entry; one invalid tab stops the whole save
        // before any confirmation or database write.
        foreach (AukioloTab al in aukiolot)
        {
            Aukiolo ao = al.haeArvot();
            if (ao == null)
            {
                Utils.MessageBoxExLib.MessageBoxEx viesti = ServiceFactory.CreateMessageBox();
                viesti.Caption = Translator.Translate("Aukiolotlomake", "virheellinen_otsikko");
                viesti.Text = Translator.Translate("Aukiolotlomake", "virheellinen");
                viesti.Show();
                return;
            }
            uudetAukiolot.Add(ao);
        }

        // Kysytaan varmistus.

        Utils.MessageBoxExLib.MessageBoxEx msgbox = ServiceFactory.CreateConfirmMessageBox();
        msgbox.Caption = Translator.Translate("Aukiolotlomake", "varmistus_otsikko");
        msgbox.Text = Translator.Translate("Aukiolotlomake", "varmistus");
        string vastaus = msgbox.Show();
        // Nothing is saved unless the answer is exactly "kylla".
        if (vastaus != "kylla")
            return;

        // Ollaan tekemässä tietokantahakuja, odota kursori.
        lomake.tietoaHaetaan();

        // Talletetaan uudet tiedot tietokantaan

        try
        {
            IOpeningHoursService dao = ServiceFactory.Aukiolot();
            foreach (Aukiolo ao in uudetAukiolot)
            {
                // An id of 0 or -1 means the row is not in the database yet, so it is inserted
                // instead of updated.
                if (ao.Aukiolo_id == 0 || ao.Aukiolo_id == -1)
                {
                    dao.tallenna(ao); // Aukioloa ei vielä ole olemassakaan, tallennetaan
                }
                else
                {
                    dao.paivita(ao); // Tietokannasta löytyy vanhoja tietoja => päivitetään kannassa olevat tiedot.
                }
            }
        }
        catch (Exception e)
        {
            // An error is logged and shown, but the loop stops there, so entries before it stay
            // saved; the cursor reset and reload below still run.
            log.Error(e.ToString());
            Huomiolomake virhe = new Huomiolomake(e);
            virhe.ShowDialog();
        }

        // Tietokantahaut ohi
        lomake.tietoaEiHaeta();

        // Muodostetaan lomakkeella olevat tiedot uudelleen.

        BranchHours.muodostaTiedot(true);
        // Tabs are reloaded after the branch data is rebuilt, so they show what is stored in the
        // database.
        foreach (AukioloTab al in aukiolot)
        {
            al.hoidaKaikkiLuvut();
        }

        // Takaisin normoille.
        lomake.muokkausPois(); 


        // Ilmioitetaan käyttäjälle, että tietojen tallennus onnistui.
        Utils.MessageBoxExLib.MessageBoxEx msg = ServiceFactory.CreateMessageBox();
        msg.Caption = Translator.Translate("Aukiolotlomake", "ok_otsikko");
        msg.Text = Translator.Translate("Aukiolotlomake", "ok_teksti");
        msg.Show();
    }
    /// <summary>
    /// Set in the constructor; every presenter method uses it.
    /// </summary>
    private IAukioloView lomake;
    /// <summary>
    /// Null until LoadOpeningHours runs; the other methods need it to be set first.
    /// </summary>
    List<AukioloTab> aukiolot;

    /// <summary>
    /// Luo uuden hallintaolion ja ottaa sen liitettäväksi olevan lomakkeen
    /// </summary>
    /// <param name="liitettava"></param>
    public AukioloPresenter(IAukioloView liitettava)
    {
        this.lomake = liitettava;
    }
}
