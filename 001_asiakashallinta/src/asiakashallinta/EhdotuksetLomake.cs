namespace asiakashallinta
{
    using System;
    using System.Collections.Generic;
    using System.Windows.Forms;

    /// <summary>
    /// Small borderless list that the invoice form shows under the description cell. Choosing an
    /// entry with the mouse or Enter raises EhdottajaEvent with the chosen text.
    /// </summary>
    public partial class EhdotuksetLomake : Form
    {
        public delegate void EhdottajaEventHandler(object sender, EhdottajaEventArgs e);

        public event EhdottajaEventHandler EhdottajaEvent;

        public EhdotuksetLomake()
        {
            InitializeComponent();
        }

        public void asetaEhdotukset(List<string> ehdotukset)
        {
            listEhdotukset.Items.Clear();
            foreach (string ehdotus in ehdotukset)
            {
                listEhdotukset.Items.Add(ehdotus);
            }
            // Ten rows at most are shown; a longer list scrolls.
            int rivit = Math.Min(Math.Max(ehdotukset.Count, 1), 10);
            this.ClientSize = new System.Drawing.Size(this.ClientSize.Width, rivit * listEhdotukset.ItemHeight + 4);
        }

        private void valitse()
        {
            if (listEhdotukset.SelectedIndex < 0 || EhdottajaEvent == null)
            {
                return;
            }
            EhdottajaEventArgs e = new EhdottajaEventArgs();
            e.Ehdotus = Convert.ToString(listEhdotukset.SelectedItem);
            EhdottajaEvent(this, e);
        }

        void ListEhdotuksetClick(object sender, EventArgs e)
        {
            valitse();
        }

        void ListEhdotuksetKeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Enter)
            {
                valitse();
            }
        }
    }
}
