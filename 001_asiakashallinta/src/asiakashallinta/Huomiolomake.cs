/*
 * Shows an exception in a fixed-size dialog with an option to report it and, when
 * ServiceFactory.offline is set, a choice about what happens on close. The constructor stores the
 * exception, swaps the designer placeholder texts for translated ones and fills the read-only text
 * box. The send button reports the stored exception, and closing the form by any means runs the
 * offline check.
 */
using System;
using System.Windows.Forms;
using Utils;

namespace asiakashallinta {
	public partial class Huomiolomake : BrivavikForm {
		/// <summary>
		/// The send button reports this stored exception, not the text box, whose text may have
		/// been replaced by the hint.
		/// </summary>
		System.Exception virhe;

		public Huomiolomake(Exception ex) {
			virhe = ex;

			InitializeComponent();
			// Must run after InitializeComponent, which creates the controls it writes to.
			paivitaTekstit();
			
			textKuvaus.Text = ex.ToString();
			// ToString includes inner exceptions, so a SocketException nested anywhere in the
			// chain is detected by its type name; the connection hint then replaces the text.
			if(ex.ToString().Contains("System.Net.Sockets.SocketException")) {
				textKuvaus.Text = Translator.Translate("Huomiolomake", "tod_nak_yhteysvirhe");
			}
			
			// The checkbox only matters when ServiceFactory.offline is set, the same condition
			// checked on close.
			if(!ServiceFactory.offline) {
				checkEiOfflineen.Visible = false;
			}
		}
		
		void paivitaTekstit() {
			this.Text = Translator.Translate("Huomiolomake", "form_otsikko");
			labelOhje.Text = Translator.Translate("Huomiolomake", "label_ohje");
			labelPoikkeus.Text = Translator.Translate("Huomiolomake", "label_poikkeus");
			buttonLaheta.Text = Translator.Translate("Huomiolomake", "button_laheta");
			buttonSulje.Text = Translator.Translate("Huomiolomake", "button_sulje");
			checkEiOfflineen.Text = Translator.Translate("Huomiolomake", "check_ei_offlineen");
		}
		
		void ButtonSuljeClick(object sender, EventArgs e) {
			Close();
		}
		
		void ButtonLahetaClick(object sender, EventArgs e) {
			// The form stays open after either outcome, so the user can send again.
			if(ErrorDialog.raportoiVirhe(this.virhe, false, true)) {
				Utils.MessageBoxExLib.MessageBoxEx mb = ServiceFactory.CreateMessageBox();
				mb.Caption = Translator.Translate("Huomiolomake", "raportti_onnistui_otsikko");
				mb.Text = Translator.Translate("Huomiolomake", "raportti_onnistui");
				mb.Show();
			} else {
				Utils.MessageBoxExLib.MessageBoxEx mb = ServiceFactory.CreateMessageBox();
				mb.Caption = Translator.Translate("Huomiolomake", "raportti_epaonnistui_otsikko");
				mb.Text = Translator.Translate("Huomiolomake", "raportti_epaonnistui");
				mb.Show();
			}
		}

		void HuomiolomakeFormClosed(object sender, System.Windows.Forms.FormClosedEventArgs e) {
			// Going offline is the default, because the box starts unchecked.
			if(!checkEiOfflineen.Checked && ServiceFactory.offline) {
				ServiceFactory.offlineenMeno();
			}
		}
	}
}
