using System;
using System.Collections.Generic;

using asiakashallinta;

/// <summary>
/// Storage of Varastotapahtuma: implemented by VarastotapahtumaRepository (server) and VarastotapahtumaLokaaliDAO (local).
/// </summary>
public interface IVarastotapahtumaDAO
{
    int tallenna(Varastotapahtuma varastotapa);
    void tallenna(List<Varastotapahtuma> vtapahtumat);
    void paivita(Varastotapahtuma varastotapa);
    Varastotapahtuma annaVarastotapa(int id);
    List<Varastotapahtuma> annaKaikki();
    List<Varastotapahtuma> haeUudemmat(DateTime timestamp);
}
