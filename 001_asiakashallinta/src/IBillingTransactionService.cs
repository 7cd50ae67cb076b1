using System;
using System.Collections.Generic;

using asiakashallinta;

/// <summary>
/// Storage of Laskutapahtuma: implemented by BillingTransactionService (server) and BillingTransactionService2 (local).
/// </summary>
public interface IBillingTransactionService
{
    int tallenna(Laskutapahtuma laskutapahtuma);
    void tallenna(List<Laskutapahtuma> laskutapahtumat);
    void paivita(Laskutapahtuma laskutapahtuma);
    List<Laskutapahtuma> annaKaikki();
    Laskutapahtuma annaLaskutapa(int id);
    List<Laskutapahtuma> haeUudemmat(DateTime timestamp);
    List<Laskutapahtuma> haeLaskuilla(List<Lasku> laskut);
    List<Laskutapahtuma> haeAsiakkaalla(int asiakas_id);
}
