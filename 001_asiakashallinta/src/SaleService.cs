using System;
using System.Collections.Generic;
using log4net;
using System.Windows.Forms;

/**
 * Apuluokka, joka sisältää pari staattista metodia.
 */
public class SaleService
{
    private static readonly ILog log = LogManager.GetLogger(typeof(SaleService));

    /// <summary>
    /// Holds what the movement DAO returned on the last save. Each call overwrites it, and
    /// RegisterSale's own return value does not depend on it.
    /// </summary>
    public static int LastSaveResult = 0;

    /**
     * Metodi, jota tarvitaan varastotapahtuman kirjaamiseen tietokantaan. Metodin kutsu varmistaa, että
     * viittaukset muihin kantaan tallennettaviin tietoihin, kuten asiakas, työntekijä jne. ovat kunnossa.
     * Jos tuotteen tapahtumasuunta on nolla, ei tietoa tallenneta varastotauluun.
     */
    public static int RegisterSale(asiakashallinta.Tuote tuote, asiakashallinta.Toimipiste tpiste, asiakashallinta.Asiakas asiakas,
        asiakashallinta.Kaynti kaynti, asiakashallinta.Tyontekija tyontekija, int maara, string selite, double hinta)
    {
        // Return codes: 1 is a missing product or location or a zero amount, 2 is a removal with
        // no stock row, 3 is too little stock, and 0 means recorded. Nothing is written before
        // these checks return.
        if (tuote == null || tpiste == null || maara == 0)
            return 1;

        // Aineellinen 0 skips the stock table entirely, so only the movement row is written.
        if (tuote.Aineellinen != 0)
        {
            IVarastoDAO varastoDAO = ServiceFactory.GetVarastoDAO();

            //tarkasta, onko tälle tuotteelle olemassa varastokantaa tuon toimipisteen varastossa tällä hetkellä.
            asiakashallinta.Varasto tuotteenVarasto = FindStock(tuote, tpiste);

            // Only value 1 checks stock before removing. Any other nonzero value takes the
            // unchecked branch below.
            if (tuote.Aineellinen == 1)
            {
                bool uusi = false;
                //tarkasta, jos miinustettava määrä on yhtä suuri tai suurempi kuin kyseisen tuottenen varastotilanne

                //jos halutaan miinustaa tuotteen määrää varastosta
                if (maara < 0)
                {
                    //jos tuotteen varastotila on nolla, lähetetään "Ei varastoitu"-poikkeusvirhe
                    if (tuotteenVarasto == null)
                    {
                        return 2;
                    }
                    //jos haluttu miinnustettava määrä on suurempi kuin tuotteen varastossa oleva määrä, lähetetään "Ei riitä varastossa"-virhe 
                    else if (tuotteenVarasto.Varastossa + maara < 0)
                    {
                        // With 5 in stock, an amount of -7 gives -2 and is rejected. An amount of
                        // -5 leaves 0 and is allowed.
                        return 3;
                    }
                } //ELSE

                //jos tuotteen varastotilaa ei löydy tietokannasta
                if (tuotteenVarasto == null)
                {
                    //jos halutaan lisätä tuotteen määrä varastoon, luodaan uusi varastotauluun kirjaus
                    tuotteenVarasto = new asiakashallinta.Varasto(tpiste.Toimipiste_id, tuote.Tuote_id, maara);
                    //lisätään häädetty tuote tietokantaan.
                    varastoDAO.tallenna(tuotteenVarasto);

                    //asetetaan muuttuja uudella rivinlisäyksellä rivin päivityksen sijasta
                    uusi = true;
                } //ELSE

                // A newly created row already holds the amount, so adding it again would count it
                // twice.
                if (!uusi)
                {
                    //jos tuotteelle löydettiin varastokanta tietokannasta, vähennetään siitä alussa haetun varastotuotteen määrä.
                    tuotteenVarasto.Varastossa = tuotteenVarasto.Varastossa + maara;

                    //päivitetään muutos kantaan.
                    varastoDAO.paivita(tuotteenVarasto);
                } //IF

            }
            else
            {
                // Here a negative amount with no row creates a row with a negative level, and an
                // update may take the level below zero.
                if (tuotteenVarasto == null)
                {
                    //jos ei löydy vastaavan tuotteenvarastokohtaa tietokannasta, luodaan uusi varastokanta tuotteelle.
                    tuotteenVarasto = new asiakashallinta.Varasto(tpiste.Toimipiste_id, tuote.Tuote_id, maara);
                    //lisätään uusi tuotteen varastokanta tietokantaan.
                    varastoDAO.tallenna(tuotteenVarasto);
                }
                else
                {
                    //jos tuotteelle löydettiin varastokanta tietokannasta, vähennetään siitä alussa haetun varastotuotteen määrä.
                    tuotteenVarasto.Varastossa = tuotteenVarasto.Varastossa + maara;
                    //päivitetään muutos kantaan.
                    varastoDAO.paivita(tuotteenVarasto);
                }
            }//IF
        }//IF

        // -1 marks a visit, customer or employee that was not given.
        int kaynti_id = -1;
        int asiakas_id = -1;
        int tyontekija_id = -1;

        //tarkasta, onko varastossa tapahtumien selitettä varten valittu jokin käynti ja/tai asiakas ja/tai työntekijä
        if (kaynti != null)
        {
            kaynti_id = kaynti.Kaynti_id;
        }

        if (asiakas != null)
        {
            asiakas_id = asiakas.Asiakas_id;
        }

        if(tyontekija != null)
        {
            tyontekija_id = tyontekija.Tyontekija_id;
        }

        //vielä varastokuitin luonti
        IVarastotapahtumaDAO tapahtumaDAO = ServiceFactory.GetVarastotapahtumaDAO();

        // The movement is recorded for every call that passed the checks, including products that
        // skip the stock table.
        asiakashallinta.Varastotapahtuma tapahtuma = new asiakashallinta.Varastotapahtuma(tpiste.Toimipiste_id, tuote.Tuote_id,
            maara, hinta, selite, kaynti_id, asiakas_id, tyontekija_id);

        //tallennetaan tapahtuma tietokantaan
        SaleService.LastSaveResult = tapahtumaDAO.tallenna(tapahtuma);

        //tarkistetaan, oliko valittu asiakas "poistettu"
        if (asiakas != null)
        {
            // A customer marked 2 is reset to 0 once a movement is recorded for them. Other values
            // are left as they are.
            if (asiakas.Poistettu == 2)
            {
                //poistetaan tuhoamismerkki asiakkaalta
                asiakas.Poistettu = 0;
                //päivitetään asiakas tietokantaan
                CustomerRepository2 asiakasDAO = ServiceFactory.GetCustomerRepository();
                asiakasDAO.paivita(asiakas);
            }
        }
        return 0;
    } //RegisterSale()

