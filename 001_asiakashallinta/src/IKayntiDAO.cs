using System;
using System.Collections.Generic;

using asiakashallinta;

/// <summary>
/// Storage of Kaynti: implemented by KayntiDAO (server) and KayntiLokaaliDAO (local).
/// </summary>
public interface IKayntiDAO
{
    int tallenna(Kaynti kaynti);
    void tallenna(List<Kaynti> kaynnit);
    void paivita(Kaynti kaynti);
    Kaynti annaKaynti(int id);
    List<Kaynti> haeSanalla(string[] sanat);
    List<Kaynti> haeSanalla(string[] sanat, DateTime alku_pvm, DateTime loppu_pvm, List<int> tyontekija_idt);
    List<Kaynti> haeAsiakkaalla(int asiakas_id);
    List<Kaynti> haeUudemmat(DateTime timestamp);
    List<Kaynti> annaKaikki();
}
