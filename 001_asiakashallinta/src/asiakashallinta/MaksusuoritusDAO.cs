/*
 * Persists Maksusuoritus records. Saves, updates and plain listings go to a
 * GeneerinenDAO<Maksusuoritus>, while haeLaskulla and haeLaskuilla fetch payments by invoice with
 * HQL on the ServiceFactory session. Both queries open a transaction with up to two attempts and
 * call List() before Commit. On any exception they roll back, reset the session and rethrow, with
 * CloseSession in finally.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using NHibernate;
using log4net;

namespace asiakashallinta
{
    public class MaksusuoritusDAO : IMaksusuoritusDAO
    {
        GeneerinenDAO<Maksusuoritus> genDao = new GeneerinenDAO<Maksusuoritus>();
        private static ILog log = LogManager.GetLogger(typeof(MaksusuoritusDAO));

        public int tallenna(Maksusuoritus maksusuoritus)
        {
            return genDao.tallenna(maksusuoritus);
        }
        public void tallenna(List<Maksusuoritus> lista)
        {
            genDao.tallenna(lista);
        }
        public void paivita(Maksusuoritus maksusuoritus)
        {
            genDao.paivita(maksusuoritus);
        }
        public List<Maksusuoritus> annaKaikki()
        {
            return genDao.annaKaikki();
        }
        public List<Maksusuoritus> haeUudemmat(DateTime timestamp)
        {
            return genDao.haeUudemmat(timestamp);
        }

        /// <summary>
        /// Returns the payments of one invoice whose Poistettu is 0. The id is an int, so its
        /// decimal text goes into the HQL; for example, 17 gives Lasku_id = 17.
        /// </summary>
        public List<Maksusuoritus> haeLaskulla(int lasku_id)
        {
            List<Maksusuoritus> lista = new List<Maksusuoritus>();
            ISession session = null;
            ITransaction transaction = null;
            IList results;

            try
            {
                session = ServiceFactory.Session;
                // Yhdistä tietokantaan uudelleen 2 kertaa
                for (int i = 0; i < 2; i++)
                {
                    // Breaks at the first successful BeginTransaction. After a failure the message
                    // is logged and MainForm is asked to reconnect before the second try.
                    try
                    {
                        transaction = session.BeginTransaction();
                        break;
                    }
                    catch (Exception connEx)
                    {
                        log.Error(connEx.Message);
                        MainForm.Instance.yhdistetaanUudelleen();
                    }
                }
                 
                results = session.CreateQuery("from asiakashallinta.Maksusuoritus as maksusuoritus where maksusuoritus.Lasku_id = " + 
                    lasku_id + " and maksusuoritus.Poistettu = 0").List();

                transaction.Commit();
            }
            catch (Exception ex)
            {
                if (transaction != null)
                {
                    transaction.Rollback();
                }
                ServiceFactory.ResetSession();
                throw ex;
            }
            finally
            {
                ServiceFactory.CloseSession();
            }

            foreach (Maksusuoritus maksusuoritus in results)
            {
                lista.Add(maksusuoritus);
            }

            return lista;
        }

        /// <summary>
        /// Returns the payments of all given invoices with one IN query. Unlike haeLaskulla it adds
        /// no Poistettu condition, so rows come back whatever their Poistettu value.
        /// </summary>
        public List<Maksusuoritus> haeLaskuilla(List<Lasku> laskut)
        {
            List<Maksusuoritus> lista = new List<Maksusuoritus>();
            ISession session = null;
            ITransaction transaction = null;
            IList results;

            // An empty list gives an empty result without opening a session and without building
            // an IN () that has nothing inside it.
            if (laskut.Count == 0)
            {
                return lista;
            }

            try
            {
                session = ServiceFactory.Session;
                // Yhdistä tietokantaan uudelleen 2 kertaa
                for (int i = 0; i < 2; i++)
                {
                    try
                    {
                        transaction = session.BeginTransaction();
                        break;
                    }
                    catch (Exception connEx)
                    {
                        log.Error(connEx.Message);
                        MainForm.Instance.yhdistetaanUudelleen();
                    }
                }

                String query = "from asiakashallinta.Maksusuoritus as maksusuoritus where maksusuoritus.Lasku_id IN (";
                // A comma goes only between ids, so invoices with Lasku_id 5, 8 and 13 make the
                // text end IN (5,8,13).
                for ( int i = 0; i < laskut.Count; i++ )
                {
                    query += laskut[i].Lasku_id;
                    if (i < laskut.Count - 1)
                    {
                        query += ",";
                    }
                }
                query += ")";

                results = session.CreateQuery(query).List();

                transaction.Commit();
            }
            catch (Exception ex)
            {
                // The session is closed after Rollback and the error is rethrown.
                if (transaction != null)
                {
                    transaction.Rollback();
                }
                ServiceFactory.ResetSession();
                throw ex;
            }
            finally
            {
                ServiceFactory.CloseSession();
            }

            // The fetched rows are copied after CloseSession; they were listed before Commit.
            foreach (Maksusuoritus maksusuoritus in results)
            {
                lista.Add(maksusuoritus);
            }

            return lista;
        }
    }
}
