using System;
using System.Collections.Generic;

using asiakashallinta;

/// <summary>
/// Storage of Palvelu: implemented by ServiceRepository (server) and PalveluService (local).
/// </summary>
public interface PalveluServiceBase
{
    int tallenna(Palvelu palvelu);
    void tallenna(List<Palvelu> palvelut);
    void paivita(Palvelu palvelu);
    List<Palvelu> annaKaikki();
    List<Palvelu> haeUudemmat(DateTime timestamp);
}
