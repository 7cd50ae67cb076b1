using System;
using System.Collections.Generic;
using System.Windows.Forms;

using asiakashallinta;
using NHibernate;
using NHibernate.Cfg;
using Utils.MessageBoxExLib;

/// <summary>
/// Hands out the program's shared services: message boxes, the logged-in user and the rights
/// that follow from it, the mode, the server session, and the storage class of each record type.
/// Without a server connection (demo and offline mode) every storage class is the local (SQLite)
/// one. Online, the data is kept on the server (MySQL through NHibernate) and mirrored locally:
/// with the database thread off ("tiukka") every save goes straight to the server; with it on
/// ("kevyt") saves go to the local database as buffered rows that BufferFlushWorker sends on.
/// </summary>
public static class ServiceFactory
{
    private static log4net.ILog log = log4net.LogManager.GetLogger(typeof(ServiceFactory));

    private static bool paakayttaja = false;
    private static bool verkossa = false;
    private static ISessionFactory sessioTehdas;
    [ThreadStatic]
    private static ISession sessio;

    // ---------------------------------------------------------------- message boxes

    /// <summary>A box with one OK button.</summary>
    public static MessageBoxEx CreateMessageBox()
    {
        MessageBoxEx laatikko = MessageBoxExManager.CreateMessageBox(null);
        laatikko.AddButton(nappi("ok", "ok"));
        return laatikko;
    }

    /// <summary>A yes/no question: Show() returns "kylla" or "ei".</summary>
    public static MessageBoxEx CreateConfirmMessageBox()
    {
        MessageBoxEx laatikko = MessageBoxExManager.CreateMessageBox(null);
        laatikko.AddButton(nappi("kylla", "kylla"));
        laatikko.AddButton(nappi("ei", "ei"));
        return laatikko;
    }

    /// <summary>After a save: Show() returns "uusi", "tarkastele" or "sulje".</summary>
    public static MessageBoxEx CreateSavedNoticeBox()
    {
        MessageBoxEx laatikko = MessageBoxExManager.CreateMessageBox(null);
        laatikko.AddButton(nappi("uusi", "uusi"));
        laatikko.AddButton(nappi("tarkastele", "tarkastele"));
        laatikko.AddButton(nappi("sulje", "sulje"));
        return laatikko;
    }

    private static MessageBoxExButton nappi(string avain, string arvo)
    {
        MessageBoxExButton nappi = new MessageBoxExButton();
        nappi.Text = Translator.Translate("Yleiset", avain);
        nappi.Value = arvo;
        return nappi;
    }

    // ---------------------------------------------------------------- user, rights, mode

    /// <summary>The employee who logged in, or null.</summary>
    public static Tyontekija KirjautunutTyontekija { get; set; }

    /// <summary>
    /// Starts the working session after a login that the security level checks: the main user
    /// (no employee) gets full rights, an employee the rights of the restricted level.
    /// </summary>
    public static void AloitaKirjanpito()
    {
        paakayttaja = KirjautunutTyontekija == null;
    }

    /// <summary>An employee logged in where the security level restricts nothing.</summary>
    public static void asetaTyontekijaKirjautuneeksi()
    {
        paakayttaja = false;
    }

    /// <summary>
    /// Full rights: rights are checked only at the restricted level (1), and there not for the
    /// main user. Kayttooikeudet gives every right while this holds.
    /// </summary>
    public static bool AllowExtras
    {
        get { return Settings.SecurityLevel != Settings.LicenseSeats.RAJOITETTU || paakayttaja; }
    }

    /// <summary>Whether actions are confirmed with a question first; on by default.</summary>
    public static bool NaytaVahvistukset { get; set; } = true;

    /// <summary>True while the data is kept on the server.</summary>
    public static bool IsOnline
    {
        get { return verkossa; }
    }

    /// <summary>True when the program can fall back from the server to the local database.</summary>
    public static bool offline
    {
        get { return verkossa; }
    }

