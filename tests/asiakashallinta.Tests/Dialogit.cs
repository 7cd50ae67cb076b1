using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Windows.Forms;

/// <summary>
/// Answers the modal dialogs that the program opens while a test drives it, as a user would:
/// a background thread waits for each dialog and presses its button on the window's own thread.
/// </summary>
static class Dialogit
{
    // Raised for every new test: a helper thread that is still waiting for its dialog gives up,
    // so that it can't answer a dialog of the next test.
    private static int kierros;

    public static void Peru()
    {
        Interlocked.Increment(ref kierros);
    }

    /// <summary>
    /// Presses, in order, the MessageBoxEx buttons whose values are given ("kylla", "ei", "ok",
    /// ...). Returns the texts that the dialogs showed; read it once the dialogs have been answered.
    /// </summary>
    public static List<string> Vastaa(params string[] vastaukset)
    {
        List<string> tekstit = new List<string>();
        int oma = kierros;
        Thread saie = new Thread(delegate ()
        {
            foreach (string vastaus in vastaukset)
            {
                Form dialogi = Odota(oma, f => f.Name == "MessageBoxEx" && f.Visible && !f.Disposing && f.Controls.Find(vastaus, true).Length > 0);
                if (dialogi == null)
                    return;
                dialogi.Invoke((MethodInvoker)delegate
                {
                    lock (tekstit)
                        tekstit.Add(dialogi.Controls.Find("label_teksti", true)[0].Text);
                    ((Button)dialogi.Controls.Find(vastaus, true)[0]).PerformClick();
                });
                // The next dialog is another window.
                while (!dialogi.IsDisposed && dialogi.Visible)
                    Thread.Sleep(20);
            }
        });
        saie.IsBackground = true;
        saie.Start();
        return tekstit;
    }

    /// <summary>Runs toiminto on the first open form of type T, once it is shown.</summary>
    public static void Kasittele<T>(Action<T> toiminto) where T : Form
    {
        int oma = kierros;
        Thread saie = new Thread(delegate ()
        {
            T lomake = (T)Odota(oma, f => f is T && f.Visible);
            if (lomake != null)
                lomake.Invoke((MethodInvoker)delegate { toiminto(lomake); });
        });
        saie.IsBackground = true;
        saie.Start();
    }

    private static Form Odota(int oma, Func<Form, bool> ehto)
    {
        DateTime raja = DateTime.Now.AddSeconds(30);
        while (DateTime.Now < raja && oma == kierros)
        {
            Form loydetty = null;
            try
            {
                loydetty = Application.OpenForms.Cast<Form>().FirstOrDefault(ehto);
            }
            catch (InvalidOperationException)
            {
                // The list changed while it was read.
            }
            if (loydetty != null && loydetty.IsHandleCreated)
                return loydetty;
            Thread.Sleep(20);
        }
        return null;
    }
}
