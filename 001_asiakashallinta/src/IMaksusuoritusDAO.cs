using System;
using System.Collections.Generic;

using asiakashallinta;

/// <summary>
/// Storage of Maksusuoritus: implemented by MaksusuoritusDAO (server) and MaksusuoritusLokaaliDAO (local).
/// </summary>
public interface IMaksusuoritusDAO
{
    int tallenna(Maksusuoritus maksusuoritus);
    void tallenna(List<Maksusuoritus> lista);
    void paivita(Maksusuoritus maksusuoritus);
    List<Maksusuoritus> annaKaikki();
    List<Maksusuoritus> haeUudemmat(DateTime timestamp);
    List<Maksusuoritus> haeLaskulla(int lasku_id);
    List<Maksusuoritus> haeLaskuilla(List<Lasku> laskut);
}
