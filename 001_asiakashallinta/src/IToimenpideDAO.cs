using System;
using System.Collections.Generic;

using asiakashallinta;

/// <summary>
/// Storage of Toimenpide: implemented by ToimenpideDAO (server) and ToimenpideLokaaliDAO (local).
/// </summary>
public interface IToimenpideDAO
{
    int tallenna(Toimenpide tp);
    void tallenna(List<Toimenpide> lista);
    void paivita(Toimenpide tp);
    Toimenpide annaToimenpide(int id);
    List<Toimenpide> annaKaikki();
    List<Toimenpide> haeUudemmat(DateTime timestamp);
}
