/*
 * Gives access to Arvio records. Saving, updating, listing all records and fetching records newer
 * than a timestamp are passed straight to a shared generic DAO. Fetching one customer's records
 * runs its own query, using the same session, transaction-retry and cleanup pattern as the generic
 * DAO.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using log4net;
using NHibernate.Type;
using asiakashallinta;

using NHibernate;

public class ArvioDao : EvaluationDao {
	private static ILog log = LogManager.GetLogger(typeof(ArvioDao));
	private GeneerinenDAO<Arvio> genDao = new GeneerinenDAO<Arvio>();

	/**
	 * Lisää arvio
	 * 
	 * @param asiakashallinta.Arvio arvio
	 */
	public int tallenna(Arvio arvio) {
		return genDao.tallenna(arvio);
	}

	public void tallenna(List<Arvio> arviot) {
		genDao.tallenna(arviot);
	}

	public void paivita(Arvio arvio) {		
		genDao.paivita(arvio);
	}

	public List<Arvio> annaKaikki() {
		return genDao.annaKaikki();
	}

	public List<Arvio> haeUudemmat(DateTime timestamp) {
		return genDao.haeUudemmat(timestamp);
	}

	public List<Arvio> haeAsiakkaanArviot(int asiakas_id) {
		List<Arvio> arviot = new List<Arvio>();

		ISession sess = null;
		ITransaction tx = null;
		System.Collections.IList result;
		try {
			sess = ServiceFactory.Session;

			// Opening the transaction is tried at most twice, and the main form is asked to
			// reconnect after a failure.
			for (int i = 0; i < 2; i++) {
				try {
					tx = sess.BeginTransaction();
					break;
				} catch (Exception e) {
					log.Error(e.Message);
					MainForm.Instance.yhdistetaanUudelleen();
				}
			}

			// Only rows whose Poistettu flag is 0 and whose Asiakas_id matches are returned; the
			// id is bound as a positional Int32 parameter.
			result = sess.CreateQuery("from asiakashallinta.Arvio as arvio where arvio.Poistettu = 0 AND arvio.Asiakas_id = ?")
				.SetParameter(0, asiakas_id, NHibernateUtil.Int32).List();
			tx.Commit();
		} catch (Exception e) {
			if (tx != null)
				tx.Rollback();
			ServiceFactory.ResetSession();
			throw e;
		} finally {
			ServiceFactory.CloseSession();
		}

		// Results are copied into a typed list after the session has been closed.
		foreach (Arvio arvio in result) {
			arviot.Add(arvio);
		}
		
		return arviot;
	}
}
