using System.Windows.Forms;

namespace asiakashallinta
{
    /// <summary>
    /// Base of the program's own windows. TabsForm hides and shows every open window whose
    /// direct base is this class.
    /// </summary>
    public class BrivavikForm : Form
    {
    }
}
