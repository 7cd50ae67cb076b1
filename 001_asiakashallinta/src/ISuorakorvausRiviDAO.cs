using System;
using System.Collections.Generic;

using asiakashallinta;

/// <summary>
/// Storage of SuorakorvausRivi: implemented by SuorakorvausriviDAO (server) and SuorakorvausriviLokaaliDAO (local).
/// </summary>
public interface ISuorakorvausRiviDAO
{
    int tallenna(SuorakorvausRivi suorakorvausrivi);
    void tallenna(List<SuorakorvausRivi> suorakorvaukset);
    void paivita(SuorakorvausRivi suorakorvausrivi);
    List<SuorakorvausRivi> annaKaikki();
    List<SuorakorvausRivi> annaOdottavat();
    List<SuorakorvausRivi> haeTapahtumalla(int tyyppi, int id);
    List<SuorakorvausRivi> haeUudemmat(DateTime timestamp);
    List<SuorakorvausRivi> annaSuorakorvauksenRivit(int id);
}
