using System.Collections.Generic;
using asiakashallinta;

/// <summary>
/// Työntekijälomake, jota EmployeeFormPresenter ohjaa: edistymisilmoitukset ja listojen täyttö.
/// </summary>
public interface IEmployeeView
{
    void suoritetaanToimintoa(int prosentti, string teksti);
    void toimintoSuoritettu(string teksti);
    void alustaTyontekijalista(List<Tyontekija> tyontekijat);
    void alustaToimipisteLista(List<Toimipiste> toimipisteet);
    void alustaTyoryhmat(List<Tyoryhma> ryhmat);
    void alustaPoissaOlot(List<Poissaolo> poissaolot);
    void muokattiinTyontekijaa(Tyontekija tekija);
}
