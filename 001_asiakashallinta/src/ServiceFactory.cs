using System;
using System.Collections.Generic;
using System.Windows.Forms;

using asiakashallinta;
using Utils.MessageBoxExLib;

/// <summary>
/// Hands out the program's shared services: message boxes, the logged-in user and the rights
/// that follow from it, the mode, and the storage class of each record type. Without a server
/// connection (demo and offline mode) every storage class is the local (SQLite) one.
/// </summary>
public static class ServiceFactory
{
    private static bool paakayttaja = false;
    private static bool verkossa = false;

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

    /// <summary>The timestamp that a locally saved row gets.</summary>
    public static DateTime CurrentTime
    {
        get { return DateTime.Now; }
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

    // ---------------------------------------------------------------- storage

    public static CustomerRepository2 GetCustomerRepository() { return new CustomerDao(); }
    public static CustomerRepository2 AsiakkaatLokaali() { return new CustomerDao(); }
    public static EmployeeRepository GetEmployeeRepository() { return new TyontekijaLokaaliDAO(); }
    public static InvoiceRepository GetInvoiceRepository() { return new LaskuLokaaliDAO(); }
    public static IBillingTransactionService GetBillingTransactionService() { return new BillingTransactionService2(); }
    public static IBillingTransactionService LaskutapahtumatLokaali() { return new BillingTransactionService2(); }
    public static IKayntiDAO annaKayntiDAO() { return new KayntiLokaaliDAO(); }
    public static ReservationRepository GetReservationRepository() { return new VarausLokaaliDAO(); }
    public static AbsenceRepository annaPoissaoloDAO() { return new PoissaoloLokaaliDAO(); }
    public static IReferralService GetReferralService() { return new ReferralService2(); }
    public static IMaksusuoritusDAO annaMaksusuoritusDAO() { return new MaksusuoritusLokaaliDAO(); }
    public static IMaksuhuomautusDAO annaMaksuhuomautusDAO() { return new MaksuhuomautusLokaaliDAO(); }
    public static ISuorakorvausDAO annaSuorakorvausDAO() { return new SuorakorvausLokaaliDAO(); }
    public static ISuorakorvausRiviDAO annaSuorakorvausriviDAO() { return new SuorakorvausriviLokaaliDAO(); }
    public static ILahetteenToimenpideDAO annaLahetteenToimenpideDAO() { return new LahetteenToimenpideLokaaliDAO(); }
    public static IPalvelunToimenpideDAO annaPalvelunToimenpideDAO() { return new PalvelunToimenpideLokaaliDAO(); }
    public static IAdditionalServiceManager annaLisapalveluDAO() { return new AdditionalServiceManager(); }
    public static IDoctorService GetDoctorService() { return new DoctorService2(); }
    public static ICustomerGroupService GetCustomerGroupService() { return new CustomerGroupService2(); }
    public static EvaluationDao CreateEvaluationDao() { return new ArvioService(); }
    public static ILausuntoDAO GetLausuntoDao() { return new LausuntoLokaaliDAO(); }
    public static PalveluServiceBase annaPalveluDAO() { return new PalveluService(); }
    public static IToimipisteDAO GetToimipisteDAO() { return new ToimipisteLokaaliDAO(); }
    public static ITuoteDAO GetTuoteDAO() { return new TuoteLokaaliDAO(); }
    public static IVarastoDAO GetVarastoDAO() { return new VarastoLokaaliDAO(); }
    public static IVarastotapahtumaDAO GetVarastotapahtumaDAO() { return new VarastotapahtumaLokaaliDAO(); }
    public static ITyoryhmaDAO GetTyoryhmaDAO() { return new TyoryhmaLokaaliDAO(); }
    public static ITyovuorolistaDAO GetTyovuorolistaDAO() { return new TyovuorolistaLokaaliDAO(); }
    public static ITyovuorovaihtoehtoDAO GetTyovuorovaihtoehtoDAO() { return new TyovuorovaihtoehtoLokaaliDAO(); }
    public static IOpeningHoursService Aukiolot() { return new OpeningHoursService2(); }
    public static IPalvelutyyppiDAO GetPalvelutyyppiDAO() { return new PalvelutyyppiLokaaliDAO(); }
    public static IToimenpideDAO annaToimenpideDAO() { return new ToimenpideLokaaliDAO(); }
    public static IGeneerinenDAO<T> annaGeneerinenDAO<T>() where T : Tietotyyppi, new() { return new GeneerinenLokaaliDAO<T>(); }
    public static IMuistioDAO annaMuistioDAO() { return new MuistioLokaaliDAO(); }
}
