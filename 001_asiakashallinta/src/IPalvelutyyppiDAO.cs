using System;
using System.Collections.Generic;

using asiakashallinta;

/// <summary>
/// Storage of Palvelutyyppi: implemented by PalvelutyyppiDao (server) and PalvelutyyppiLokaaliDAO (local).
/// </summary>
public interface IPalvelutyyppiDAO
{
    int tallenna(Palvelutyyppi palvelutyyppi);
    void tallenna(List<Palvelutyyppi> ptyypit);
    void paivita(Palvelutyyppi palvelutyyppi);
    List<Palvelutyyppi> annaKaikki();
    List<Palvelutyyppi> haeUudemmat(DateTime timestamp);
}
