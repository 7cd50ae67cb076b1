using System;
using System.Collections.Generic;

using asiakashallinta;

/// <summary>
/// Storage of Lasku: implemented by InvoiceService (server) and LaskuLokaaliDAO (local).
/// </summary>
public interface InvoiceRepository
{
    int tallenna(Lasku lasku);
    List<Lasku> annaValilta(string haku, DateTime alku, DateTime loppu);
    List<Lasku> haeHakusanalla(string haku);
    void tallenna(List<Lasku> laskut);
    void paivita(Lasku lasku);
    List<Lasku> annaKaikki();
    List<Lasku> haeUudemmat(DateTime timestamp);
}
