using System;
using System.Collections.Generic;

using asiakashallinta;

/// <summary>
/// Storage of Asiakas: implemented by CustomerRepository (server) and CustomerDao (local).
/// </summary>
public interface CustomerRepository2
{
    int tallenna(Asiakas asiakas);
    int uudetAsiakkaat(DateTime alku, DateTime loppu);
    void tallenna(List<Asiakas> asiakkaat);
    List<Asiakas> haeSanalla(string[] sanat, int limit, List<int> tyontekija_idt);
    Asiakas annaAsiakas(int id);
    void paivita(Asiakas asiakas);
    List<Asiakas> haeUudemmat(DateTime timestamp);
    List<Asiakas> GetAll();
    List<LaskutettuVaraus> haeVaraustenMaara();
    List<Asiakas> haeHenkilotunnuksella(string htunnus, int ei_haettava_asiakas_id, int minimi_pituus);
    List<LaskutettuVaraus> haeKayntienMaara();
    List<LaskutettuVaraus> haeLaskuttamattomienTapahtumienMaara();
    List<Asiakas> haeAsiakkaatIdNumeroilla(int[] idt);
}