    /// <summary>Goes on with the local database only.</summary>
    public static void offlineenMeno()
    {
        verkossa = false;
    }

    /// <summary>True while buffered rows are being sent to the server.</summary>
    public static bool IsSynchronizing { get; set; }

    /// <summary>
    /// The timestamp that a locally saved row gets: while rows are buffered for the server, the
    /// buffer mark (a date in year 3001), else the current time.
    /// </summary>
    public static DateTime CurrentTime
    {
        get { return verkossa && Settings.DatabaseThread ? AppConstants.FarFutureStartDate : DateTime.Now; }
    }

    /// <summary>True when saves go straight to the server.</summary>
    private static bool palvelimelle
    {
        get { return verkossa && !Settings.DatabaseThread; }
    }

    // ---------------------------------------------------------------- server session

    /// <summary>
    /// The server session of this thread; opened when asked for, with the session factory built
    /// from the settings' connection string if there is none.
    /// </summary>
    public static ISession Session
    {
        get
        {
            if (sessioTehdas == null)
                sessioTehdas = luoKonfiguraatio().BuildSessionFactory();
            if (sessio == null || !sessio.IsOpen)
                sessio = sessioTehdas.OpenSession();
            return sessio;
        }
    }

    private static Configuration luoKonfiguraatio()
    {
        Configuration konfiguraatio = new Configuration();
        konfiguraatio.SetProperty(NHibernate.Cfg.Environment.Dialect, typeof(NHibernate.Dialect.MySQL5Dialect).AssemblyQualifiedName);
        konfiguraatio.SetProperty(NHibernate.Cfg.Environment.ConnectionDriver, typeof(NHibernate.Driver.MySqlDataDriver).AssemblyQualifiedName);
        konfiguraatio.SetProperty(NHibernate.Cfg.Environment.ConnectionString, Settings.GetConnectionString());
        konfiguraatio.AddAssembly(typeof(ServiceFactory).Assembly);
        return konfiguraatio;
    }

    /// <summary>After a failure: the session and its factory are dropped, the next call builds new ones.</summary>
    public static void ResetSession()
    {
        CloseSession();
        if (sessioTehdas != null)
        {
            try
            {
                sessioTehdas.Dispose();
            }
            catch (Exception e)
            {
                log.Error(e.Message);
            }
            sessioTehdas = null;
        }
    }

    /// <summary>Ends this thread's server session.</summary>
    public static void CloseSession()
    {
        if (sessio != null)
        {
            try
            {
                sessio.Close();
            }
            catch (Exception e)
            {
                log.Error(e.Message);
            }
            sessio = null;
        }
    }

    /// <summary>
    /// Connects to the server of the settings: online mode when it answers, else the local
    /// database alone. The licence is checked by the caller.
    /// </summary>
    public static bool OpenConnection()
    {
        ResetSession();
        try
        {
            Session.CreateSQLQuery("SELECT 1").UniqueResult();
            verkossa = true;
        }
        catch (Exception e)
        {
            log.Error("Palvelimeen ei saatu yhteyttä: " + e.Message);
            verkossa = false;
        }
        finally
        {
            CloseSession();
        }
        return verkossa;
    }

    /// <summary>Leaves the server: the local database alone from here on.</summary>
    public static void CloseConnection()
    {
        ResetSession();
        verkossa = false;
    }

    /// <summary>
    /// Sends the rows that a direct save to the server could not send (a temporary negative id,
    /// no buffer mark): they are marked as buffered and sent with the buffer.
    /// </summary>
    public static void SendSingleEntries()
    {
        if (GeneerinenSynkro.merkitseLahettamattomat() > 0)
            GeneerinenSynkro.tyhjennaPuskuri();
    }

    /// <summary>The main window, the parent of every other window.</summary>
    public static Form GetMainForm()
    {
        return MainForm.Instance;
    }

    // ---------------------------------------------------------------- lookups (never null)

