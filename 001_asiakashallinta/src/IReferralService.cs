using System;
using System.Collections.Generic;

using asiakashallinta;

/// <summary>
/// Storage of Lahete: implemented by ReferralService (server) and ReferralService2 (local).
/// </summary>
public interface IReferralService
{
    int tallenna(Lahete lahete);
    void tallenna(List<Lahete> lahetteet);
    void paivita(Lahete lahete);
    Lahete annaLahete(int lahete_id);
    List<Lahete> annaKaikki();
    List<Lahete> haeUudemmat(DateTime timestamp);
    List<Lahete> haeAsiakkaanLahetteet(int asiakas_id);
    decimal annaMaksamatonOmavastuu(int lahete_id);
    decimal annaMaksamatonOmavastuu(List<PalvelunToimenpide> pTpiteet);
}
