/*
 * Gives the SettingsForm partial class one log4net logger shared by all instances.
 */
using System.Windows.Forms;
using log4net;
using asiakashallinta;
using MySql.Data.MySqlClient;
using System.Media;

public partial class SettingsForm : Form
{
    private static ILog log = LogManager.GetLogger(typeof(SettingsForm));
}
