using System;
using System.Collections.Generic;

using asiakashallinta;

/// <summary>
/// Storage of Tuote: implemented by TuoteDAO (server) and TuoteLokaaliDAO (local).
/// </summary>
public interface ITuoteDAO
{
    int tallenna(Tuote tuote);
    void tallenna(List<Tuote> tuotteet);
    void paivita(Tuote tuote);
    Tuote annaTuote(int id);
    List<Tuote> annaKaikki();
    List<Tuote> haeUudemmat(DateTime timestamp);
}
