using System;
using System.Collections.Generic;

using asiakashallinta;

/// <summary>
/// Storage of Toimipiste: implemented by ToimipisteDAO (server) and ToimipisteLokaaliDAO (local).
/// </summary>
public interface IToimipisteDAO
{
    int tallenna(Toimipiste toimipiste);
    void tallenna(List<Toimipiste> toimipistet);
    void paivita(Toimipiste toimipiste);
    List<Toimipiste> annaKaikki();
    List<Toimipiste> haeUudemmat(DateTime timestamp);
}
