using System;
using System.Collections.Generic;

using asiakashallinta;

/// <summary>
/// Storage of Aukiolo: implemented by OpeningHoursService (server) and OpeningHoursService2 (local).
/// </summary>
public interface IOpeningHoursService
{
    int tallenna(Aukiolo aukiolo);
    void tallenna(List<Aukiolo> aolot);
    void paivita(Aukiolo aukiolo);
    List<Aukiolo> annaKaikki();
    List<Aukiolo> haeUudemmat(DateTime timestamp);
}
