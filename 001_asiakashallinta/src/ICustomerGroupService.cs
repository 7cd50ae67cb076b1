using System;
using System.Collections.Generic;

using asiakashallinta;

/// <summary>
/// Storage of Asiakasryhma: implemented by CustomerGroupService (server) and CustomerGroupService2 (local).
/// </summary>
public interface ICustomerGroupService
{
    int tallenna(Asiakasryhma aryhma);
    void tallenna(List<Asiakasryhma> aryhmat);
    void paivita(Asiakasryhma aryhma);
    List<Asiakasryhma> annaKaikki();
    List<Asiakasryhma> haeUudemmat(DateTime timestamp);
}
