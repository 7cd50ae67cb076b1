using System;
using System.Collections.Generic;

using asiakashallinta;

/// <summary>
/// Storage of PalvelunToimenpide: implemented by PalvelunToimenpideDAO (server) and PalvelunToimenpideLokaaliDAO (local).
/// </summary>
public interface IPalvelunToimenpideDAO
{
    int tallenna(PalvelunToimenpide ltpide);
    void tallenna(List<PalvelunToimenpide> lista);
    void paivita(PalvelunToimenpide ltpide);
    LahetteenToimenpide annaLahetteenToimenpidePalvelunToimenpiteenPerusteella(PalvelunToimenpide pTpide);
    List<PalvelunToimenpide> annaKaikki();
    PalvelunToimenpide annaPalvelunToimenpide(int id);
    List<PalvelunToimenpide> haeUudemmat(DateTime timestamp_in);
    List<PalvelunToimenpide> annaAsiakkaanPalvelunToimenpiteet(int asiakas_id);
    List<PalvelunToimenpide> annaKaynninPalvelunToimenpiteet(int kaynti_id);
}
