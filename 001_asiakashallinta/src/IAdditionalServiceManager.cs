using System;
using System.Collections.Generic;

using asiakashallinta;

/// <summary>
/// Storage of Lisapalvelu: implemented by LisapalveluDAO (server) and AdditionalServiceManager (local).
/// </summary>
public interface IAdditionalServiceManager
{
    int tallenna(Lisapalvelu lisapalvelu);
    void tallenna(List<Lisapalvelu> lista);
    void paivita(Lisapalvelu lisapalvelu);
    List<Lisapalvelu> annaKaikki();
    List<Lisapalvelu> haeKaynnilla(int kaynti_id);
    List<Lisapalvelu> haeUudemmat(DateTime timestamp);
}
