/*
 * Gives access to one SQLite database file through a single static connection, with each instance
 * bound to one table whose schema comes from a registered DataTable template. The static
 * constructor registers the templates. It then either creates the file with every table, or checks
 * an existing file and creates any missing tables. Instance methods build SQL text from the
 * template's columns and first primary key column, and pair each varaaYhteys with a
 * ReleaseConnection so one busy flag serializes use of the connection. Insert and Update can also
 * run inside a caller's transaction, which is how InsertRows and UpdateRows commit a whole
 * DataTable at once.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Data.SQLite;
using System.Data;
using System.IO;
using log4net;
using asiakashallinta;

public class TableGateway
{
    /// <summary>
    /// Assigned in the static constructor before any table is created, so varaaYhteys can
    /// dereference it from the first call on.
    /// </summary>
    private static SQLiteConnection sqlite_conn = null;
    /// <summary>
    /// Schema templates in registration order; TaulunLuontiTarkistus indexes its exist array by
    /// this order, and EtsiTaulu clones instance schemas from here.
    /// </summary>
    public static IList<DataTable> DataTables = new List<DataTable>();
    /// <summary>
    /// Set by varaaYhteys and cleared by ReleaseConnection; every path that takes the connection
    /// has to clear it again, or the next varaaYhteys keeps sleeping in its loop.
    /// </summary>
    private static volatile bool yhteysKaytossa = false;
    private static log4net.ILog log = log4net.LogManager.GetLogger(typeof(TableGateway));

    /// <summary>
    /// Clone of the matching template, without rows; stays null when the constructor finds no
    /// template of that name.
    /// </summary>
    private DataTable table;
    /// <summary>
    /// Highest primary key known to this instance, seeded from the database by EtsiSuurinID; Insert
    /// raises it to hand out ids for rows that carry no integer key.
    /// </summary>
    private int max_id;

    #region Staattinen alustus
    /// <summary>
    /// Runs once, before the first use of any TableGateway member, so the tables exist before any
    /// instance is built.
    /// </summary>
    static TableGateway()
    {
        // Set before the templates and the connection are prepared, so it is already true if the
        // setup below throws.
        MainForm.DatabaseInitialized = true;
        // The order of these calls fixes the order in which tables are created and probed.
        DataTables.Add(Asiakas.tableTyyppi());
        DataTables.Add(Kaynti.tableTyyppi());
        DataTables.Add(Palvelu.tableTyyppi());
        DataTables.Add(Tyontekija.tableTyyppi());
        DataTables.Add(Aukiolo.tableTyyppi());
        DataTables.Add(Poissaolo.tableTyyppi());
        DataTables.Add(Toimipiste.tableTyyppi());
        DataTables.Add(Varaus.tableTyyppi());
        DataTables.Add(Tuote.tableTyyppi());
        DataTables.Add(Varasto.tableTyyppi());
        DataTables.Add(Varastotapahtuma.tableTyyppi());
        DataTables.Add(Asiakasryhma.tableTyyppi());
        DataTables.Add(Arvio.tableTyyppi());
        DataTables.Add(Lausunto.tableTyyppi());
        DataTables.Add(Lasku.tableTyyppi());
        DataTables.Add(Laskutapahtuma.tableTyyppi());
        DataTables.Add(Palvelutyyppi.tableTyyppi());
        DataTables.Add(Lisapalvelu.tableTyyppi());
        DataTables.Add(Toimenpide.tableTyyppi());
        DataTables.Add(PalvelunToimenpide.tableTyyppi());
        DataTables.Add(LahetteenToimenpide.tableTyyppi());
        DataTables.Add(Tyoryhma.tableTyyppi());
        DataTables.Add(Tyovuorolista.tableTyyppi());
        DataTables.Add(Tyovuorovaihtoehto.tableTyyppi());
        DataTables.Add(Lahete.tableTyyppi());
        DataTables.Add(Laakari.tableTyyppi());
        DataTables.Add(Suorakorvaus.tableTyyppi());
        DataTables.Add(SuorakorvausRivi.tableTyyppi());
        DataTables.Add(Maksusuoritus.tableTyyppi());
        DataTables.Add(Maksuhuomautus.tableTyyppi());
        DataTables.Add(MuistionRivi.tableTyyppi());
        DataTables.Add(MuistionSarake.tableTyyppi());
        DataTables.Add(MuistionSolu.tableTyyppi());

        try
        {
            // New=True is used only when the file is missing, and then every registered table is
            // created; otherwise only tables that fail the probe in TaulunLuontiTarkistus are
            // created.
            if (sqlite_conn == null)
            {
                if (!File.Exists("database.db"))
                {
                    sqlite_conn = new SQLiteConnection("Data Source=database.db;Version=3;New=True;UTF8Encoding=True;UTF16Encoding=False;Compress=True");
                    
                    // alkutiedosto puuttuu, luodaan uusi
                    foreach (DataTable table in TableGateway.DataTables)
                    {
                        // Each table gets its own transaction inside TeeTauluKantaan, so a table
                        // that fails to be created does not stop the rest of the loop.
                        TeeTauluKantaan(table);
                    }

                }
                else
                {
                    sqlite_conn = new SQLiteConnection("Data Source=database.db;Version=3;New=False;UTF8Encoding=True;UTF16Encoding=False;Compress=True");
                    TaulunLuontiTarkistus();
                }
            }
        }
        catch (Exception ex)
        {
            // An exception leaving a static constructor reaches callers as a
            // TypeInitializationException, and the type stays unusable for the rest of the
            // process.
            throw ex;
        }
    }
    #endregion

    #region Instance Metodit
    /// <summary>
    /// Used verbatim in the SQL of most methods, while EtsiTaulu matches the name
    /// case-insensitively; the search, insert and count methods use table.TableName instead.
    /// </summary>
    string tablename = "";
    
    /// <summary>
    /// Alustaa annetun tietokantataulun käsittelyn
    /// </summary>
    /// <param name="tabnam">Tietokantataulun nimi</param>
    public TableGateway(string tabnam)
    {
        tablename = tabnam;
        
        // EtsiTaulu returns a clone, so changes to this instance's schema never reach the shared
        // templates.
        table = EtsiTaulu(tablename);
        if (table == null)
        {
            // The instance is left with a null table and max_id 0; methods that read the template
            // schema will then fail.
            log.Error("Taulua nimellä " + tablename + " ei löytynyt!");
            return;
        }
        // Queries the database, so building a gateway briefly takes the shared connection.
        EtsiSuurinID();
    }

    /// <summary>
    /// Hakee yhden rivin tietokannasta
    /// </summary>
    /// <param name="id">Hakuperuste, yleensä rivin Id</param>
    /// <returns>Haettu rivi</returns>
    public DataTable FindById(int id)
    {

        string s;
        // The key column is the first PrimaryKey column of the template, and the id goes in
        // unquoted; for id 5 and key column k this gives "SELECT * FROM t WHERE k=5;".
        s = "SELECT * FROM " + tablename + " WHERE " + table.PrimaryKey.GetValue(0).ToString() +"="  + id.ToString() + ";";
        return this.Query(s);
    }


    /// <summary>
    /// Hakee yhden rivin tietokannasta
    /// </summary>
    /// <param name="wherelause">Hakuperuste, where-lause ilman "WHERE"-sanaa</param>
    /// <returns>Haettu rivi</returns>
    public DataTable FindWhere(string wherelause)
    {
        string sql;
        sql = "SELECT * FROM " + tablename + " WHERE ";

        
       
        // The condition is appended as given, so it has to be valid SQL with no WHERE keyword and
        // no semicolon of its own.
        return this.Query(sql+wherelause+ ";");
    }
   

    /// <summary>
    /// Hakee kaikki rivit tietokannasta
    /// </summary>
    /// <returns>Haettu taulu</returns>
    public DataTable SelectAll()
    {
        return this.Query("SELECT * FROM " + tablename + ";");
    }



    /// <summary>
    /// Poistaa kaikki rivit taulusta
    /// </summary>
    public void DeleteAll()
    {

        // Goes through RunStatement, so an error is turned into a false result that is not passed
        // on; max_id keeps its previous value.
        this.RunStatement("DELETE from " + tablename+";");
    }

    /// <summary>
    /// Poistaa valitut rivit taulusta
    /// </summary>
    /// <param name="wherelause">Ehto, jolla tiedot poistetaan, lausuman alkuun ei lisätä avainsanaa "WHERE"</param>
    public void Delete(string wherelause)
    {
        // Taken before the try, and released in both the catch and the normal path, so the flag is
        // cleared whether the delete succeeds or throws.
        varaaYhteys();
        try
        {
            using (var transaction = sqlite_conn.BeginTransaction())
            {
                using (var command = sqlite_conn.CreateCommand())
                {
                    command.Transaction = transaction;
                    command.CommandText = "DELETE FROM " + tablename + " WHERE " + wherelause + ";";
                    command.ExecuteNonQuery();
                }
                transaction.Commit();
            }
        }
        catch (Exception ex)
        {
            ReleaseConnection();
            throw ex;
        }
        ReleaseConnection();
        // Called only after the release because GetMax takes the connection itself and would
        // otherwise wait on the busy flag indefinitely.
        EtsiSuurinID();

    }

    /// <summary>
    /// Palauttaa rivit, joiden aikatunniste on annettua uudempi. Palauttaa kaikki rivit (myös poistetut)
    /// </summary>
    /// <param name="timestamp">Hakupäivämäärä</param>
    /// <returns>Haetut rivit</returns>
    public DataTable SelectModifiedSince(DateTime timestamp)
    {
        string sql;
        // The "s" format gives sortable text (yyyy-MM-ddTHH:mm:ss), and Insert and Update store
        // dates in the same form, so a plain string comparison orders them by time.
        sql = "SELECT * FROM " + tablename + " WHERE aikatunniste > '" + timestamp.ToString("s") + "'";
        return this.Query(sql);
    }
    /// <summary>
    /// Palauttaa annettua uudemmat rivit sekä paikallisella aikatunnisteella merkityt rivit. Palauttaa kaikki rivit (myös poistetut)
    /// </summary>
    /// <param name="timestamp">Hakupäivämäärä</param>
    /// <returns>Haetut rivit</returns>
    public DataTable HaeUudemmatTaiLokaalillaTimestampilla(DateTime timestamp)
    {
        string sql;

        sql = "SELECT * FROM " + tablename + " WHERE aikatunniste > '" + timestamp.ToString("s") + "'";
        // Also returns rows whose stamp equals ServiceFactory.CurrentTime formatted the same way,
        // even when that is not newer than the given timestamp.
        sql += " OR aikatunniste = '"+ServiceFactory.CurrentTime.ToString("s")+"'";
        return this.Query(sql);
    }




    /// <summary>
    /// Hakee rivit, joiden tekstisarakkeista löytyy jokin hakusanoista
    /// </summary>
    /// <param name="sanat">Hakusanat joita haetaan</param>
    /// <returns>Haettu taulu</returns>
    public DataTable SearchAnyWord(string[] sanat)
    {
        var sql = new StringBuilder();

        // Each word becomes one SELECT that ORs a LIKE test over every String column; for words a
        // and b and string columns c1, c2 the text reads "SELECT * from T WHERE (c1 like '%a%') OR
        // (c2 like '%a%') UNION SELECT * from T WHERE (c1 like '%b%') OR (c2 like '%b%');".
        for (int i = 0; i < sanat.Length; i++)
        {
            if (i > 0)
            {

                // UNION also drops duplicate rows, so a row matching several words is returned
                // once.
                sql.Append("UNION ");
            }
            sql.Append("SELECT * from " + table.TableName + " WHERE ");

            for (int j = 0; j < table.Columns.Count; j++)
            {
                if (table.Columns[j].DataType == Type.GetType("System.String"))
                {
                    // Single quotes in a word are doubled so they stay inside the SQL string
                    // literal.
                    sql.Append("(" + table.Columns[j].Caption + " like '%" + sanat[i].Replace("'", "''") + "%') OR ");
                }
            }
            // Removes the last "OR" and leaves its trailing space, which separates this SELECT
            // from the next UNION.
            sql.Remove(sql.Length - 3, 3);
        }
        // Drops the final trailing space before adding the semicolon; an empty word array leaves
        // the builder empty, and this Remove then throws ArgumentOutOfRangeException.
        sql.Remove(sql.Length - 1, 1);
        sql.Append(";");

        return this.Query(sql.ToString());
    }
    /// <summary>
    /// Hakee rivit, joiden tekstisarakkeista löytyvät kaikki hakusanat
    /// </summary>
    /// <param name="sanat">Hakusanat joita haetaan</param>
    /// <returns>Haettu taulu</returns>
    public DataTable SearchAllWords(string[] sanat)
    {
        var sql = new StringBuilder();

        for (int i = 0; i < sanat.Length; i++)
        {
            if (i > 0)
            {

                // INTERSECT keeps only rows that match every word, each in at least one String
                // column.
                sql.Append("INTERSECT ");
            }
            sql.Append("SELECT * from " + table.TableName + " WHERE ");

            for (int j = 0; j < table.Columns.Count; j++)
            {
                if (table.Columns[j].DataType == Type.GetType("System.String"))
                {
                    sql.Append("(" + table.Columns[j].Caption + " like '%" + sanat[i].Replace("'", "''") + "%') OR ");
                }
            }
            sql.Remove(sql.Length - 3, 3);
        }
        sql.Remove(sql.Length - 1, 1);
        sql.Append(";");

        return this.Query(sql.ToString());
    }

 
    
    /// <summary>
    /// Suorittaa annetun lauseen tietokannassa
    /// </summary>
    /// <param name="query">Suoritettava lause</param>
    /// <returns>Onnistuiko?</returns>
    public bool RunStatement(string query)
    {
        try
        {
            // Taken inside the try so that a failing Open still passes through the catch, which
            // clears the flag.
            varaaYhteys();

            using (var transaction = sqlite_conn.BeginTransaction())
            {
                using (var command = sqlite_conn.CreateCommand())
                {
                    command.Transaction = transaction;
                    command.CommandText = query;
                    command.ExecuteNonQuery();
                }
                transaction.Commit();
            }
        }
        catch (Exception)
        {
            ReleaseConnection();
            // Any error, including a failing commit, becomes false and the exception itself is
            // discarded.
            return false;
        }

        ReleaseConnection();

        return true;
    }

    /// <summary>
    /// Päivittää riviä tietokantaan, päivitettävä rivi liitetään tietokantariviin DataRow row; rowin primääriavaimen
    /// perusteella, jos primääriavainta ei löydy ei tietokantaa päivitetä. Jos primääriavain on int:in 
    /// perusteella laitetaan tieto tietokantaan. Palauttaa taulun primääriavaimen perusteella
    /// </summary>
    /// <param name="row">Riviä joka päivittää tietokantarivin</param>
    /// <returns>Rivin primääriavain</returns>
    public int Update(DataRow row)
    {
        return Update(row, null);
    }

    // Sisäinen päivitysmetodi
    public int Update(DataRow row, SQLiteTransaction trans)
    {
        int returnPrimaryKeyAs = -1;

        // With a caller's transaction the caller already holds the connection (as UpdateRows
        // does), so taking it again here would wait on the flag indefinitely.
        if (trans == null)
        {
            varaaYhteys();
        }
        StringBuilder sql = new StringBuilder("");
        sql.Append("UPDATE " + tablename + " SET ");

        // Chooses the SQL form by each value's runtime type, not by the column's DataType; a value
        // of any other type is skipped, so that column keeps its stored value. A row {3, "x",
        // DBNull} gives "c0=3,c1='x',c2=''".
        for (int i = 0; i < table.Columns.Count; i++)
        {
            if (row.ItemArray[i].GetType() == Type.GetType("System.String"))
            {
                sql.Append(table.Columns[i].Caption + "='" + row.ItemArray[i].ToString().Replace("'", "''") + "',");
            }
            if (row.ItemArray[i].GetType() == Type.GetType("System.DateTime"))
            {
                sql.Append(table.Columns[i].Caption + "='" + Convert.ToDateTime(row.ItemArray[i].ToString()).ToString("s") + "',");
            }
            if (row.ItemArray[i].GetType() == Type.GetType("System.Int32"))
            {
                sql.Append(table.Columns[i].Caption + "=" + row.ItemArray[i].ToString() + ",");
            }
            if (row.ItemArray[i].GetType() == Type.GetType("System.Double"))
            {
                // ToString follows the current culture, so a decimal comma is replaced; 1.5
                // printed as "1,5" becomes '1.5'.
                sql.Append(table.Columns[i].Caption + "='" + row.ItemArray[i].ToString().Replace(',', '.') + "',");
            }
            if (row.ItemArray[i].GetType() == Type.GetType("System.Boolean"))
            {
                // Booleans are stored as '1' or '0'.
                sql.Append(table.Columns[i].Caption + "='" + Convert.ToInt32(row.ItemArray[i]).ToString() + "',");
            }
            if (row.ItemArray[i].GetType() == Type.GetType("System.DBNull"))
            {
                // DBNull is written as an empty string, not as SQL NULL.
                sql.Append(table.Columns[i].Caption + "='',");
            }
        }
        sql.Remove(sql.Length - 1, 1);
        string primarykeyColumn = table.PrimaryKey.GetValue(0).ToString();
        // Only an Int32 key value is returned; any other key type leaves the result at -1.
        if (row[primarykeyColumn].GetType() == Type.GetType("System.Int32")) returnPrimaryKeyAs = Convert.ToInt32(row[primarykeyColumn]);
        // The key value is quoted, e.g. k='5'; for a column with INTEGER affinity SQLite converts
        // the text to a number before comparing.
        sql.Append(" WHERE " + primarykeyColumn + "='" + row[primarykeyColumn] + "'");

        SQLiteTransaction transaction;

        // A transaction is opened and committed here only when the caller passed none; a caller's
        // transaction is committed by that caller.
        if (trans == null)
            transaction = sqlite_conn.BeginTransaction();
        else
            transaction = trans;

        try
        {
            using (var command = sqlite_conn.CreateCommand())
            {
                command.Transaction = transaction;
                command.CommandText = sql.ToString();
                command.ExecuteNonQuery();
            }

            if (trans == null)
                transaction.Commit();
        }
        catch (Exception)
        {
            // Disposing the uncommitted transaction rolls it back; with a caller's transaction
            // both the rollback and the release are left to the caller before the rethrow.
            if (trans == null)
            {
                transaction.Dispose();
                ReleaseConnection();
            }
            throw;
        }

        if (trans == null)
        {
            ReleaseConnection();
        }
        return returnPrimaryKeyAs;
    }

    /// <summary>
    /// Päivittää useamman rivin tietokantaan, päivitettävät rivit liitetään tietokantariveihin taulun rowin primääriavaimen
    /// perusteella. Jos primääriavain on int:in perusteella laitetaan tieto tietokantaan. Palauttaa taulun primääriavaimen perusteella
    /// </summary>
    /// <param name="taulu">Taulu, joka sisältää muuttuneet rivit</param>
    /// <returns>Rivien primääriavaimet luettelona int:eistä</returns>
    public List<int> UpdateRows(DataTable taulu)
    {
        // Null or empty input returns an empty list without touching the connection.
        if ((taulu == null) || (taulu.Rows.Count <= 0)) return new List<int>();
        varaaYhteys();
        List<int> palautus = new List<int>();

        // All rows share one transaction, so a failing row undoes the earlier ones too; the list
        // holds each row's key in row order, -1 for non-integer keys.
        SQLiteTransaction trans = sqlite_conn.BeginTransaction();
        try
        {
            foreach (DataRow rivi in taulu.Rows)
            {
                palautus.Add(Update(rivi, trans));
            }
            trans.Commit();
        }
        catch (Exception)
        {
            trans.Dispose();
            ReleaseConnection();
            throw;
        }
        ReleaseConnection();
        return palautus;
    }



    /// <summary>
    /// Lisää rivin tietokantaan Merkin perusteella. Jos merkki löytyy tietokannasta käytetään Päivitystä. 
    /// palauttaa lisätyn/päivitetyn rivin merkin
    /// </summary>
    /// <param name="row">Rivi josta tieto otetaan mukaan</param>
    /// <returns>Rivin id/primääriavain</returns>
    public int Insert(DataRow row)
    {
        return Insert(row, null);
    }

    // Sisäinen lisäysmetodi
    public int Insert(DataRow row, SQLiteTransaction trans)
    {
        int returnPrimaryKeyAs = -1;
        bool newID = true;
        string primarykeyColumn = table.PrimaryKey.GetValue(0).ToString();
        // A row with an Int32 key keeps it; any other key value, such as DBNull, marks the row as
        // needing a generated id.
        if (row[primarykeyColumn].GetType() == Type.GetType("System.Int32")) { returnPrimaryKeyAs = Convert.ToInt32(row[primarykeyColumn]); newID = false; }
        
        StringBuilder sql = new StringBuilder("");
        sql.Append("INSERT INTO " + table.TableName + " (");

        // Columns are named from the template and values are read by position from ItemArray, so
        // the row must have the template's column order, as rows from Query or from NewRow on a
        // template clone do.
        for (int i = 0; i < table.Columns.Count; i++)
        {
            sql.Append(table.Columns[i].Caption);
            if (i < table.Columns.Count - 1) sql.Append(",");
        }
        sql.Append(") VALUES (");

        for (int i = 0; i < table.Columns.Count; i++)
        {
            if (row.ItemArray[i].GetType() == Type.GetType("System.String"))
            {
                sql.Append("'" + row.ItemArray[i].ToString().Replace("'", "''") + "'");
            }
            if (row.ItemArray[i].GetType() == Type.GetType("System.DateTime"))
            {
                sql.Append("'" + Convert.ToDateTime(row.ItemArray[i].ToString()).ToString("s") + "'");
            }
            if (row.ItemArray[i].GetType() == Type.GetType("System.Int32"))
            {
                sql.Append(row.ItemArray[i]);
            }
            if (row.ItemArray[i].GetType() == Type.GetType("System.Double"))
            {
                sql.Append("'" + row.ItemArray[i].ToString().Replace(',', '.') + "'");
            }
            if (row.ItemArray[i].GetType() == Type.GetType("System.Boolean"))
            {
                sql.Append("'" + Convert.ToInt32(row.ItemArray[i]).ToString() + "'");
            }
            if (row.ItemArray[i].GetType() == Type.GetType("System.DBNull"))
            {
                sql.Append("''");
            }
            if (i < table.Columns.Count - 1)
                sql.Append(",");
        }
        sql.Append(");");

        // The connection is taken only after the SQL is built, and only when no caller transaction
        // is in use.
        if (trans == null)
        {
            varaaYhteys();
        }
        SQLiteTransaction transaction;

        if (trans == null)
            transaction = sqlite_conn.BeginTransaction();
        else
            transaction = trans;


        
        using (var command = sqlite_conn.CreateCommand())
        {
            command.Transaction = transaction;
            
            command.CommandText = sql.ToString();
            try
            {
                command.ExecuteNonQuery();

                if (trans == null)
                    transaction.Commit();
            }
            catch (SQLiteException sqliteEx)
            {
                if (trans == null)
                {
                    transaction.Dispose();
                    ReleaseConnection();
                }
                // A constraint violation on a row with an integer key is taken to mean the key
                // already exists, and the row is updated instead. Without a caller transaction the
                // connection has already been released, so Update takes it again on its own;
                // max_id is left unchanged on this path.
                if (returnPrimaryKeyAs >= 0 && sqliteEx.ResultCode == SQLiteErrorCode.Constraint)
                {
                    Update(row, trans); // Update
                    return returnPrimaryKeyAs;
                }
                else
                    throw sqliteEx;
            }
        }

        if (trans == null)
        {
            ReleaseConnection();
        }
        // An explicit key above max_id raises it: with max_id 7, inserting key 10 sets max_id to
        // 10 and returns 10.
        if (max_id < returnPrimaryKeyAs)
            max_id = returnPrimaryKeyAs;

        if(newID)
        {
            // A row without an integer key gets the next number: with max_id 7 it becomes 8 and 8
            // is returned.
            if (returnPrimaryKeyAs == -1) max_id = max_id + 1;
            return max_id;
         }
        return returnPrimaryKeyAs;
    }

    /// <summary>
    /// Kertoo montako tietuetta taulussa on. Laskentaan käytetään rivin primääriavainta
    /// </summary>
    /// <returns>Taulun rivien määrä</returns>
    public int CountRows()
    {
        int lkm = 0;
        varaaYhteys();
        try
        {
            SQLiteCommand mycommand = sqlite_conn.CreateCommand();
        
            string primarykeyColumn = table.PrimaryKey.GetValue(0).ToString();
        
            // count() of the key column counts only rows whose key is not NULL.
            mycommand.CommandText = "SELECT count(" + primarykeyColumn + ") as num FROM " + table.TableName + ";";
      
            SQLiteDataReader reader = mycommand.ExecuteReader();
            if (reader.Read())
                lkm = Convert.ToInt32(reader["num"]);
        
            if (!reader.IsClosed)
                reader.Close();
        }
        finally
        {
            // The release sits in finally so the flag is cleared even when the query throws; the
            // exception still reaches the caller.
            ReleaseConnection();
        }
        
        return lkm;

    }

    /// <summary>
    /// Suoritaa tietokantaan syötetyn koodin. Luetaan syötetyt palautuvat rivit taulukkoon ja palautetaan tiedot esitettynä taulukkona
    /// </summary>
    /// <param name="query">Suoritettava lause</param>
    /// <returns>Palautetut rivit</returns>
    public DataTable CustomSql(string query)
    {
        // Shadows the field; the result has no template schema, only unnamed columns that
        // DataColumnCollection names Column1, Column2 and so on.
        DataTable table = new DataTable();
        SQLiteDataReader reader = null;
        varaaYhteys();
        try
        {
            SQLiteCommand mycommand = sqlite_conn.CreateCommand();
            mycommand.CommandText = query;

            reader = mycommand.ExecuteReader();
            for (int i = 0; i < reader.FieldCount; i++)
            {
                table.Columns.Add(new DataColumn());
            }
            while (reader.Read())
            {
                var row = table.NewRow();
                for (var j = 0; j < reader.FieldCount; j++)
                {
                    // Values are copied by position, so the caller has to know the column order of
                    // its own query.
                    row[j] = reader[j];
                }
                table.Rows.Add(row);
            }
            reader.Close();
        }
        catch (Exception ec)
        {
            // Errors are only logged: the caller receives an empty or partly filled table, never
            // an exception from the query.
            log.Error(ec.ToString());
        }

        if(reader != null)
            if (!reader.IsClosed)
                reader.Close();

        ReleaseConnection();

        return table;
    }

    /// <summary>
    /// Lisää tietokantatauluun rivit ja palauttaa niiden id:t listana
    /// </summary>
    /// <param name="taulu">Taulu joka sisältää rivit, jotka syötetään tietokantaan</param>
    /// <returns>Rivien id:t</returns>
    public List<int> InsertRows(DataTable taulu)
    {
        if ((taulu == null) || (taulu.Rows.Count <= 0)) return new List<int>();
        varaaYhteys();
        List<int> palautus = new List<int>();

        SQLiteTransaction trans = sqlite_conn.BeginTransaction();
        foreach (DataRow rivi in taulu.Rows)
        {
            try
            {
                palautus.Add(Insert(rivi, trans));
            }
            catch (Exception)
            {
                trans.Dispose();
                ReleaseConnection();
                throw;
            }
        }
        trans.Commit();
        ReleaseConnection();
        return palautus;
    }

    /// <summary>
    /// Hakee sarakkeen suurimman arvon WHERE lausekkeen perusteella
    /// </summary>
    /// <param name="colname">Sarake, jonka suurin arvo haetaan</param>
    /// <returns>Haettu</returns>
    public object GetMax(string colname)
    {
        return this.GetMax(colname, null);
    }

    /// <summary>
    /// The condition is wrapped in parentheses, so an OR inside it cannot escape the WHERE; without
    /// a condition the whole table is scanned.
    /// </summary>
    public object GetMax(string colname, string WhereLause)
    {
        object palautus = null;
        varaaYhteys();
        SQLiteCommand mycommand = sqlite_conn.CreateCommand();
        SQLiteDataReader reader = null;
        try
        {
            string where="";
            if ((WhereLause == null) || (WhereLause == ""))
                where = ";";
            else
                where = " WHERE (" + WhereLause + ");";
            // Returns the raw database value, e.g. an Int64 for an INTEGER column; callers convert
            // it themselves, as EtsiSuurinID does.
            mycommand.CommandText = "SELECT max(" + colname + ") as maxid FROM " + table.TableName + where;
            reader = mycommand.ExecuteReader();
            if (reader.Read())
                palautus = reader["maxid"];
            reader.Close();
        }
        catch (Exception) { palautus = 0; }

        if (reader != null)
            if (!reader.IsClosed)
                reader.Close();
        ReleaseConnection();
        // max() over an empty table yields DBNull, which passes this null check unchanged;
        // EtsiSuurinID turns that into 0 through its catch.
        if (palautus == null)
            palautus = 0;
        return palautus;
    }
    /// <summary>
    /// Hakee sarakkeen pienimmän arvon WHERE lausekkeen perusteella
    /// </summary>
    /// <param name="colname">Sarake, jonka pienin arvo haetaan</param>
    /// <returns>Haettu</returns>
    public object GetMin(string colname)
    {
        return this.GetMin(colname, null);
    }

    public object GetMin(string colname, string WhereLause)
    {
        object palautus = null;
        varaaYhteys();
        SQLiteCommand mycommand = sqlite_conn.CreateCommand();
        SQLiteDataReader reader = null;
        try
        {
            string where = "";
            if ((WhereLause == null) || (WhereLause == ""))
                where = ";";
            else
                where = " WHERE (" + WhereLause + ");";
            // The alias maxid is reused for the minimum; only the name read back below has to
            // match it.
            mycommand.CommandText = "SELECT min(" + colname + ") as maxid FROM " + table.TableName + where;
            reader = mycommand.ExecuteReader();
            if (reader.Read())
                palautus = reader["maxid"];
            reader.Close();
        }
        catch (Exception) { palautus = 0; }

        if (reader != null)
            if (!reader.IsClosed)
                reader.Close();
        ReleaseConnection();
        if (palautus == null)
            palautus = 0;

        // DBNull prints as an empty string, so this turns an empty table's result into 0, which
        // GetMax does not do.
        if (palautus.ToString().Length == 0)
            palautus = 0;
        return palautus;
    }
    #endregion

    #region Staattiset
    /// <summary>
    /// Hakee halutun taulun tietokannasta. Taulu luodaan globaalin connectionin perusteella
    /// </summary>
    /// <param name="lause">Suoritettava lause</param>
    /// <returns>Haettu taulu</returns>
    public DataTable Query(string lause)
    {

        // The result is a clone of the template, so the query must return columns named like the
        // template's captions; reading a missing name throws and is rethrown after the release.
        DataTable table = this.table.Clone();
        SQLiteDataReader reader = null;
        try
        {
            varaaYhteys();
            SQLiteCommand mycommand = sqlite_conn.CreateCommand();
            mycommand.CommandText = lause;

            reader = mycommand.ExecuteReader();
            int lkm = reader.FieldCount;
            String[] ColNames = new String[lkm];
            // Captions are taken by position from the template for as many fields as the reader
            // returned, then used as names both to read the reader and to write the row.
            for (int i = 0; i < lkm; i++)
            {
                ColNames[i] = table.Columns[i].Caption;
            }

            while (reader.Read())
            {
                var row = table.NewRow();
                for (var j = 0; j < lkm; j++)
                {
                    row[ColNames[j]] = reader[ColNames[j]];
                    DataColumn temp = table.Columns[j];

                    if (temp.DataType == Type.GetType("System.Int32") || temp.DataType == Type.GetType("System.Double"))
                    {
                        if (row[ColNames[j]].GetType() == Type.GetType("System.DBNull"))
                        {
                            // NULL in an Int32 or Double column becomes 0, so callers never see
                            // DBNull there; text and date columns keep DBNull.
                            row[ColNames[j]] = 0;
                        }
                    }
                }
                table.Rows.Add(row);
            }
            reader.Close();
            ReleaseConnection();
        }
        catch (Exception msex)
        {
            if (reader != null)
                if (!reader.IsClosed)
                    reader.Close();
            ReleaseConnection();
            throw msex;
        }

        return table;
    }

    /// <summary>
    /// Luo annetun taulun tietokantaan, tätä ei tule yleensä tarvita erillisenä, luokan staattisesta alustuksesta löytyy luonti tarvittaessa
    /// </summary>
    static private bool TeeTauluKantaan(DataTable table)
    {
        // Builds CREATE TABLE from the template's column types and first primary key column,
        // inside its own transaction; false means the statement or commit failed.
        varaaYhteys();
        SQLiteTransaction trans = sqlite_conn.BeginTransaction();
        SQLiteCommand mycommand = sqlite_conn.CreateCommand();
        mycommand.Transaction = trans;
        StringBuilder sql = new StringBuilder("");
        string primarykeyColumn = table.PrimaryKey.GetValue(0).ToString();
        sql.Append("CREATE TABLE " + table.TableName + " (");
        foreach (DataColumn col in table.Columns)
        {
            if (col.DataType == Type.GetType("System.String"))
            {
                // A String column without MaxLength gets VARCHAR(-1); SQLite ignores the declared
                // length either way.
                sql.Append(col.Caption + " VARCHAR(" + col.MaxLength + ") ");
            }
            if (col.DataType == Type.GetType("System.Int32"))
            {
                sql.Append(col.Caption + " INTEGER ");
            }
            if (col.DataType == Type.GetType("System.DateTime"))
            {
                sql.Append(col.Caption + " TIMESTAMP ");
            }
            if (col.DataType == Type.GetType("System.Double"))
            {
                sql.Append(col.Caption + " REAL ");
            }
            if (col.DataType == Type.GetType("System.Boolean"))
            {
                sql.Append(col.Caption + " BOOLEAN ");
            }
            if (col.AllowDBNull == false)
            {
                sql.Append("NOT NULL ");
            }
            sql.Append(",");
        }
        // The comma left after the last column separates it from this constraint; a template t
        // with id Int32 (not null) and nimi String(50) gives "CREATE TABLE t (id INTEGER NOT NULL
        // ,nimi VARCHAR(50) ,CONSTRAINT t_PrimaryKey PRIMARY KEY (id));".
        sql.Append("CONSTRAINT " + table.TableName + "_PrimaryKey PRIMARY KEY (" + primarykeyColumn + "));");
        try
        {
            mycommand.CommandText = sql.ToString();
            mycommand.ExecuteNonQuery();
            trans.Commit();
        }
        catch (Exception)
        {
            ReleaseConnection();
            return false;
        }

        ReleaseConnection();
        return true;
    }

    static private void LisaaPuuttuvatKentat(DataTable table)
    {
    }

    #region private

    /// <summary>
    /// Taulun haku suoraan tietokannasta ei ole käytössä, palauttaa aina null
    /// </summary>
    /// <param name="taulunnimi">Taulun nimi</param>
    /// <returns>null</returns>
    private DataTable EtsiKannasta(string taulunnimi)
    {
        return null;
    }

    /// <summary>
    /// Hakee paikallisen taulun, jos ei löydy, palautetaan null 
    /// </summary>
    /// <param name="taulunnimi">Taulun nimi</param>
    /// <returns>Taulu manuaalisella rakenteella</returns>
    private DataTable EtsiTaulu(string taulunnimi)
    {
        DataTable table = null;
        // Names are compared upper-cased; the loop does not stop at a match, so with duplicate
        // template names the last one wins.
        taulunnimi = taulunnimi.ToUpper();

        foreach (DataTable taulu in TableGateway.DataTables)
        {
            if (taulunnimi.Equals(taulu.TableName.ToUpper()))
            {
                table = taulu.Clone();
            }
        }
        if (table == null)
        {
            // Called only when no template matched.
            table = EtsiKannasta(taulunnimi);
        }

        return table;
    }

    /// <summary>
    /// Hakee suurimman rivien avaimiin liittyvälle sarakkeelle arvon
    /// </summary>
    private void EtsiSuurinID()
    {
        string primarykeyColumn = table.PrimaryKey.GetValue(0).ToString();
        try
        {
            // Convert.ToInt32 accepts the Int64 that max() returns, while the DBNull of an empty
            // table throws and lands in the catch.
            max_id = System.Convert.ToInt32(this.GetMax(primarykeyColumn));
        }
        catch (Exception)
        {
            max_id = 0;
        }
    }
    #endregion

    /// <summary>
    /// Tarkistetaan ovatko paikalliset taulut ok ja luodaan tarvittaessa
    /// </summary>
    static private void TaulunLuontiTarkistus()
    {
        SQLiteDataReader reader = null;
        // Indexed in the same order as DataTables, so entry i tells whether template i already has
        // a table.
        bool[] exist = new bool[DataTables.Count];

        try
        {
            varaaYhteys();

            SQLiteCommand mycommand = sqlite_conn.CreateCommand();
            int i = 0;

            foreach (DataTable table in TableGateway.DataTables)
            {
                try
                {
                    // Only whether the statement runs matters; it fails when the table does not
                    // exist, and no row is read.
                    mycommand.CommandText = "SELECT null from " + table.TableName + ";";
                    reader = mycommand.ExecuteReader();
                    exist[i] = true;
                }
                catch (Exception)
                {
                    exist[i] = false;
                }
                finally
                {
                    if (reader != null)
                        reader.Close();
                    i++;
                }
            }
            // Released before the loop below, because TeeTauluKantaan takes the connection itself.
            ReleaseConnection();
        }
        catch (Exception c)
        {
            throw c;
        }

        for (int i = 0; i < DataTables.Count; i++)
        {
            if (!exist[i]){
                TeeTauluKantaan(DataTables[i]);
            }
            LisaaPuuttuvatKentat(DataTables[i]);
        }
    }
    #endregion

    /// <summary>
    /// Annetaan varauskalenteriin joko maksetut tai laskuttamattomat (tehty, mutta ei lasku) varaukset
    /// </summary>
    /// <param name="alku">Haun aloitusaika</param>
    /// <param name="loppu">Haun lopetusaika</param>
    /// <returns>Varaukset ja niiden maksutila</returns>
    public List<LaskutettuVaraus> annaLaskutetutVaraukset(DateTime alku, DateTime loppu)
    {
        List<LaskutettuVaraus> palautus = new List<LaskutettuVaraus>();
        try
        {
            varaaYhteys();
            SQLiteCommand mycommand = sqlite_conn.CreateCommand();
            // Text compared with double quotes is read by SQLite as a string literal because it
            // names no column; only event rows of tyyppi 3 are joined, and invoices are
            // left-joined so rows without an invoice still appear.
            mycommand.CommandText = "SELECT varaukset.varaus_id, varaukset.toimipiste_id, laskut.maksettu, laskut.maksettu_summa, laskutapahtumat.hinta, " +
                "(SELECT SUM(lasku_suoritukset.summa) FROM lasku_suoritukset WHERE lasku_suoritukset.lasku_id = laskut.lasku_id GROUP BY lasku_suoritukset.lasku_id) as suoritukset " +
                "FROM varaukset INNER JOIN laskutapahtumat " +
                "ON varaukset.varaus_id = laskutapahtumat.tapahtuma_id " +
                "LEFT JOIN laskut ON laskut.lasku_id = laskutapahtumat.lasku_id " +
                "WHERE laskutapahtumat.tyyppi =3 AND varaukset.aika_alkaa >= \"" + alku.ToString("s") + "\" AND varaukset.aika_paattyy <= \"" + loppu.ToString("s") + "\"";
            SQLiteDataReader reader = mycommand.ExecuteReader();

            while (reader.Read())
            {
                int palveluid = 0;
                // Despite the variable name, column 0 is varaukset.varaus_id and column 1
                // toimipiste_id; every NULL value becomes 0.
                int TyontekijaId = (reader.GetValue(0) == System.DBNull.Value) ? 0 : Convert.ToInt32(reader.GetValue(0));
                int ToimipisteId = (reader.GetValue(1) == System.DBNull.Value) ? 0 : Convert.ToInt32(reader.GetValue(1));
                int MaksettuTila = (reader.GetValue(2) == System.DBNull.Value) ? 0 : Convert.ToInt32(reader.GetValue(2));
                double SuorituksenSumma = (reader.GetValue(3) == System.DBNull.Value) ? 0 : Convert.ToDouble(reader.GetValue(3));
                double VaraukseHinta = (reader.GetValue(4) == System.DBNull.Value) ? 0 : Convert.ToDouble(reader.GetValue(4));
                double SuorituksienSumma = (reader.GetValue(5) == System.DBNull.Value) ? 0 : Convert.ToDouble(reader.GetValue(5));

                // With maksettu set, the booking counts as paid (1) when maksettu_summa is 0 or,
                // rounded to cents, at least the price; otherwise the summed payments must reach
                // the price, e.g. price 50 with payments 30 and 20 gives 1, with only 30 gives 0.
                if (MaksettuTila > 0)
                {
                    if (SuorituksenSumma == 0 || (Math.Round(SuorituksenSumma,2) >= Math.Round(VaraukseHinta,2)))
                    {
                        palveluid = 1;
                    }
                }
                else
                    if (Math.Round(SuorituksienSumma, 2) >= Math.Round(VaraukseHinta, 2))
                    {
                        palveluid = 1;
                    }
                palautus.Add(new LaskutettuVaraus(TyontekijaId, ToimipisteId, palveluid));
            }

            reader.Close();
        }
        catch (Exception)
        {
        }
        finally
        {
            // Errors leave a partial list, and the connection is released in finally either way.
            ReleaseConnection();
        }
        return palautus;
    }

    /// <summary>
    /// Annetaan varauskalenteriin käynnit (tehdyt leikkaukset)
    /// </summary>
    /// <param name="alku">Haun aloitusaika</param>
    /// <param name="loppu">Haun lopetusaika</param>
    /// <returns>Varaukset, joihin liittyy käynti</returns>
    public List<LaskutettuVaraus> annaKayntiVaraukset(DateTime alku, DateTime loppu)
    {
        List<LaskutettuVaraus> palautus = new List<LaskutettuVaraus>();
        try
        {
            varaaYhteys();
            SQLiteCommand mycommand = sqlite_conn.CreateCommand();
            // Bookings are matched to visits through kaynnit.luku2; each result carries the raw
            // varaus_id and toimipiste_id with 0 as its third value.
            mycommand.CommandText = "SELECT varaukset.varaus_id, varaukset.toimipiste_id FROM varaukset " +
                "INNER JOIN kaynnit ON varaukset.varaus_id = kaynnit.luku2 " +
                "WHERE varaukset.aika_alkaa >= \"" + alku.ToString("s") + "\" AND varaukset.aika_paattyy <= \"" + loppu.ToString("s") + "\"";
            
            SQLiteDataReader reader = mycommand.ExecuteReader();

            while (reader.Read())
            {
                palautus.Add(new LaskutettuVaraus(reader.GetValue(0), reader.GetValue(1), 0));
            }

            reader.Close();
        }
        catch (Exception) { }
        finally
        {
            ReleaseConnection();
        }
        return palautus;
    }

    #region Asiakkaan varaukset, käynnit, laskutapahtumat
    /// <summary>
    /// Lasketaan asiakkaan varaukset
    /// </summary>
    /// <returns>Varausten määrä asiakkaittain</returns>
    public List<LaskutettuVaraus> annaVaraustenMaara()
    {
        List<LaskutettuVaraus> palautus = new List<LaskutettuVaraus>();
        try
        {
            varaaYhteys();
            SQLiteCommand mycommand = sqlite_conn.CreateCommand();
            // Rows whose poistettu is NULL are also left out, because NULL != 1 is not true in
            // SQL.
            mycommand.CommandText = "SELECT asiakas_id, COUNT(varaus_id) AS varaukset_kpl FROM varaukset WHERE poistettu != 1 GROUP BY asiakas_id";
            SQLiteDataReader reader = mycommand.ExecuteReader();

            while (reader.Read())
            {
                palautus.Add(new LaskutettuVaraus(reader.GetValue(0), reader.GetValue(1), 0));
            }

            reader.Close();
        }
        catch (Exception) { }
        finally
        {
            ReleaseConnection();
        }
        return palautus;
    }

    /// <summary>
    /// Lasketaan asiakkaan käynnit
    /// </summary>
    /// <returns>Käyntien määrä asiakkaittain</returns>
    public List<LaskutettuVaraus> annaKayntienMaara()
    {
        List<LaskutettuVaraus> palautus = new List<LaskutettuVaraus>();
        try
        {
            varaaYhteys();
            SQLiteCommand mycommand = sqlite_conn.CreateCommand();
            mycommand.CommandText = "SELECT asiakas_id, COUNT(kaynti_id) AS kaynnit_kpl FROM kaynnit WHERE poistettu != 1 GROUP BY asiakas_id";
            SQLiteDataReader reader = mycommand.ExecuteReader();

            while (reader.Read())
            {
                palautus.Add(new LaskutettuVaraus(reader.GetValue(0), reader.GetValue(1), 0));
            }

            reader.Close();
        }
        catch (Exception) { }
        finally
        {
            ReleaseConnection();
        }
        return palautus;
    }

    /// <summary>
    /// Tarkistetaan onko asiakkaalla laskuttamattomia laskutapahtumia
    /// </summary>
    /// <returns>Laskuttamattomien tapahtumien määrä asiakkaittain</returns>
    public List<LaskutettuVaraus> annaOnkoLaskuttamattomia()
    {
        List<LaskutettuVaraus> palautus = new List<LaskutettuVaraus>();
        try
        {
            varaaYhteys();
            SQLiteCommand mycommand = sqlite_conn.CreateCommand();
            // Counts events with lasku_id 0 per customer, i.e. events not yet attached to an
            // invoice.
            mycommand.CommandText = "SELECT asiakas_id, COUNT(laskutapahtuma_id) AS tapahtumat_kpl FROM laskutapahtumat WHERE poistettu != 1 AND lasku_id = 0 GROUP BY asiakas_id";
            SQLiteDataReader reader = mycommand.ExecuteReader();

            while (reader.Read())
            {
                palautus.Add(new LaskutettuVaraus(reader.GetValue(0), reader.GetValue(1), 0));
            }

            reader.Close();
        }
        catch (Exception) { }
        finally
        {
            ReleaseConnection();
        }
        return palautus;
    }
    #endregion

    /// <summary>
    /// Ottaa yhteyden tietokantaan
    /// </summary>
    /// <returns>Yhteys</returns>
    public static SQLiteConnection varaaYhteys()
    {
        // Polls every 10 ms until the flag is clear; the flag is not tied to a thread, so a thread
        // that already holds the connection and calls this again keeps waiting.
        while (yhteysKaytossa)
        {
            try
            {
                System.Threading.Thread.Sleep(10);
            }
            catch (Exception) { }
        }

        yhteysKaytossa = true;

        // The connection is opened only when closed and stays open between calls, since
        // ReleaseConnection only clears the flag.
        if (sqlite_conn.State == ConnectionState.Closed)
            sqlite_conn.Open();

        return sqlite_conn;
    }

    /// <summary>
    /// Vapauttaa yhteyden tietokantaan
    /// </summary>
    public static void ReleaseConnection()
    {
       yhteysKaytossa = false;
    }

    /// <summary>
    /// Leaves the busy flag untouched; the next varaaYhteys reopens the connection because its
    /// state is Closed again.
    /// </summary>
    public static void CloseConnection()
    {
        if (sqlite_conn != null)
            sqlite_conn.Close();
    }
}
