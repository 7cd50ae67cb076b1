using System.Windows.Forms;

/// <summary>
/// Base of the two panels that fill the main window: the booking tabs (TabsForm) and the button
/// panel (Painikelomake). Each flag is set while its panel is being opened and cleared when the
/// panel is shown, so the main window does not open a second one meanwhile.
/// </summary>
public class BaseForm : Form
{
    public static bool Valilehdetlomake_kutsuttu;
    public static bool Painikelomakeavattu;
}