    /**
     * Metodi hakee annetun tuotteen varastotiedot annetussa toimipisteessä.
     * Jos haettua tuotetta ei ole varastoitu valitussa toimipisteessä, palautetaan varasto null.
     */
    public static asiakashallinta.Varasto FindStock(asiakashallinta.Tuote tuote, asiakashallinta.Toimipiste tpiste)
    {
        // Loads every stock row and returns the first one matching both product and location. It
        // returns null when none matches, which RegisterSale treats as no stock row.
        IVarastoDAO varastoDAO = ServiceFactory.GetVarastoDAO();
        List<asiakashallinta.Varasto> lista = varastoDAO.annaKaikki();

        foreach (asiakashallinta.Varasto varasto in lista)
        {
            //jos haettu tuote ja toimipiste löytyvät
            if (tuote.Tuote_id == varasto.Tuote_id && tpiste.Toimipiste_id == varasto.Toimipiste_id)
            {
                return varasto;
            } //IF
        } //foreach
        return null;
    } //FindStock()

    /**
     * Metodi palauttaa tuotteen varastokannan kaikissa toimipisteissä.
     */
    public static int GetTotalStock(asiakashallinta.Tuote tuote)
    {
        // Sums the product's level over all locations and returns 0 when it has no rows. Rows from
        // the unchecked branch may add negative levels.
        IVarastoDAO varastoDAO = ServiceFactory.GetVarastoDAO();
        List<asiakashallinta.Varasto> lista = varastoDAO.annaKaikki();

        int kanta = 0;

        foreach (asiakashallinta.Varasto varasto in lista)
        {
            //jos haettu tuote löytyy
            if (tuote.Tuote_id == varasto.Tuote_id)
            {
                kanta += varasto.Varastossa;
            }
        }
        return kanta;
    }
    /**
     * Metodi palauttaa kaikki tiedetyt varastot
     */
    public static List<asiakashallinta.Varasto> GetAllStock()
    {
        IVarastoDAO varastoDAO = ServiceFactory.GetVarastoDAO();
        return varastoDAO.annaKaikki();
    }

    public static void ShowError(Exception ex)
    {
        log.Error(ex.ToString());
        // Logs the full exception first, then blocks on a modal dialog until the user closes it.
        asiakashallinta.Huomiolomake formi = new asiakashallinta.Huomiolomake(ex);
        formi.ShowDialog();
    }
} //SaleService luokka
