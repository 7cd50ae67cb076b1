/*
 * Keeps employee records in storage and checks a username and password against them. All create,
 * read and update calls go straight to one shared GeneerinenDAO for Tyontekija. kirjauduSisaan is
 * the only method that opens its own NHibernate session and transaction.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using NHibernate;
using NHibernate.Criterion;
using log4net;
using asiakashallinta;

public class EmployeeRepository2 : EmployeeRepository {
    private static ILog log = LogManager.GetLogger(typeof(EmployeeRepository2));

    /// <summary>
    /// Every call except kirjauduSisaan is handed to this DAO unchanged.
    /// </summary>
    private GeneerinenDAO<Tyontekija> genDao = new GeneerinenDAO<Tyontekija>();

    public int tallenna(Tyontekija tyontekija) {
        return genDao.tallenna(tyontekija);
    }

    public void tallenna(List<Tyontekija> tyontekijat) {
        genDao.tallenna(tyontekijat);
    }

    public Tyontekija annaTyontekija(int id) {
        return genDao.annaIdlla(id);
    }

    public void paivita(Tyontekija tyontekija) {
        genDao.paivita(tyontekija);
    }

    public List<Tyontekija> haeUudemmat(DateTime timestamp) {
        return genDao.haeUudemmat(timestamp);
    }
    
    public List<Tyontekija> annaKaikki() {
        return genDao.annaKaikki();
    }

    public Tyontekija kirjauduSisaan(String tunnus, String salasana) {
        ISession istunto = null;
        ITransaction transaction = null;
        IList result;
        try {
            istunto = ServiceFactory.Session;
            // Tries to begin the transaction at most twice. After a failed attempt it logs the
            // error and asks the main form to reconnect before the second try.
            for (int i = 0; i < 2; i++) {
                try {
                    transaction = istunto.BeginTransaction();
                    break;
                }
                catch (Exception e) {
                    log.Error(e.Message);
                    MainForm.Instance.yhdistetaanUudelleen();
                }
            }
            // The two positional parameters are bound in order: index 0 is the username and index
            // 1 is the password, both typed as strings.
            IQuery sessionQuery = istunto.CreateQuery("from asiakashallinta.Tyontekija as tyontekija where tyontekija.Kayttajatunnus = ? and tyontekija.Salasana = ?");
            sessionQuery.SetParameter(0, tunnus, NHibernate.NHibernateUtil.String);
            sessionQuery.SetParameter(1, salasana, NHibernate.NHibernateUtil.String);
            result = sessionQuery.List();
            transaction.Commit();
        }
        catch (Exception e) {
            // Rolls back only if a transaction was actually started. Then it resets and closes the
            // session so the next call gets a fresh one, and rethrows the error.
            if (transaction != null) {
                transaction.Rollback();
            }
            ServiceFactory.ResetSession();
            ServiceFactory.CloseSession();
            throw e;
        }
        ServiceFactory.CloseSession();
        // Returns the first matching employee, or null when no row matched.
        foreach (Tyontekija tyontekija in result) {
            return tyontekija;
        }
        return null;
    }
}
