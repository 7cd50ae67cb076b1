using System;
using System.Collections.Generic;
using System.Data;

using asiakashallinta;

/// <summary>
/// Storage of : implemented by MuistioDAO (server) and MuistioLokaaliDAO (local).
/// </summary>
public interface IMuistioDAO
{
    DataTable lueMuistio();
    void tallennaMuistio(DataTable muistio);
}
