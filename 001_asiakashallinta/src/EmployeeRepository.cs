using System;
using System.Collections.Generic;

using asiakashallinta;

/// <summary>
/// Storage of Tyontekija: implemented by EmployeeRepository2 (server) and TyontekijaLokaaliDAO (local).
/// </summary>
public interface EmployeeRepository
{
    int tallenna(Tyontekija tyontekija);
    void tallenna(List<Tyontekija> tyontekijat);
    Tyontekija annaTyontekija(int id);
    void paivita(Tyontekija tyontekija);
    List<Tyontekija> haeUudemmat(DateTime timestamp);
    List<Tyontekija> annaKaikki();
    Tyontekija kirjauduSisaan(string tunnus, string salasana);
}
