/*
 * Reads and writes customer records through NHibernate. Save, update, single lookup and list-all
 * calls are passed straight to a generic DAO. The search and count methods each take the shared
 * session and try twice to begin a transaction, asking the main form to reconnect after a failed
 * attempt. They then run an HQL, SQL or raw ADO.NET query, commit, and close the session in
 * finally. On an error the session is reset and the exception rethrown, after a rollback in the
 * methods that perform one.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;

using NHibernate;

using System.Xml.Serialization;


using Microsoft.VisualBasic;

namespace asiakashallinta
{
    /// <summary>
    /// Asiakkaiden tietokantaoperaatiot
    /// </summary>
    public class CustomerRepository : CustomerRepository2
    {
        private static log4net.ILog log = log4net.LogManager.GetLogger( typeof( CustomerRepository ) );

        /// <summary>
        /// The customer-typed DAO that the simple save, update, lookup and list methods pass their
        /// calls to.
        /// </summary>
        private GeneerinenDAO<Asiakas> genDao = new GeneerinenDAO<Asiakas>();

        public int tallenna(Asiakas asiakas)
        {
            return genDao.tallenna(asiakas);
        }

        /// <summary>
        /// Hae uuden luodut asiakkaat
        /// </summary>
        /// <param name="alku">pvm jolta ne tuli luotua</param>
        /// <param name="loppu">pvm mihin asti haetaan</param>
        /// <returns>lkm mitä uusia asiakkaita on ensimmäisen kerran tullu VÄLILLÄ alku -> loppu</returns>
        public int uudetAsiakkaat( DateTime alku, DateTime loppu )
        {
            // Counts customers whose earliest non-deleted visit falls between alku and loppu, both
            // ends inclusive. The inner query groups visits by customer and keeps the MIN date,
            // and the outer query counts the remaining rows. A customer with one visit before alku
            // and another inside the range is not counted, because their minimum date lies before
            // alku.
            ISession session = null;
            ITransaction transaction = null;
            int yhteensa = 0;

            // Hae asiakkaat jotka ovat luotu välillä alku - loppu
            string hql = "SELECT COUNT(*) as count "
			 		   + "FROM (SELECT a.asiakas_id, MIN(k.paivamaara) as pvm FROM "
			 		   + "asiakkaat AS a INNER JOIN kaynnit AS k ON a.asiakas_id = k.asiakas_id "
					   + "WHERE a.poistettu != 1 AND k.poistettu != 1 "
			 		   + "GROUP BY a.asiakas_id HAVING pvm >= ? AND pvm <= ?) as inner_query";

            try
            {
                session = ServiceFactory.Session;

                // At most two attempts are made. A failure is logged and followed by a reconnect
                // request to MainForm. A success leaves the loop at once through break.
                for ( int i = 0; i < 2; i++ )
                {
                    try
                    {
                        transaction = session.BeginTransaction();
                        break;
                    }
                    catch ( Exception ex )
                    {
                        log.Error( ex.Message );
                        MainForm.Instance.yhdistetaanUudelleen();
                    }
                }

				// CreateSQLQuery runs the text as native SQL, and the positional ? markers are
				// filled in order by index 0 and 1.
				IQuery q =session.CreateSQLQuery(hql);
				// Both bounds are bound as strings in the sortable "s" format,
				// yyyy-MM-ddTHH:mm:ss.
				q.SetParameter(0,alku.ToString("s"),NHibernate.NHibernateUtil.String);
				q.SetParameter(1,loppu.ToString("s"),NHibernate.NHibernateUtil.String);

                IList lkm = q.List();
                // COUNT(*) returns a single row, so the first list element holds the total and is
                // converted to int.
                yhteensa = Convert.ToInt32(lkm[0]);

                transaction.Commit();
            }
            catch ( Exception e )
            {
                // A rollback is attempted only when BeginTransaction succeeded and set the
                // variable.
                if ( transaction != null )
                {
                    transaction.Rollback();
                }
                ServiceFactory.ResetSession();
                throw e;
            }
            finally
            {
                // Runs on both success and failure. On the error path it runs after ResetSession.
                ServiceFactory.CloseSession();
            }

            return yhteensa;
        }


        public void tallenna(List<Asiakas> asiakkaat)
        {
            genDao.tallenna(asiakkaat);
        }

        /// <summary>
        /// Hakee tietokannasta nimen perusteella olevat asiakkaat.
        /// </summary>
        /// <param name="sanat">Stringi taulukko, jossa niitä sanoja, mitä etsitään.</param>
        /// <param name="limit">Monenko ensimmäisen hakutuloksen yli ei mennä.</param>
        /// <returns>Lista, jossa hakutulosolioita.</returns>
        public List<Asiakas> haeSanalla(string[] sanat, int limit, List<int> tyontekija_idt)
        {
            ISession session = null;
            ITransaction transaction = null;
            // The word conditions come first. Each word must match at least one of five name and
            // text fields, and the conditions for separate words are joined with AND.
            string hakustring = muodostaHakustring(sanat);

            // A null or empty id list adds no worker filter. For ids [3, 7] this appends " and (
            // asiakas.Tyontekija_id = 3 or asiakas.Tyontekija_id = 7 ) ".
            if(tyontekija_idt != null && tyontekija_idt.Count > 0)
            {
                hakustring += " and ( ";
                for(int i=0; i < tyontekija_idt.Count; i++)
                {
                    hakustring += "asiakas.Tyontekija_id = " + tyontekija_idt[i];
                    if(i < (tyontekija_idt.Count - 1)) hakustring += " or ";
                }
                hakustring += " ) ";
            }

            List<Asiakas> list = new List<Asiakas>();
            IList ilist;

            try
            {
                session = ServiceFactory.Session;
            
                for ( int i = 0; i < 2; i++ )
                {
                    try
                    {
                        transaction = session.BeginTransaction();
                        break;
                    }
                    catch ( Exception ex )
                    {
                        log.Error( ex.Message );
                        MainForm.Instance.yhdistetaanUudelleen();
                    }
                }
            
                IQuery q = session.CreateQuery(hakustring);
                // The names sana0, sana1, … match the placeholders produced by muodostaHakustring.
                // Each value is wrapped in % so LIKE matches the word anywhere inside the field.
                for (int j = 0; j < sanat.Length; j++)
                {
                    q.SetParameter("sana" + j, "%" + sanat[j] + "%", NHibernate.NHibernateUtil.String);
                }
                ilist = q.List();

                transaction.Commit();
            }
            catch ( Exception e )
            {
                if ( transaction != null )
                {
                    transaction.Rollback();
                }
                ServiceFactory.ResetSession();
                throw e;
            }
            finally
            {
                ServiceFactory.CloseSession();
            }

            // The untyped IList from NHibernate is copied into a typed list after the session has
            // been closed.
            foreach(Asiakas a in ilist)
            {
                list.Add(a);
            }
            return list;
        }

        public Asiakas annaAsiakas(int id)
        {
            return genDao.annaIdlla(id);
        }

        public void paivita(Asiakas asiakas)
        {
            genDao.paivita(asiakas);
        }

        public List<Asiakas> haeUudemmat(DateTime timestamp)
        {
            return genDao.haeUudemmat(timestamp);
        }

        public List<Asiakas> GetAll()
        {
            return genDao.annaKaikki();
        }

        /// <summary>
        /// For ["a", "b"] this builds "(…like :sana0…) and (…like :sana1…)". Each group ORs
        /// Etunimi, Sukunimi, Teksti5, Teksti6 and Teksti7 against the same parameter.
        /// </summary>
        private string muodostaHakustring(string[] sanat)
        {
			string query="select asiakas from asiakashallinta.Asiakas as asiakas where  "; 
            for (int i = 0; i < sanat.Length; i++)
            {
				string parametri = ":sana" + i;
				query+="( asiakas.Etunimi like "+parametri+" or asiakas.Sukunimi like "+parametri+" or asiakas.Teksti5 like "+parametri+" or asiakas.Teksti6 like "+parametri+" or asiakas.Teksti7 like "+parametri+" ) ";
                if (i != sanat.Length - 1)
                    query += " and ";
            }
            query += "  ";
            return query;
        }

        /// <summary>
        /// Runs a raw command on the session's own connection and returns one row per customer with
        /// a count of their non-deleted reservations. Customers with no reservations get no row.
        /// The third constructor argument is always 0.
        /// </summary>
        public List<LaskutettuVaraus> haeVaraustenMaara()
        {
            ISession session = null;
            ITransaction transaction = null;
            IDataReader dr = null;
            List<LaskutettuVaraus> rivit = new List<LaskutettuVaraus>();

            try
            {
                session = ServiceFactory.Session;

                for ( int i = 0; i < 2; i++ )
                {
                    try
                    {
                        transaction = session.BeginTransaction();
                        break;
                    }
                    catch ( Exception ex )
                    {
                        log.Error( ex.Message );
                        MainForm.Instance.yhdistetaanUudelleen();
                    }
                }

                IDbCommand c = session.Connection.CreateCommand();
                c.CommandText = "SELECT asiakas_id, COUNT(varaus_id) AS varaukset_kpl FROM varaukset WHERE poistettu != 1 GROUP BY asiakas_id";

                // The reader is read to the end and closed before the transaction is committed.
                dr = c.ExecuteReader();
                while (dr.Read())
                {
                    rivit.Add(new LaskutettuVaraus(dr.GetValue(0), dr.GetValue(1), 0));
                }
                dr.Close();

                transaction.Commit();
            }
            catch ( Exception e )
            {
                ServiceFactory.ResetSession();
                throw e;
            }
            finally
            {
                ServiceFactory.CloseSession();
            }

            return rivit;
        }

		/// <summary>
		/// Finds non-deleted customers whose Teksti5 matches htunnus with LIKE and is at least
		/// minimi_pituus characters long, excluding the customer with ei_haettava_asiakas_id.
		/// Unlike haeSanalla, no % is added here, so any wildcards must already be in htunnus.
		/// </summary>
		public List<Asiakas> haeHenkilotunnuksella(string htunnus, int ei_haettava_asiakas_id, int minimi_pituus)
		{
			List<Asiakas> list = new List<Asiakas>();
            ISession session = null;
            ITransaction transaction = null;
            IList ilist;
			
            try
            {
                session = ServiceFactory.Session;

                for ( int i = 0; i < 2; i++ )
                {
                    try
                    {
                        transaction = session.BeginTransaction();
                        break;
                    }
                    catch ( Exception ex )
                    {
                        log.Error( ex.Message );
                        MainForm.Instance.yhdistetaanUudelleen();
                    }
                }

                ilist = session.CreateQuery("from asiakashallinta.Asiakas as asiakas where asiakas.Teksti5 LIKE ? AND asiakas.Asiakas_id != ? AND CHAR_LENGTH(asiakas.Teksti5) >= ? AND asiakas.Poistettu != 1")
					.SetParameter(0, htunnus, NHibernate.NHibernateUtil.String)
					.SetParameter(1, ei_haettava_asiakas_id, NHibernate.NHibernateUtil.Int32)
					.SetParameter(2, minimi_pituus, NHibernate.NHibernateUtil.Int32).List();

                transaction.Commit();
            }
            catch ( Exception e )
            {
                if ( transaction != null )
                {
                    transaction.Rollback();
                }
                ServiceFactory.ResetSession();
                throw e;
            }
            finally
            {
                ServiceFactory.CloseSession();
            }

            foreach(Asiakas a in ilist)
            {
                list.Add(a);
            }
            return list;
		}

        /// <summary>
        /// Same shape as haeVaraustenMaara, but counts non-deleted rows in kaynnit per customer.
        /// </summary>
        public List<LaskutettuVaraus> haeKayntienMaara()
        {
            ISession session = null;
            ITransaction transaction = null;
            IDataReader dr = null;

            List<LaskutettuVaraus> rivit = new List<LaskutettuVaraus>();

            try
            {
                session = ServiceFactory.Session;

                for ( int i = 0; i < 2; i++ )
                {
                    try
                    {
                        transaction = session.BeginTransaction();
                        break;
                    }
                    catch ( Exception ex )
                    {
                        log.Error( ex.Message );
                        MainForm.Instance.yhdistetaanUudelleen();
                    }
                }

                IDbCommand c = session.Connection.CreateCommand();
                c.CommandText = "SELECT asiakas_id, COUNT(kaynti_id) AS kaynnit_kpl FROM kaynnit WHERE poistettu != 1 GROUP BY asiakas_id";

                dr = c.ExecuteReader();
                while(dr.Read()) {
                    rivit.Add(new LaskutettuVaraus(dr.GetValue(0),dr.GetValue(1),0));
                }
                dr.Close();

                transaction.Commit();
            }
            catch ( Exception e )
            {
                ServiceFactory.ResetSession();
                throw e;
            }
            finally
            {
                ServiceFactory.CloseSession();
            }

            return rivit;
        }

		/// <summary>
		/// Counts, per customer, non-deleted billing events whose lasku_id is 0. Customers with no
		/// such events get no row.
		/// </summary>
		public List<LaskutettuVaraus> haeLaskuttamattomienTapahtumienMaara()
		{
			ISession session = null;
			ITransaction transaction = null;
			IDataReader dr = null;

			List<LaskutettuVaraus> rivit = new List<LaskutettuVaraus>();

			try
			{
				session = ServiceFactory.Session;

				for ( int i = 0; i < 2; i++ )
				{
					try
					{
						transaction = session.BeginTransaction();
						break;
					}
					catch ( Exception ex )
					{
						log.Error( ex.Message );
						MainForm.Instance.yhdistetaanUudelleen();
					}
				}

				IDbCommand c = session.Connection.CreateCommand();
				c.CommandText = "SELECT asiakas_id, COUNT(laskutapahtuma_id) AS tapahtumat_kpl FROM laskutapahtumat WHERE poistettu != 1 AND lasku_id = 0 GROUP BY asiakas_id";

				dr = c.ExecuteReader();
				while(dr.Read()) {
					rivit.Add(new LaskutettuVaraus(dr.GetValue(0),dr.GetValue(1),0));
				}
				dr.Close();

				transaction.Commit();
			}
			catch ( Exception e )
			{
				ServiceFactory.ResetSession();
				throw e;
			}
			finally
			{
				ServiceFactory.CloseSession();
			}

			return rivit;
		}

        /// <summary>
        /// Loads customers by a list of ids that are written directly into an HQL IN clause.
        /// </summary>
        public List<Asiakas> haeAsiakkaatIdNumeroilla(int[] idt)
        {
            ISession session = null;
            ITransaction transaction = null;
			IList ilist = null;
			List<Asiakas> asiakkaat = new List<Asiakas>();

			// The early return is needed because with no ids the Substring below would strip the
			// "(" and leave an invalid query.
			if (idt.Length == 0)
				return asiakkaat;

            string hqlStr = "from asiakashallinta.Asiakas as asiakas where asiakas.Asiakas_id IN (";

            foreach (int asiakas_id in idt)
            {
                hqlStr += asiakas_id + ",";
            }

            // Drops the trailing comma. For ids [4, 9], "IN (4,9," becomes "IN (4,9" and then ")"
            // closes the list.
            hqlStr = hqlStr.Substring(0, hqlStr.Length - 1);

            hqlStr += ")";

            try
            {
                session = ServiceFactory.Session;

                for ( int i = 0; i < 2; i++ )
                {
                    try
                    {
                        transaction = session.BeginTransaction();
                        break;
                    }
                    catch ( Exception ex )
                    {
                        log.Error( ex.Message );
                        MainForm.Instance.yhdistetaanUudelleen();
                    }
                }

                ilist = session.CreateQuery(hqlStr).List();

                transaction.Commit();
            }
            catch ( Exception e )
            {
                ServiceFactory.ResetSession();
                throw e;
            }
            finally
            {
                ServiceFactory.CloseSession();
            }

            foreach (Asiakas asiakas in ilist)
            {
                asiakkaat.Add(asiakas);
            }

            return asiakkaat;
        }

    }
}
