using System;
using System.Collections.Generic;

using asiakashallinta;

/// <summary>
/// Storage of Varasto: implemented by VarastoRepository (server) and VarastoLokaaliDAO (local).
/// </summary>
public interface IVarastoDAO
{
    int tallenna(Varasto varasto);
    void tallenna(List<Varasto> varastot);
    void paivita(Varasto varasto);
    Varasto annaVarasto(int id);
    List<Varasto> annaKaikki();
    List<Varasto> haeUudemmat(DateTime timestamp);
}
