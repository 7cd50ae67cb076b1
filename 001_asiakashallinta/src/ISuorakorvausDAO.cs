using System;
using System.Collections.Generic;

using asiakashallinta;

/// <summary>
/// Storage of Suorakorvaus: implemented by SuorakorvausDAO (server) and SuorakorvausLokaaliDAO (local).
/// </summary>
public interface ISuorakorvausDAO
{
    int tallenna(Suorakorvaus suorakorvaus);
    void tallenna(List<Suorakorvaus> suorakorvaukset);
    void paivita(Suorakorvaus suorakorvaus);
    List<Suorakorvaus> annaKaikki();
    List<Suorakorvaus> haeUudemmat(DateTime timestamp);
}
