using System;
using System.Collections.Generic;

using asiakashallinta;

/// <summary>
/// Storage of Laakari: implemented by DoctorService (server) and DoctorService2 (local).
/// </summary>
public interface IDoctorService
{
    int tallenna(Laakari laakari);
    void tallenna(List<Laakari> laakarit);
    void paivita(Laakari laakari);
    Laakari annaLaakari(int id);
    List<Laakari> annaKaikki();
    List<Laakari> haeUudemmat(DateTime timestamp);
}
