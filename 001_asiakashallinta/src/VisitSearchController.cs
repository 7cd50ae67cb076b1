/*
 * Runs a visit search for a form and shows the results in it. SearchVisits marks the form as
 * started and splits the search text on spaces. It queries visits through the DAO only when the
 * permission check returns more than zero, and at level 1 it limits the query to the logged-in
 * employee. It turns the visits into a table, adds employee-name and customer-name columns at the
 * front and fills them by lookup. Then it shows the table and marks the form finished. On a query
 * error it logs the error, shows a dialog, marks the form finished and returns early.
 */
using System;
using System.Collections.Generic;
using log4net;
using System.Data;
using asiakashallinta;

public class VisitSearchController
{
    private static readonly ILog log = LogManager.GetLogger(typeof(VisitSearchController));
    private VisitSearchForm liittyy;


    public VisitSearchController(VisitSearchForm kayntihakulomake)
    {
        this.liittyy = kayntihakulomake;
    }


    public void SearchVisits(String hakuteksti, DateTime eka, DateTime toka)
    {
        liittyy.merkitseAloitetuksi();

        // Consecutive spaces give empty pieces, which are passed on as they are.
        String[] palat = hakuteksti.Split(" ".ToCharArray());
        for (int i = 0; i < palat.Length; i++)
        {
            palat[i] = palat[i].Trim();
        }

        IKayntiDAO k_access = ServiceFactory.annaKayntiDAO();
        List<Kaynti> kaynnit = new List<Kaynti>();

        if (Kayttooikeudet.AsiakkaanHenkKohtTietojenTarkastelu(0) > 0)
        {
            try
            {
                // The list stays empty when the level is above 1 or no employee is logged in.
                List<int> tyontekijat = new List<int>();
                if (Kayttooikeudet.AsiakkaanHenkKohtTietojenTarkastelu(0) == 1 && ServiceFactory.KirjautunutTyontekija != null)
                {
                    tyontekijat.Add(ServiceFactory.KirjautunutTyontekija.Tyontekija_id);
                }
                kaynnit = k_access.haeSanalla(palat, eka, toka,tyontekijat);
            }
            catch (Exception ex)
            {
                log.Error(ex.ToString());
                Huomiolomake hl = new Huomiolomake(ex);
                hl.ShowDialog();
                // The early return skips the final marking, so the form is marked finished here as
                // well.
                liittyy.merkitseLopetetuksi();
                return;
            }
        }


        DataTable taulu = AppUtilities.ToDataTable(kaynnit);


        DataColumn column_hieroja = new DataColumn();
        column_hieroja.DataType = Type.GetType("System.String");
        column_hieroja.ColumnName = "hierojan_nimi";
        DataColumn column_asiakas = new DataColumn();
        column_asiakas.DataType = Type.GetType("System.String");
        column_asiakas.ColumnName = "asiakkaan_nimi";

        if (taulu != null)
        {
            taulu.Columns.Add(column_hieroja);
            taulu.Columns.Add(column_asiakas);
            // SetOrdinal moves the two name columns to positions 0 and 1, ahead of the visit
            // columns.
            taulu.Columns["hierojan_nimi"].SetOrdinal(0);
            taulu.Columns["asiakkaan_nimi"].SetOrdinal(1);

            List<Tyontekija> hierojat = ServiceFactory.GetEmployees();
            CustomerDao aa = new CustomerDao();

            foreach (DataRow rivi in taulu.Rows)
            {
                //Hierojan nimi
                foreach (Tyontekija t in hierojat)
                {
                    // Each row scans the whole employee list, and if no id matches, the name cell
                    // stays empty.
                    if (t.Tyontekija_id == (int)rivi["tyontekija_id"])
                    {
                        rivi["hierojan_nimi"] = t.ToString();
                    }
                }
                //Asiakkaan nimi
                Asiakas asiakas = aa.annaAsiakas((int)rivi["asiakas_id"]);
                // A customer id that gives no customer is shown with placeholder text instead of a
                // name.
                if (asiakas == null)
                {
                    rivi["asiakkaan_nimi"] = "(ei löytynyt)";
                }
                else
                {
                    rivi["asiakkaan_nimi"] = asiakas.ToString();
                }
            }
        }



        liittyy.nayta(taulu);
        liittyy.merkitseLopetetuksi();
    }

    public void Detach()
    {
        // After Detach, SearchVisits must not be called, since it uses the form on its first line.
        liittyy = null;
    }
}
