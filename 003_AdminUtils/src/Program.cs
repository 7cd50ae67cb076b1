/*
 * An administrator command-line tool that, given "change_save_directory" and a number, turns the
 * number into a save folder, creates the folder if it is missing and records the choice under
 * HKLM. Main checks the administrator role before anything else. The folder path and the registry
 * subkey name both end with the last folder name of the startup path. Any error is printed, then
 * the program waits for Enter.
 */
using Microsoft.Win32;
using System;
using System.IO;
using System.Security.AccessControl;
using System.Security.Principal;
using System.Windows.Forms;
namespace AdminUtils {
	class Program {
		private static string RekisteriPolku = "Software\\Contoso\\Brivavik";
		private static string RekisteriAvain = "TallennusKansio";
		
		public enum Kansiot {
			OhjelmanAsennuskansio,
			Kayttajakohtainen,
			Yhteinen
		}

		public static void Main(string[] args) {
			try {
				if (!adminKayttaja())
					throw new Exception("Suorita järjestelmänvalvojan oikeuksilla.");
				if (args.Length >= 2 && args[0] == "change_save_directory") {
					// Non-numeric input throws and lands in the catch. A number outside 0–2 still
					// casts, but the lookup then returns a null path and CreateDirectory throws
					// before the registry is written.
					Kansiot kohde = (Kansiot)Convert.ToInt32(args[1]);
					VaihdaTallennuskansio(kohde);
				}
			}
			catch (Exception ex) {
				Console.WriteLine(ex.ToString());
				// Keeps the console open so the printed error can be read.
				Console.ReadLine();
			}
		}

		private static void VaihdaTallennuskansio(Kansiot kohde) {
			string kohdeKansio = AnnaKaytettavaKansio(kohde);
			if (!Directory.Exists(kohdeKansio)) {
				var dirInfo = Directory.CreateDirectory(kohdeKansio);
				if (kohde == Kansiot.Yhteinen) { // lisää oikeudet uudelle kansiolle
					SecurityIdentifier ryhmä = new SecurityIdentifier(WellKnownSidType.BuiltinUsersSid, null);
					// ObjectInherit with InheritOnly grants Users full control of files created
					// inside the folder, not of the folder itself.
					FileSystemAccessRule oikeudet = new FileSystemAccessRule(ryhmä, FileSystemRights.FullControl,
						InheritanceFlags.ObjectInherit, PropagationFlags.InheritOnly, AccessControlType.Allow);
					var sacl = dirInfo.GetAccessControl();
					sacl.AddAccessRule(oikeudet);
					dirInfo.SetAccessControl(sacl);
				}
			}

			// Each install folder name gets its own subkey. The stored value is the enum ordinal,
			// for example 2 for Yhteinen.
			var rekisteriAvain = Registry.LocalMachine.CreateSubKey(RekisteriPolku + "\\" + asennuskansionLoppu());
			rekisteriAvain.SetValue(RekisteriAvain, (Int32)kohde);
		}

		/// <summary>Palauttaa ohjelman asennuskansioon verrattuna annettua kohdetta vastaavan kansion polun</summary>
		private static string AnnaKaytettavaKansio(Kansiot kohde) {
			switch (kohde) {
				case Kansiot.Yhteinen:
					return Application.CommonAppDataPath + "\\" + asennuskansionLoppu();
				case Kansiot.OhjelmanAsennuskansio:
					return Application.StartupPath;
				case Kansiot.Kayttajakohtainen:
					return Application.UserAppDataPath + "\\" + asennuskansionLoppu();
				default:
					return null;
			}
		}

		/// <summary>Ohjelman asennuskansion viimeinen kansio</summary>
		private static string asennuskansionLoppu() {
			string asennuskansio = Application.StartupPath;
			string[] asennuskansionKansiot = asennuskansio.Split(Path.DirectorySeparatorChar);
			// For example, "C:\Apps\Brivavik" gives "Brivavik".
			return asennuskansionKansiot[asennuskansionKansiot.Length - 1];
		}

		private static bool adminKayttaja() {
			WindowsIdentity identiteetti = WindowsIdentity.GetCurrent();
			WindowsPrincipal principal = new WindowsPrincipal(identiteetti);
			return principal.IsInRole(WindowsBuiltInRole.Administrator);
		}
	}
}
