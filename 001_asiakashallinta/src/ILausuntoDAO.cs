using System;
using System.Collections.Generic;

using asiakashallinta;

/// <summary>
/// Storage of Lausunto: implemented by StatementService (server) and LausuntoLokaaliDAO (local).
/// </summary>
public interface ILausuntoDAO
{
    int tallenna(Lausunto lausunto);
    void tallenna(List<Lausunto> lausunnot);
    void paivita(Lausunto lausunto);
    List<Lausunto> annaKaikki();
    List<Lausunto> haeUudemmat(DateTime timestamp);
    List<Lausunto> haeAsiakkaanLausunnot(int asiakas_id);
}
