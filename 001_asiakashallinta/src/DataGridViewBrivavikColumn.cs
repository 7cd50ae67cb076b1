using System.Windows.Forms;
using asiakashallinta;

/// <summary>
/// Varausnäkymän pystynäkymän sarake, jonka solut piirtävät varauksen lisävärit (DataGridViewBrivavikCell).
/// </summary>
public class DataGridViewBrivavikColumn : DataGridViewColumn
{
    public DataGridViewBrivavikColumn() : base(new DataGridViewBrivavikCell())
    {
    }
}
