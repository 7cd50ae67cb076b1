/*
 * Gathers application-wide constants: the version and demo title strings, file and key names, two
 * integer settings and three fixed dates.
 */
using System;

public static class AppConstants
{
    public const string Version = "1.0.19.10";
    public const string Demo2008Title = "Brivavik 2008 - Demo";
    public const string Demo2009Title = "Brivavik 2009 - Demo";
    public const string demo_otsikko_2011 = "Brivavik 2011 - Demo";
    public const string SettingsFileName = "asetukset.cxml";
    public const string OpeningHours = "aukiolot";
    public const string CodeFileName = "code.lf";
    public const string NameKey = "nimi";
    public const int EnsimmainenLokaaliId = -2;
    public const int TietotyyppejaSynkrossa = 31;

    /// <summary>
    /// Dates cannot be const in C#, so these are static fields that are set once, when the class is
    /// first used.
    /// </summary>
    public static DateTime FarFutureDate = new DateTime(3001, 01, 30);
    public static DateTime FarFutureStartDate = new DateTime(3001, 01, 01);
    public static DateTime virhe_datetime = new DateTime(1900, 01, 01);
}
