using System;
using System.Collections.Generic;

using asiakashallinta;

/// <summary>
/// Storage of Poissaolo: implemented by PoissaoloDao (server) and PoissaoloLokaaliDAO (local).
/// </summary>
public interface AbsenceRepository
{
    int tallenna(Poissaolo poissaolo);
    void tallenna(List<Poissaolo> talletettavat);
    void paivita(Poissaolo poissaolo);
    List<Poissaolo> haeTekijalla(int tekija_id);
    List<Poissaolo> haePaivanPoissaolot(DateTime paivamaara);
    List<Poissaolo> haeViikonPoissaolot(DateTime paivamaara, DateTime loppu);
    List<Poissaolo> annaKaikki();
    List<Poissaolo> haeUudemmat(DateTime timestamp);
}
