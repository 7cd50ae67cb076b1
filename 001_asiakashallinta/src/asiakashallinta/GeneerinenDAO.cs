/*
 * Reads and writes one record type through NHibernate and mirrors writes into a local store
 * through GeneerinenLokaaliDAO. Every method follows the same pattern: it takes the shared
 * ServiceFactory session, tries to begin a transaction, does the work and commits. On any
 * exception it rolls back, resets the session and rethrows. Updates also stamp the row's
 * aikatunniste column with the database time, and haeUudemmat compares that column to find changed
 * rows.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;
using asiakashallinta;
using log4net;
using MySql.Data.MySqlClient;
using NHibernate;
using NHibernate.Type;

namespace asiakashallinta
{
	/// <summary>
	/// Remote ORM access for one record type. Each call takes the shared session, tries twice to
	/// open a transaction, commits, and always ends the session through ServiceFactory.CloseSession in
	/// finally.
	/// </summary>
	public class GeneerinenDAO<T> : IGeneerinenDAO<T> where T : Tietotyyppi, new() 
	{
		/// <summary>
		/// The logger is named after the record type, so errors show which entity failed.
		/// </summary>
		private static ILog log = LogManager.GetLogger(typeof(T));

		public int tallenna(T olio)
		{
			ISession sess = null;
			ITransaction tx = null;
			int id = -1;

			try 
			{
				sess = ServiceFactory.Session;

				// A failed BeginTransaction is logged and the main form is asked to reconnect
				// before the single retry; a second failure is only logged.
				for (int i = 0; i < 2; i++) 
				{
					try 
					{
						tx = sess.BeginTransaction ();
						break;
					}
					catch (Exception e) 
					{
						log.Error (e.Message);
						MainForm.Instance.yhdistetaanUudelleen ();
					}
				}

				// Save inserts the object and returns its generated identifier, cast here to int.
				id = (int)sess.Save(olio);

				tx.Commit();
			} 
			catch (Exception e) 
			{
				if (tx != null)
					tx.Rollback ();
				ServiceFactory.ResetSession ();
				
				throw e;
			} 
			finally 
			{
				ServiceFactory.CloseSession ();

				// This runs even when the remote save failed, so the object then gets id -1 before
				// it is written to the local store.
				olio.asetaId(id);

				GeneerinenLokaaliDAO<T> genLokDao = new GeneerinenLokaaliDAO<T> ();
				genLokDao.tallenna (olio);
			}

			return id;
		}

		public void tallenna(List<T> oliot)
		{
			tallennaLista (oliot, true);
		}

		/// <summary>
		/// Objects with id 0 or below are inserted and receive their generated id; all others are
		/// updated and timestamped. For objects with ids 0 and 7, the returned list holds the new
		/// key followed by 7. The local copy is written only after the commit, and only when
		/// tallennaLokaaliin is true.
		/// </summary>
		public List<int> tallennaLista(List<T> oliot, bool tallennaLokaaliin)
		{
			ISession sess = null;
			ITransaction tx = null;
			List<int> ids = new List<int> ();

			try 
			{
				sess = ServiceFactory.Session;

				for (int i = 0; i < 2; i++) 
				{
					try 
					{
						tx = sess.BeginTransaction ();
						break;
					}
					catch (Exception e) 
					{
						log.Error (e.Message);
						MainForm.Instance.yhdistetaanUudelleen ();
					}
				}

				foreach (T olio in oliot) 
				{
					if(olio.annaId() <= 0)
					{
						olio.asetaId((int)sess.Save(olio));
					}
					else
					{
						sess.Update(olio);

						IDbCommand cmd = sess.Connection.CreateCommand();
						cmd.CommandText = teeAikatunnisteUpdateString(olio.annaId());
						cmd.ExecuteNonQuery();
					}
					ids.Add(olio.annaId());
				}
				tx.Commit();
				
				if(tallennaLokaaliin) 
				{
					GeneerinenLokaaliDAO<T> genLokDao = new GeneerinenLokaaliDAO<T> ();
					genLokDao.tallenna (oliot);
				}				
			} 
			catch (Exception e) 
			{
				if (tx != null)
					tx.Rollback ();
				ServiceFactory.ResetSession ();
				
				throw e;
			} 
			finally 
			{
				ServiceFactory.CloseSession ();
			}

			return ids;
		}

		public void paivita(T olio)
		{
			ISession sess = null;
			ITransaction tx = null;

			try 
			{
				sess = ServiceFactory.Session;

				for (int i = 0; i < 2; i++) 
				{
					try 
					{
						tx = sess.BeginTransaction ();
						break;
					}
					catch (Exception e) 
					{
						log.Error (e.Message);
						MainForm.Instance.yhdistetaanUudelleen ();
					}
				}

				sess.Update(olio);

				// Marks the row as changed by setting aikatunniste to the database's NOW(), so
				// haeUudemmat picks it up.
				IDbCommand cmd = sess.Connection.CreateCommand();
				cmd.CommandText = teeAikatunnisteUpdateString(olio.annaId());
				cmd.ExecuteNonQuery();

				tx.Commit();
			} 
			catch (Exception e) 
			{
				if (tx != null)
					tx.Rollback ();
				ServiceFactory.ResetSession ();
				throw e;
			} 
			finally 
			{
				ServiceFactory.CloseSession ();

				// The local copy is updated in finally, so it runs whether or not the remote
				// update succeeded.
				GeneerinenLokaaliDAO<T> genLokDao = new GeneerinenLokaaliDAO<T> ();
				genLokDao.paivita (olio);
			}
		}
		
		public List<T> annaKaikki()
		{
			List<T> taulu = new List<T>();
			ISession sess = null;
			ITransaction tx = null;
			System.Collections.IList result;
			try
			{
				sess = ServiceFactory.Session;

				for (int i = 0; i < 2; i++) 
				{
					try 
					{
						tx = sess.BeginTransaction ();
						break;
					}
					catch (Exception e) 
					{
						log.Error (e.Message);
						MainForm.Instance.yhdistetaanUudelleen ();
					}
				}

				// The HQL entity name is the full type name of T.
				result = sess.CreateQuery("from " + typeof(T).ToString() + " as olio").List();
				tx.Commit();
			}
			catch(Exception e)
			{
				if (tx != null)
					tx.Rollback ();
				ServiceFactory.ResetSession ();
				throw e;
			}
			finally
			{
				ServiceFactory.CloseSession ();
			}

			foreach(T olio in result)
			{
				taulu.Add(olio);
			}
			return taulu;
		}

		/**
		 * Haetaan kaikki uudemmat rivit kuin parametrina saatu timestamp
		 */
		public List<T> haeUudemmat(DateTime timestamp)
		{
			List<T> taulu = new List<T>();
			ISession sess = null;
			ITransaction tx = null;
			System.Collections.IList result;

			try 
			{
				sess = ServiceFactory.Session;

				for (int i = 0; i < 2; i++) 
				{
					try 
					{
						tx = sess.BeginTransaction ();
						break;
					}
					catch (Exception e) 
					{
						log.Error (e.Message);
						MainForm.Instance.yhdistetaanUudelleen ();
					}
				}

				// The timestamp column name comes from a fresh T instance. The comparison is
				// strict, so rows stamped exactly at the given timestamp are left out.
				result = sess.CreateQuery("from " + typeof(T).ToString() + " as olio where olio." + new T().annaAikatunnisteSarakkeenNimi() + " > ?")
					.SetParameter(0, timestamp, NHibernateUtil.DateTime).List();
				tx.Commit();
			} 
			catch (Exception e) 
			{
				if (tx != null)
					tx.Rollback ();
				ServiceFactory.ResetSession ();
				throw e;
			} 
			finally 
			{
				ServiceFactory.CloseSession ();
			}

			foreach(T olio in result)
			{
				taulu.Add(olio);
			}
			return taulu;
		}

		public T annaIdlla(int id)
		{
			ISession sess = null;
			ITransaction tx = null;
			T olio;			
			try
			{
				sess = ServiceFactory.Session;

				for (int i = 0; i < 2; i++) 
				{
					try 
					{
						tx = sess.BeginTransaction ();
						break;
					}
					catch (Exception e) 
					{
						log.Error (e.Message);
						MainForm.Instance.yhdistetaanUudelleen ();
					}
				}

				// Get returns null when no row has this id.
				olio = (T)sess.Get(typeof(T), id); 

				tx.Commit();
			}
			catch(Exception e)
			{
				if (tx != null)
					tx.Rollback ();
				ServiceFactory.ResetSession ();
				throw e;
			}
			finally
			{
				ServiceFactory.CloseSession ();
			}
			return olio;
		}

		/// <summary>
		/// Builds raw MySQL for the timestamp update from T's table name and its first primary key
		/// column; for id 5 the string ends with WHERE `key` =5;.
		/// </summary>
		private String teeAikatunnisteUpdateString(int id) 
		{
			return " UPDATE `" +
				new T ().annaTaulu ().TableName +
				"` SET `aikatunniste` = NOW( ) WHERE `" +
				new T ().annaTaulu ().PrimaryKey [0].ColumnName +
				"` =" + id + ";";
		}
	}
}
