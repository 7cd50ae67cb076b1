using System;
using System.Collections.Generic;

using asiakashallinta;

/// <summary>
/// Storage of Tyovuorolista: implemented by TyovuorolistaService (server) and TyovuorolistaLokaaliDAO (local).
/// </summary>
public interface ITyovuorolistaDAO
{
    int tallenna(Tyovuorolista tyovuorolista);
    void tallenna(List<Tyovuorolista> lausunnot);
    void paivita(Tyovuorolista tyovuorolista);
    List<Tyovuorolista> annaKaikki();
    List<Tyovuorolista> haeUudemmat(DateTime timestamp);
}
