using System;
using System.Collections.Generic;

using asiakashallinta;

/// <summary>
/// Storage of LahetteenToimenpide: implemented by LahetteenToimenpideDAO (server) and LahetteenToimenpideLokaaliDAO (local).
/// </summary>
public interface ILahetteenToimenpideDAO
{
    int tallenna(LahetteenToimenpide ltpide);
    void tallenna(List<LahetteenToimenpide> lista);
    void paivita(LahetteenToimenpide ltpide);
    List<LahetteenToimenpide> annaKaikki();
    LahetteenToimenpide annaLahetteenToimenpide(int id);
    List<LahetteenToimenpide> haeUudemmat(DateTime timestamp_in);
    List<LahetteenToimenpide> annaAsiakkaanLahetteenToimenpiteet(int asiakas_id);
    void poistaKaikkiAnnetunLahetteenToimenpiteet(int lahete_id);
}
