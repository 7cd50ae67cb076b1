using System;
using System.Windows.Forms;
using System.Runtime.InteropServices;

namespace asiakashallinta {
    public class BrivavikMessageFilter : IMessageFilter {
        [DllImport("user32.dll")]
        private static extern short GetKeyState(int nVirtKey);

        public bool PreFilterMessage(ref Message m) {
            int WM_KEYDOWN = 0x0100;
            int VK_CONTROL = 0x0011;
            int VK_D = 0x0044;
            if (m.Msg == WM_KEYDOWN) {
                var wP = m.WParam;
                if (wP.ToInt32() == VK_D && ((GetKeyState(VK_CONTROL) & (1 << 15)) == (1 << 15)) && MainForm.Instance != null) {
                    MainForm.Instance.DebugWindow.piilota_tai_nayta();
                    return true;
                }
            }
            return false;
        }
    }
}
