using System;
using System.Collections.Generic;

using asiakashallinta;

/// <summary>
/// Storage of Tyovuorovaihtoehto: implemented by TyovuorovaihtoehtoService (server) and TyovuorovaihtoehtoLokaaliDAO (local).
/// </summary>
public interface ITyovuorovaihtoehtoDAO
{
    int tallenna(Tyovuorovaihtoehto tyovuorovaihtoehto);
    void tallenna(List<Tyovuorovaihtoehto> lausunnot);
    void paivita(Tyovuorovaihtoehto tyovuorovaihtoehto);
    List<Tyovuorovaihtoehto> annaKaikki();
    List<Tyovuorovaihtoehto> haeUudemmat(DateTime timestamp);
}
