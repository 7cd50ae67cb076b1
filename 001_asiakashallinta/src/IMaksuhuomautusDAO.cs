using System;
using System.Collections.Generic;

using asiakashallinta;

/// <summary>
/// Storage of Maksuhuomautus: implemented by MaksuhuomautusDAO (server) and MaksuhuomautusLokaaliDAO (local).
/// </summary>
public interface IMaksuhuomautusDAO
{
    int tallenna(Maksuhuomautus huom);
    void tallenna(List<Maksuhuomautus> lista);
    void paivita(Maksuhuomautus huom);
    Maksuhuomautus annaIdlla(int id);
    List<Maksuhuomautus> annaKaikki();
    List<Maksuhuomautus> haeUudemmat(DateTime timestamp);
}
