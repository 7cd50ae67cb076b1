using System;
using System.Collections.Generic;

using asiakashallinta;

/// <summary>
/// Storage of Arvio: implemented by ArvioDao (server) and ArvioService (local).
/// </summary>
public interface EvaluationDao
{
    int tallenna(Arvio arvio);
    void tallenna(List<Arvio> arviot);
    void paivita(Arvio arvio);
    List<Arvio> annaKaikki();
    List<Arvio> haeUudemmat(DateTime timestamp);
    List<Arvio> haeAsiakkaanArviot(int asiakas_id);
}
