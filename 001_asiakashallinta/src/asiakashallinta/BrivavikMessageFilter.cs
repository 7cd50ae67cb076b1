/*
 * Application-wide message filter that shows or hides the debug window on Ctrl+D.
 */
using System;
using System.Windows.Forms;

namespace asiakashallinta {
    public class BrivavikMessageFilter : IMessageFilter {
        public bool PreFilterMessage(ref Message m) {
            int WM_KEYDOWN = 0x0100;
            int VK_D = 0x0044;
            if (m.Msg == WM_KEYDOWN) {
                var wP = m.WParam;
                // Returning true consumes the key press, so no control receives Ctrl+D. It does
                // this only once the main form exists.
                if (wP.ToInt32() == VK_D && (Control.ModifierKeys & Keys.Control) == Keys.Control && MainForm.Instance != null) {
                    MainForm.Instance.DebugWindow.piilota_tai_nayta();
                    return true;
                }
            }
            return false;
        }
    }
}
