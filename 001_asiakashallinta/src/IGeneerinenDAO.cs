using System;
using System.Collections.Generic;

using asiakashallinta;

/// <summary>
/// Storage of one record type: implemented by GeneerinenDAO (server) and GeneerinenLokaaliDAO (local).
/// </summary>
public interface IGeneerinenDAO<T> where T : Tietotyyppi, new()
{
    int tallenna(T olio);
    void tallenna(List<T> oliot);
    void paivita(T olio);
    List<T> annaKaikki();
    List<T> haeUudemmat(DateTime timestamp);
    T annaIdlla(int id);
}
