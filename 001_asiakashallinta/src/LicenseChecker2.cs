using System;
using System.Collections.Generic;
using System.Windows.Forms;

/// <summary>
/// Avoinna olevien lomakkeiden kirjanpito: varausnäkymän ajastetut päivitykset ja
/// automaattivieritys odottavat, kun varauslomake on auki.
/// </summary>
public static class LicenseChecker2
{
    private static List<Form> avatut = new List<Form>();

    /// <summary>Välilehtilomake, jolla varausnäkymät ovat.</summary>
    public static TabsForm TabsFormInstance;

    public static void RegisterForm(Form lomake)
    {
        if (!avatut.Contains(lomake))
        {
            avatut.Add(lomake);
        }
    }

    public static void UnregisterForm(Form lomake)
    {
        avatut.Remove(lomake);
    }

    /// <summary>
    /// Onko jokin varauslomake auki: silloin varausnäkymää ei päivitetä eikä vieritetä ajastetusti.
    /// </summary>
    public static bool AjastettuVarausIkkunaAuki()
    {
        foreach (Form lomake in avatut)
        {
            if (lomake is ReservationForm && !lomake.IsDisposed)
            {
                return true;
            }
        }
        return false;
    }
}