    public static Tyontekija annaTyontekija(int id)
    {
        return GetEmployeeRepository().annaTyontekija(id) ?? new Tyontekija();
    }

    public static string annaTyontekijaStr(int id)
    {
        return annaTyontekija(id).ToString();
    }

    public static List<Tyontekija> GetEmployees()
    {
        return GetEmployeeRepository().annaKaikki();
    }

    public static Palvelu annaPalvelu(int id)
    {
        return new GeneerinenLokaaliDAO<Palvelu>().annaIdlla(id) ?? new Palvelu();
    }

    public static string annaPalvelustr(int id)
    {
        return annaPalvelu(id).ToString();
    }

    /// <summary>All services, deleted ones too. The list is read anew on every call.</summary>
    public static List<Palvelu> GetServices(bool paivita)
    {
        return annaPalveluDAO().annaKaikki();
    }

    public static Toimipiste annaToimipiste(int id)
    {
        return new GeneerinenLokaaliDAO<Toimipiste>().annaIdlla(id) ?? new Toimipiste();
    }

    /// <summary>All sites, deleted ones too. The list is read anew on every call.</summary>
    public static List<Toimipiste> GetBranches(bool paivita)
    {
        return GetToimipisteDAO().annaKaikki();
    }

    public static Asiakas annaAsiakas(int id)
    {
        return GetCustomerRepository().annaAsiakas(id) ?? new Asiakas();
    }

    // ---------------------------------------------------------------- storage: the server class
    // while saves go straight to the server, else the local one

