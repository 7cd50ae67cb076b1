using System;
using System.Collections.Generic;

using asiakashallinta;

/// <summary>
/// Storage of Tyoryhma: implemented by TyoryhmaDAO (server) and TyoryhmaLokaaliDAO (local).
/// </summary>
public interface ITyoryhmaDAO
{
    int tallenna(Tyoryhma tyoryhma);
    void tallenna(List<Tyoryhma> lausunnot);
    void paivita(Tyoryhma tyoryhma);
    List<Tyoryhma> annaKaikki();
    List<Tyoryhma> haeUudemmat(DateTime timestamp);
}
