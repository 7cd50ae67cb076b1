using System;
using System.Collections.Generic;
using System.Windows.Forms;
using asiakashallinta;

/// <summary>
/// Pikatyövuoron asetuksessa kysyy, käytetäänkö jaksolla voimassa olevaa työvuorolistaa
/// vai luodaanko uusi. ShowDialog palauttaa No, kun valittu lista käytetään (valittu()),
/// Yes, kun luodaan uusi, ja Cancel, kun toiminto perutaan.
/// </summary>
public partial class ShiftListPickerDialog : BrivavikForm
{
    public ShiftListPickerDialog(List<Tyovuorolista> listat, DateTime alku, DateTime loppu)
    {
        InitializeComponent();
        this.Text = Translator.Translate("Tyovuorolistavalinta", "otsikko");
        label_ohje.Text = Translator.Translate("Tyovuorolistavalinta", "label_ohje")
            + " " + alku.ToString("dd.MM.yyyy") + " - " + loppu.ToString("dd.MM.yyyy");
        button_kayta.Text = Translator.Translate("Tyovuorolistavalinta", "button_kayta");
        button_uusi.Text = Translator.Translate("Tyovuorolistavalinta", "button_uusi");
        button_peruuta.Text = Translator.Translate("Tyovuorolistavalinta", "button_peruuta");
        foreach (Tyovuorolista lista in listat)
        {
            lista.naytaPitkaNimi = true;
            listBox_listat.Items.Add(lista);
        }
        if (listBox_listat.Items.Count > 0)
        {
            listBox_listat.SelectedIndex = 0;
        }
    }

    /// <summary>
    /// Palauttaa valitun työvuorolistan tai null.
    /// </summary>
    public Tyovuorolista valittu()
    {
        return listBox_listat.SelectedItem as Tyovuorolista;
    }

    void ListBox_listatSelectedIndexChanged(object sender, EventArgs e)
    {
        button_kayta.Enabled = listBox_listat.SelectedItem != null;
    }
}
