/*
 * Reads and writes customer records. Saving, fetching by id, updating, listing all and fetching
 * newer records are passed to one shared generic DAO instance. Searches build SQL condition text
 * by concatenation, run it through a TableGateway on the customer table, and turn each returned
 * row into an Asiakas. The counting methods run gateway queries against their own tables.
 */
using System;
using System.Collections.Generic;
using asiakashallinta;
using System.Data;

public class CustomerDao: CustomerRepository2
{
    private GeneerinenLokaaliDAO<Asiakas> genDao = new GeneerinenLokaaliDAO<Asiakas>();
    public int uudetAsiakkaat(DateTime alku, DateTime loppu)
    {
        int palauta = 0;
        // Counts customers whose earliest non-deleted visit falls between alku and loppu
        // inclusive. The inner query keeps one row per customer, so the outer COUNT counts
        // customers, not visits. The "s" format writes dates as yyyy-MM-ddTHH:mm:ss.
        string sqlstatement = "SELECT COUNT(*) as count " +
                              "FROM (" +
                              "SELECT a.asiakas_id, MIN(k.paivamaara) as pvm " +
                              "FROM asiakkaat AS a " +
                              "INNER JOIN kaynnit AS k ON a.asiakas_id = k.asiakas_id " +
                              "WHERE a.poistettu != 1 AND k.poistettu != 1 " +
                              "GROUP BY a.asiakas_id " +
                              "HAVING pvm >= '" + alku.ToString("s") + "' AND pvm <= '" + loppu.ToString("s") +
                              "') as inner_query";
        try
        {
            TableGateway taulu = new TableGateway("asiakkaat");
            DataTable result = taulu.CustomSql(sqlstatement);
            // The COUNT query returns a single row, so the first cell of the first row holds the
            // count.
            palauta = Convert.ToInt32(result.Rows[0].ItemArray[0]);
        }
        catch (Exception ex)
        {
            throw ex;
        }
        return palauta;
    }

    public int tallenna(Asiakas asiakas)
    {
        return genDao.tallenna(asiakas);
    }
    public void tallenna(List<Asiakas> asiakkaat)
    {
        genDao.tallenna(asiakkaat);
    }



    /// <summary>
    /// Every word must match (the per-word groups are joined with and), but each word may match any
    /// of five columns. For example, words {"a","b"} with employee ids {3,5} produce two groups
    /// joined by and, followed by "and ( Tyontekija_id = 3 or Tyontekija_id = 5 )".
    /// </summary>
    public List<Asiakas> haeSanalla(string[] sanat, int limit, List<int> tyontekija_idt)
    {
        string sqlLauseke = muodostaHakustring(sanat);
        if (tyontekija_idt != null && tyontekija_idt.Count > 0)
        {
            sqlLauseke = sqlLauseke + " and ( ";
            for (int i = 0; i < tyontekija_idt.Count; i++)
            {
                sqlLauseke = sqlLauseke + "Tyontekija_id = " + tyontekija_idt[i];
                if (i < tyontekija_idt.Count - 1)
                {
                    sqlLauseke = sqlLauseke + " or ";
                }

            }
            sqlLauseke = sqlLauseke + " ) ";
        }
        // A limit of zero or less adds no LIMIT clause, so every match is returned.
        if (limit > 0)
        {
            sqlLauseke = sqlLauseke + " LIMIT " + limit;
        }
        List<Asiakas> palauta = new List<Asiakas>();
        TableGateway table = new TableGateway("asiakkaat");
        DataTable dt = table.FindWhere(sqlLauseke);
        foreach (DataRow row in dt.Rows)
        {
            palauta.Add(new Asiakas(row));
        }
        
        return palauta;
   
    
    }

    public Asiakas annaAsiakas(int id)
    {
        return genDao.annaIdlla(id);
    }

    public void paivita(Asiakas asiakas)
    {
          genDao.paivita(asiakas);
    }

