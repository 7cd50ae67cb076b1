using System.Collections.Generic;
using asiakashallinta;

/// <summary>
/// Aukiolotlomake, jota AukioloPresenter ohjaa: välilehti (AukioloTab) kullekin toimipisteelle.
/// </summary>
public interface IAukioloView
{
    List<AukioloTab> lisaaValilehdet(List<Toimipiste> toimipisteet);
    void tietoaHaetaan();
    void tietoaEiHaeta();
    void muokkausPois();
}
