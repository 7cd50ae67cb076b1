/*
 * Connects an employee form view to the data services. Each public method shows progress on the
 * view with suoritetaanToimintoa, passing a percentage and a status text. It then gets a
 * repository or DAO from ServiceFactory at call time, reads or writes data, and hands the results
 * to the view. It ends with toimintoSuoritettu and the ready text. Only the view is set by the
 * constructor: tyontekijat and pistehanska are set only by LoadFormData, and poissaolot only by
 * LoadAbsences. If a service call throws, the exception propagates and toimintoSuoritettu is not
 * reached.
 */
using System.Collections.Generic;
using asiakashallinta;

public class EmployeeFormPresenter
{
    private static log4net.ILog log = log4net.LogManager.GetLogger(typeof(EmployeeFormPresenter));

    /// <summary>
    /// Luokkaan viitataan tyontakijalomakkeella, jotta lomakkeen metodeihin päästään käsiksi
    /// </summary>
    private IEmployeeView hoidettava_lomake;
    private EmployeeRepository tyontekijat;
    private IToimipisteDAO pistehanska;
    private AbsenceRepository poissaolot;


    /// <summary>
    /// These status texts are translated once, when the presenter is created, and every method
    /// reuses them.
    /// </summary>
    private string latausteksti = Translator.Translate("Yleiset", "status_haku");
    private string valmisteksti = Translator.Translate("Yleiset", "status_normaalitila");
    private string talletusteksti = Translator.Translate("Tyontekijalomake", "status_talletetaan_tietoja");

    /// <summary>
    /// Konstruktori luo luokan alustaan tarvittavat muuttujat
    /// </summary>
    public EmployeeFormPresenter(IEmployeeView kasiteltava_lomake)
    {
        this.hoidettava_lomake = kasiteltava_lomake;            
    }

    /// <summary>
    /// Fills the employee, location and work group lists in that order. Progress is reported at 30
    /// before the employees, 60 after them and 90 after the locations, before the work groups load.
    /// </summary>
    public void LoadFormData()
    {
        //Haetaan työntekijät
        hoidettava_lomake.suoritetaanToimintoa(30,latausteksti);
        this.tyontekijat = ServiceFactory.GetEmployeeRepository();
        List<Tyontekija> lista = this.tyontekijat.annaKaikki();

        //Alustaan listbox työntekijöillä
        hoidettava_lomake.alustaTyontekijalista(lista);

        this.hoidettava_lomake.suoritetaanToimintoa(60, latausteksti);

        //haetaan toimipisteet
        this.pistehanska = ServiceFactory.GetToimipisteDAO();
        // Each location list fills all location comboboxes on the view in a single call.
        List<Toimipiste> pisteet = this.pistehanska.annaKaikki();

        //alustetaan komboboxit toimipisteillä
        hoidettava_lomake.alustaToimipisteLista(pisteet);

        this.hoidettava_lomake.suoritetaanToimintoa(90, latausteksti);

        ITyoryhmaDAO ryhmat = ServiceFactory.GetTyoryhmaDAO();
        List<Tyoryhma> lista3 = ryhmat.annaKaikki();

        //Alustaan lista työryhmillä
        hoidettava_lomake.alustaTyoryhmat(lista3);

        this.hoidettava_lomake.toimintoSuoritettu(this.valmisteksti);
    }


    /// <summary>
    /// Alustaa listan tekijän poissaoloista
    /// </summary>
    /// <param name="tekija">Tekijä jonka poissaolot haetaan</param>
    public void LoadAbsences(Tyontekija tekija)
    {
        hoidettava_lomake.suoritetaanToimintoa(30,latausteksti);

        poissaolot = ServiceFactory.annaPoissaoloDAO();
        // tekija must not be null, because its Tyontekija_id selects which absences are fetched.
        List<Poissaolo> lista = poissaolot.haeTekijalla(tekija.Tyontekija_id);

        hoidettava_lomake.alustaPoissaOlot(lista);

        hoidettava_lomake.suoritetaanToimintoa(90, latausteksti);

        hoidettava_lomake.toimintoSuoritettu(this.valmisteksti);
    }

    /// <summary>
    /// Talletetaan yksi uusi tekijä
    /// </summary>
    /// <param name="tekija">Talletettava tekijä</param>
    /// <returns>id tekijälle</returns>
    public int SaveNewEmployee(Tyontekija tekija)
    {
        hoidettava_lomake.suoritetaanToimintoa(30,this.talletusteksti);

        // A new repository is fetched here instead of the tyontekijat field, so saving works even
        // if LoadFormData has not run.
        EmployeeRepository hanska = ServiceFactory.GetEmployeeRepository();
        int id = hanska.tallenna(tekija);

        this.hoidettava_lomake.suoritetaanToimintoa(90,this.talletusteksti);
    
        this.hoidettava_lomake.toimintoSuoritettu(this.valmisteksti);

        // The id returned by tallenna is passed back to the caller unchanged.
        return id;
    }

    /// <summary>
    /// Päivitetään muuttuneet tiedot työntekijöistä
    /// </summary>
    /// <param name="tekija">Tekijä joka päivitetään</param>
    public void UpdateEmployee(Tyontekija tekija)
    {
        hoidettava_lomake.suoritetaanToimintoa(30,this.talletusteksti);

        EmployeeRepository hanska = ServiceFactory.GetEmployeeRepository();
        hanska.paivita(tekija);

        // The view is told about the edit only after paivita returns, so an update that throws
        // does not reach the form's list.
        hoidettava_lomake.muokattiinTyontekijaa(tekija);

        this.hoidettava_lomake.suoritetaanToimintoa(90,this.talletusteksti);
    
        this.hoidettava_lomake.toimintoSuoritettu(this.valmisteksti);
    }
}
