/*
 * Stores objects of any Tietotyyppi type in the table that the type's annaTaulu describes, using a
 * TableGateway per call and converting rows with annaDataRow and lueDataRow. New objects get
 * negative local ids from a counter shared by all instances for the same T, plus a timestamp from
 * ServiceFactory.CurrentTime. Each constructor call resets that counter to just below the smallest
 * key in the table. tyhjennaPuskuri deletes negative-id rows and far-future rows, then resets the
 * counter.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data;
using System.Data.SQLite;

namespace asiakashallinta
{
    public class GeneerinenLokaaliDAO<T> : IGeneerinenDAO<T> where T : Tietotyyppi, new()
    {
        /// <summary>
        /// Because this field is static in a generic class, each closed type has its own counter;
        /// it holds the next local id to hand out.
        /// </summary>
        private static int lokaali_index = -2;

        public GeneerinenLokaaliDAO()
        {
            T olio = new T();
            DataTable dTaulu = olio.annaTaulu();
            TableGateway dtsql = new TableGateway(dTaulu.TableName);
            object result = dtsql.GetMin(dTaulu.PrimaryKey[0].ColumnName);

            if (result == null) 
            {
                lokaali_index = -1;
            }
            else
            {
                lokaali_index = Convert.ToInt32(result.ToString());
            }

            // Examples: a null minimum gives -1 and then -2; a smallest key of 12 gives -1 and
            // then -2; a smallest key of -5 gives -6. The counter therefore starts below every key
            // present.
            if (lokaali_index >= 0) lokaali_index = -1;
            --lokaali_index;
        }

        public int tallenna(T olio)
        {
            int retVal = -1;
            // Ids of 0 or less are replaced, and the counter moves down after each use, so -6, -7
            // and so on are issued in turn.
            if (olio.annaId() <= 0)
            {
                olio.asetaId(lokaali_index);
                olio.asetaAikatunniste(ServiceFactory.CurrentTime);
                --lokaali_index;
            }
            try
            {
                T tempObj = new T();
                TableGateway dtsql = new TableGateway( tempObj.annaTaulu().TableName );
                retVal = dtsql.Insert(olio.annaDataRow());
            }
            catch (Exception e)
            {
                throw e;
            }
            return retVal;
        }

        public void tallenna(List<T> oliot)
        {

            try
            {
                T tempObj0 = new T();
                DataTable dtaulu = tempObj0.annaTaulu();
                TableGateway dtsql = new TableGateway( dtaulu.TableName);

                foreach (T olio in oliot)
                {
                    // Only negative ids are replaced here, so an object with id 0 keeps it, unlike
                    // in the single-object save.
                    if (olio.annaId() < 0)
                    {
                        olio.asetaId(lokaali_index);
                        olio.asetaAikatunniste(ServiceFactory.CurrentTime);
                        --lokaali_index;
                    }

                    DataRow rivi = olio.annaDataRow(dtaulu);
                    // All rows go into one DataTable and are written by a single InsertRows call.
                    dtaulu.Rows.Add(rivi);
                }
                dtsql.InsertRows(dtaulu);
            }
            catch (Exception e)
            {
                throw e;
            }
        }

        public void paivita(T olio)
        {
            // The timestamp is refreshed unless a synchronization is running while
            // Settings.DatabaseThread is false; in that case the incoming value is kept.
            if (!ServiceFactory.IsSynchronizing || Settings.DatabaseThread)
            {
                olio.asetaAikatunniste(ServiceFactory.CurrentTime);
            }

            try
            {
                T tempObj0 = new T();
                DataTable dtaulu = tempObj0.annaTaulu();
                TableGateway dtsql = new TableGateway(dtaulu.TableName);

                DataRow rivi = dtaulu.NewRow();
                // A new row of dtaulu receives the object's values through ItemArray, so the table
                // passed to UpdateRows holds exactly this one row.
                rivi.ItemArray = olio.annaDataRow().ItemArray;
                
                dtaulu.Rows.Add(rivi);
                dtsql.UpdateRows(dtaulu);
            }
            catch (Exception e)
            {
                throw e;
            }
        }

        public List<T> annaKaikki()
        {
            List<T> oliot = new List<T>();
            try
            {
                T tOlio = new T();
                TableGateway dtsql = new TableGateway( tOlio.annaTaulu().TableName );
                DataTable dtaulu = dtsql.SelectAll();
                foreach (DataRow rivi in dtaulu.Rows)
                {
                    T olio = new T();
                    olio.lueDataRow(rivi);
                    oliot.Add(olio);
                }
            }
            catch (Exception e)
            {
                throw e;
            }
            return oliot;
        }

        public List<T> haeUudemmat(DateTime timestamp)
        {
            List<T> retVal = new List<T>();
            try
            {
                T outsOlio = new T();
                TableGateway dtsql = new TableGateway(outsOlio.annaTaulu().TableName);
                DataTable dtaulu = dtsql.SelectModifiedSince(timestamp);
                foreach (DataRow rivi in dtaulu.Rows)
                {
                    T olio = new T();
                    olio.lueDataRow(rivi);
                    retVal.Add(olio);
                }
            }
            catch (Exception e)
            {
                throw e;
            }
            return retVal;
        }

        public T annaIdlla(int id)
        {
            TableGateway dtsql;
            DataTable dtaulu;
            try
            {
                T dummy = new T();
                dtsql = new TableGateway(dummy.annaTaulu().TableName);
                dtaulu = dtsql.FindById(id);
                // Only the first returned row is read; with no rows the method falls through to
                // default(T).
                if ( dtaulu.Rows.Count > 0 )
                {
                    T retOlio = new T();
                    retOlio.lueDataRow(dtaulu.Rows[0]);
                    return retOlio;
                }
            }
            catch (Exception e)
            {
                throw e;
            }
            return default(T);
        }

        /*
         * Delete temp values from the table
         */
        public bool tyhjennaPuskuri()
        {
            try
            {
                T obj0 = new T();
                DataTable dtaulu = obj0.annaTaulu();
                /////////////////////////////////////////////////////////
                // Poistetaan löysät syöpäläiset suoraan tietokannasta //
                /////////////////////////////////////////////////////////
                TableGateway dtsql = new TableGateway( dtaulu.TableName );
                // Removes rows with a negative primary key and rows whose timestamp date compares
                // above the text '3000-00-00'.
                dtsql.RunStatement("DELETE from " + dtaulu.TableName + " WHERE ( (" + dtaulu.PrimaryKey[0].ColumnName + " < 0) or (date(" + (new T()).annaAikatunnisteSarakkeenNimi() + ") > '3000-00-00') );");

                // -2 is what the constructor yields for a table with no negative keys, which is
                // the case after the delete.
                lokaali_index = -2;
            }
            catch (Exception e)
            {
                throw e;
            }
            return true;
        }

        public DateTime annaUusimmanTimeStamp()
        {
            TableGateway dtsql;
            T outsOlio = new T();
            dtsql = new TableGateway(outsOlio.annaTaulu().TableName);
            try
            {
                return Convert.ToDateTime(dtsql.GetMax(new T().annaAikatunnisteSarakkeenNimi()));
            }
            catch (Exception)
            {
                // Any failure, including a value that Convert.ToDateTime rejects, returns this
                // fixed early DateTime instead of throwing.
                DateTime retVal = new DateTime(1000, 1, 1);
                return retVal;
            }
        }
    }
}
