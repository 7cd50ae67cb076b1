using System.Windows.Forms;

/// <summary>
/// Välilehden sisältö, kun yhtään toimipistettä ei ole: kertoo, mistä toimipiste lisätään.
/// </summary>
public class EiToimipisteitaLomake : UserControl
{
    private Label label_ohje;

    public EiToimipisteitaLomake()
    {
        label_ohje = new Label();
        label_ohje.Name = "label_ohje";
        label_ohje.Dock = DockStyle.Fill;
        label_ohje.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
        label_ohje.Text = Translator.Translate("EiToimipisteitaLomake", "label_ohje");
        Controls.Add(label_ohje);
        Dock = DockStyle.Fill;
        Text = Translator.Translate("EiToimipisteitaLomake", "otsikko");
    }
}