    public static CustomerRepository2 GetCustomerRepository() { return palvelimelle ? (CustomerRepository2)new CustomerRepository() : new CustomerDao(); }
    public static CustomerRepository2 AsiakkaatLokaali() { return new CustomerDao(); }
    public static EmployeeRepository GetEmployeeRepository() { return palvelimelle ? (EmployeeRepository)new EmployeeRepository2() : new TyontekijaLokaaliDAO(); }
    public static InvoiceRepository GetInvoiceRepository() { return palvelimelle ? (InvoiceRepository)new InvoiceService() : new LaskuLokaaliDAO(); }
    public static IBillingTransactionService GetBillingTransactionService() { return palvelimelle ? (IBillingTransactionService)new BillingTransactionService() : new BillingTransactionService2(); }
    public static IBillingTransactionService LaskutapahtumatLokaali() { return new BillingTransactionService2(); }
    public static IKayntiDAO annaKayntiDAO() { return palvelimelle ? (IKayntiDAO)new KayntiDAO() : new KayntiLokaaliDAO(); }
    public static ReservationRepository GetReservationRepository() { return palvelimelle ? (ReservationRepository)new ReservationService() : new VarausLokaaliDAO(); }
    public static AbsenceRepository annaPoissaoloDAO() { return palvelimelle ? (AbsenceRepository)new PoissaoloDao() : new PoissaoloLokaaliDAO(); }
    public static IReferralService GetReferralService() { return palvelimelle ? (IReferralService)new ReferralService() : new ReferralService2(); }
    public static IMaksusuoritusDAO annaMaksusuoritusDAO() { return palvelimelle ? (IMaksusuoritusDAO)new MaksusuoritusDAO() : new MaksusuoritusLokaaliDAO(); }
    public static IMaksuhuomautusDAO annaMaksuhuomautusDAO() { return palvelimelle ? (IMaksuhuomautusDAO)new MaksuhuomautusDAO() : new MaksuhuomautusLokaaliDAO(); }
    public static ISuorakorvausDAO annaSuorakorvausDAO() { return palvelimelle ? (ISuorakorvausDAO)new SuorakorvausDAO() : new SuorakorvausLokaaliDAO(); }
    public static ISuorakorvausRiviDAO annaSuorakorvausriviDAO() { return palvelimelle ? (ISuorakorvausRiviDAO)new SuorakorvausriviDAO() : new SuorakorvausriviLokaaliDAO(); }
    public static ILahetteenToimenpideDAO annaLahetteenToimenpideDAO() { return palvelimelle ? (ILahetteenToimenpideDAO)new LahetteenToimenpideDAO() : new LahetteenToimenpideLokaaliDAO(); }
    public static IPalvelunToimenpideDAO annaPalvelunToimenpideDAO() { return palvelimelle ? (IPalvelunToimenpideDAO)new PalvelunToimenpideDAO() : new PalvelunToimenpideLokaaliDAO(); }
    public static IAdditionalServiceManager annaLisapalveluDAO() { return palvelimelle ? (IAdditionalServiceManager)new LisapalveluDAO() : new AdditionalServiceManager(); }
    public static IDoctorService GetDoctorService() { return palvelimelle ? (IDoctorService)new DoctorService() : new DoctorService2(); }
    public static ICustomerGroupService GetCustomerGroupService() { return palvelimelle ? (ICustomerGroupService)new CustomerGroupService() : new CustomerGroupService2(); }
    public static EvaluationDao CreateEvaluationDao() { return palvelimelle ? (EvaluationDao)new ArvioDao() : new ArvioService(); }
    public static ILausuntoDAO GetLausuntoDao() { return palvelimelle ? (ILausuntoDAO)new StatementService() : new LausuntoLokaaliDAO(); }
    public static PalveluServiceBase annaPalveluDAO() { return palvelimelle ? (PalveluServiceBase)new ServiceRepository() : new PalveluService(); }
    public static IToimipisteDAO GetToimipisteDAO() { return palvelimelle ? (IToimipisteDAO)new ToimipisteDAO() : new ToimipisteLokaaliDAO(); }
    public static ITuoteDAO GetTuoteDAO() { return palvelimelle ? (ITuoteDAO)new TuoteDAO() : new TuoteLokaaliDAO(); }
    public static IVarastoDAO GetVarastoDAO() { return palvelimelle ? (IVarastoDAO)new VarastoRepository() : new VarastoLokaaliDAO(); }
    public static IVarastotapahtumaDAO GetVarastotapahtumaDAO() { return palvelimelle ? (IVarastotapahtumaDAO)new VarastotapahtumaRepository() : new VarastotapahtumaLokaaliDAO(); }
    public static ITyoryhmaDAO GetTyoryhmaDAO() { return palvelimelle ? (ITyoryhmaDAO)new TyoryhmaDAO() : new TyoryhmaLokaaliDAO(); }
    public static ITyovuorolistaDAO GetTyovuorolistaDAO() { return palvelimelle ? (ITyovuorolistaDAO)new TyovuorolistaService() : new TyovuorolistaLokaaliDAO(); }
    public static ITyovuorovaihtoehtoDAO GetTyovuorovaihtoehtoDAO() { return palvelimelle ? (ITyovuorovaihtoehtoDAO)new TyovuorovaihtoehtoService() : new TyovuorovaihtoehtoLokaaliDAO(); }
    public static IOpeningHoursService Aukiolot() { return palvelimelle ? (IOpeningHoursService)new OpeningHoursService() : new OpeningHoursService2(); }
    public static IPalvelutyyppiDAO GetPalvelutyyppiDAO() { return palvelimelle ? (IPalvelutyyppiDAO)new PalvelutyyppiDao() : new PalvelutyyppiLokaaliDAO(); }
    public static IToimenpideDAO annaToimenpideDAO() { return palvelimelle ? (IToimenpideDAO)new ToimenpideDAO() : new ToimenpideLokaaliDAO(); }
    public static IGeneerinenDAO<T> annaGeneerinenDAO<T>() where T : Tietotyyppi, new() { return palvelimelle ? (IGeneerinenDAO<T>)new GeneerinenDAO<T>() : new GeneerinenLokaaliDAO<T>(); }
    public static IMuistioDAO annaMuistioDAO() { return palvelimelle ? (IMuistioDAO)new MuistioDAO() : new MuistioLokaaliDAO(); }
}
