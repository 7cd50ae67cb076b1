/// <summary>
/// Tietoja ohjelmasta virheraporttia varten.
/// </summary>
public static class AppInfo
{
    /// <summary>Versio: lisensoitu tai demo.</summary>
    public static string Edition
    {
        get { return LicenseForm.IsDemo ? "demo" : "lisensoitu"; }
    }
}
