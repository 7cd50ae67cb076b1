using System;
using System.Collections.Generic;

/// <summary>
/// One record type in the synchronisation of buffered local rows to the server
/// (SynkrottavaTietotyyppi&lt;T&gt;, listed in GeneerinenSynkro.tietotyypit).
/// </summary>
public interface ISynkrottavaTietotyyppi
{
    void nollaaTilanne();
    void tyhjennaPuskuri();
    void haeSynkrottavat();
    void paivitaRiippuvuus(Type tyyppi, int lokaaliId, int nettiId);
    bool annaSynkroSuoritettu();
    List<Type> annaTamaRiippuu();
    bool onkoSynkronoitavissa();
}
