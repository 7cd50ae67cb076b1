using System;
using System.Collections.Generic;

using asiakashallinta;

/// <summary>
/// Storage of Varaus: implemented by ReservationService (server) and VarausLokaaliDAO (local).
/// </summary>
public interface ReservationRepository
{
    int tallenna(Varaus varaus);
    void tallenna(List<Varaus> talletettavat);
    void paivita(Varaus varaus);
    Varaus anna(int id);
    List<Varaus> haeToistuvat(int toistuva_id);
    List<Varaus> haeSanalla(string[] hakusanat, bool haeTyontekijaa, bool poistetut, List<int> tyontekija_idt);
    List<Varaus> haeSanalla(string[] hakusanat, DateTime alku, DateTime loppu, bool haeTyontekijaa, bool poistetut, List<int> tyontekija_idt);
    List<Varaus> haeUudemmat(DateTime timestamp);
    List<LaskutettuVaraus> haeLaskutetutVaraukset(DateTime alku, DateTime loppu);
    List<LaskutettuVaraus> haeKayntiVaraukset(DateTime alku, DateTime loppu);
}