    public List<Asiakas> haeUudemmat(DateTime timestamp_in)
    {
        return genDao.haeUudemmat(timestamp_in);
    }

    public List<Asiakas> haeHenkilotunnuksella(string htunnus, int ei_haettava_asiakas_id, int minimi_pituus)
    {
        List<Asiakas> lista = new List<Asiakas>();
        try
        {
            TableGateway table = new TableGateway("asiakkaat");
            // Single quotes are doubled so that a quote inside the value stays part of the string
            // literal. A null value stays null, and string concatenation turns it into an empty
            // string.
            string htunnusSql = htunnus == null ? null : htunnus.Replace("'", "''");
            // LIKE has no added wildcards here, so it matches exactly unless htunnus contains its
            // own % or _. The row with the given customer id is left out of the results.
            DataTable dt = table.FindWhere("Teksti5 LIKE '" + htunnusSql + "' AND Asiakas_id != " + ei_haettava_asiakas_id + " AND LENGTH(Teksti5) >= " + minimi_pituus + " AND Poistettu != 1");
            foreach (DataRow row in dt.Rows)
            {
                lista.Add(new Asiakas(row));
            }
        }
        catch (Exception ex)
        {
            throw ex;
        }
        return lista;
    }

    public List<Asiakas> GetAll()
    {
        return genDao.annaKaikki();
    }


    //Apufunktio sanojen hakuun. 
    private string muodostaHakustring(string[] sanat)
    {
        string hakustring = "";
        for (int i = 0; i < sanat.Length; i++)
        {
            // Each word becomes one parenthesised OR group. Quotes are doubled in each of the five
            // copies of the word.
            hakustring = hakustring + "( Etunimi like '%" + sanat[i].Replace("'", "''") + "%' or Sukunimi like '%" + sanat[i].Replace("'", "''") + "%' or Teksti5 like '%" + sanat[i].Replace("'", "''") + "%' or Teksti6 like '%" + sanat[i].Replace("'", "''") + "%' or Teksti7 like '%" + sanat[i].Replace("'", "''") + "%' ) ";
            if (i != (sanat.Length - 1))
            {
                hakustring = hakustring + " and ";
            }
        }
        return hakustring;
    }


    public List<LaskutettuVaraus> haeVaraustenMaara()
    {
        TableGateway table = new TableGateway("varaukset");
        return table.annaVaraustenMaara();
    }

    public List<LaskutettuVaraus> haeKayntienMaara()
    {
        TableGateway table = new TableGateway("kaynnit");
        return table.annaKayntienMaara();
    }
    public List<LaskutettuVaraus> haeLaskuttamattomienTapahtumienMaara()
    {
        TableGateway table = new TableGateway("laskutapahtumat");
        return table.annaOnkoLaskuttamattomia();
    }

    public List<Asiakas> haeAsiakkaatIdNumeroilla(int[] idt)
    {
        List<Asiakas> palauta = new List<Asiakas>();
        // Returning early here is required. Without it, trimming the last character below would
        // remove the opening parenthesis, giving "Asiakas_id IN)".
        if(idt.Length == 0)
            return palauta;

        try
        {
            TableGateway table = new TableGateway("asiakkaat");
            string sqlStatement = "Asiakas_id IN (";
            foreach (int id in idt)
            {
                sqlStatement = sqlStatement + id + ",";
            }
            // Ids {4,7} build "Asiakas_id IN (4,7,". This step drops the trailing comma before the
            // closing parenthesis is added.
            sqlStatement = sqlStatement.Substring(0, sqlStatement.Length-1);
            sqlStatement = sqlStatement + ")";
            DataTable dt = table.FindWhere(sqlStatement);
            foreach (DataRow row in dt.Rows)
            {
                palauta.Add(new Asiakas(row));
            }
        }
        catch (Exception ex)
        {
            throw ex;
        }
        return palauta;

    }



}
