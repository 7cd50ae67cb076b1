/*
 * Windows Forms window that fetches account lists and account statements through the external
 * helper Pankkiyhteys.exe. Each request writes a configuration file from the settings and opens a
 * loopback TCP listener on the configured port. It then starts the helper with the port, the
 * client certificate serial and three arguments, reads the whole reply as UTF-8, and deletes the
 * file again. The list button fills the combo box from the reply's FileDescriptor elements. The
 * statement button then sends the chosen file reference and hands the decoded T10 lines to a
 * transaction form.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Windows.Forms;
using System.Xml;
using asiakashallinta.Taulut;
using asiakashallinta.Lisatiedot;
using asiakashallinta.Henkilo;
using asiakashallinta.Varaukset;
using asiakashallinta.Tapahtumat;
using asiakashallinta.Tuntiveloitukset;
using asiakashallinta.Tulosteet;
using Utils;
using Utils.MessageBoxExLib;

namespace asiakashallinta
{
	public class KonekTiliotelomake : BrivavikForm
	{
		private static log4net.ILog log = log4net.LogManager.GetLogger( typeof( KonekTiliotelomake ) );
    /// <summary>
    /// Size in bytes of each read from the helper's stream.
    /// </summary>
    private const int read_size = 16384;
    /// <summary>
    /// Milliseconds to wait for the helper to connect; 120000 is two minutes.
    /// </summary>
    private const int yhteyden_odotus = 120000;

    /// <summary>
    /// Static, so every instance of the form shares one listener; it is created once, then started
    /// and stopped around each request.
    /// </summary>
    private static TcpListener listener = null;
    /// <summary>
    /// Relative path, so the file is written to and deleted from the current working directory.
    /// </summary>
    private const string config_tiedosto = "Pankkiyhteys.exe.config";
		
		private System.Windows.Forms.Button button_lue_tilit;
		private System.Windows.Forms.Label label_ohje;
		private System.Windows.Forms.Button button_lue_tiliote;
		private System.Windows.Forms.ComboBox combo_tilit;
		
		private System.ComponentModel.IContainer components;
		
		public KonekTiliotelomake()
		{
			//
			// The InitializeComponent() call is required for Windows Forms designer support.
			//
			InitializeComponent();
			
			paivitaTekstit();
			
			// Without the license the statement button can never enable either, because only a
			// successful list enables it.
			if( !( LicenseForm.SalliKonekTiliotePankista ) )
			{
				button_lue_tilit.Enabled = false;
			}
		}
		
		private void paivitaTekstit()
		{
			this.Text = Translator.Translate( "KonekTiliotelomake", "form_otsikko" );
			
			if( LicenseForm.SalliKonekTiliotePankista )
			{
				label_ohje.Text = Translator.Translate( "KonekTiliotelomake", "label_ohje" );
			}
			else
			{
				label_ohje.Text = Translator.Translate( "KonekTiliotelomake", "label_ohje_demo" );
			}
			
			button_lue_tiliote.Text = Translator.Translate( "KonekTiliotelomake", "button_lue_tiliote" );
			button_lue_tilit.Text = Translator.Translate( "KonekTiliotelomake", "button_lue_tilit" );
		}
		
		/// <summary>
		/// Quotes a value for Windows command-line parsing when it contains a space, tab or quote.
		/// Backslashes are counted: before a quote they are doubled plus one, before other
		/// characters they are kept, and at the end they are doubled because the closing quote
		/// follows. For example, a"b becomes "a\"b" and x y\ becomes "x y\\". A null or empty value
		/// is returned as it is and so adds no text between the separating spaces.
		/// </summary>
		private static string komentoriviArvo( string arvo )
		{
			if( string.IsNullOrEmpty( arvo ) || arvo.IndexOfAny( new char[] { ' ', '\t', '"' } ) < 0 )
			{
				return arvo;
			}
			
			StringBuilder sb = new StringBuilder( "\"" );
			int kenoviivat = 0;
			foreach( char merkki in arvo )
			{
				if( merkki == '\\' )
				{
					kenoviivat++;
					continue;
				}
				sb.Append( '\\', merkki == '"' ? kenoviivat * 2 + 1 : kenoviivat );
				kenoviivat = 0;
				sb.Append( merkki );
			}
			sb.Append( '\\', kenoviivat * 2 );
			sb.Append( '"' );
			return sb.ToString();
		}
		
		/// <summary>
		/// Runs one helper exchange and returns its reply text, or null after logging any failure;
		/// callers treat null as an error.
		/// </summary>
		private string pankki_yhteys( string para1, string para2, string para3 )
		{
			try
			{
        // The configuration file must exist before the helper is started.
        luo_config_tiedosto();
        
        // The listener listens before the helper starts, so a helper that answers at once finds it.
        if( listener == null )
				{
					listener = new TcpListener( IPAddress.Loopback, Settings.Pankki_portti );
				}
				
				listener.Start();
        
        // Helper arguments in order: port, client certificate serial, then para1, para2 and para3.
        System.Diagnostics.Process.Start( "Pankkiyhteys.exe", Settings.Pankki_portti + " " + komentoriviArvo( Settings.Pankki_client_cert_serial ) + " " + komentoriviArvo( para1 ) + " " + komentoriviArvo( para2 ) + " " + komentoriviArvo( para3 ) );
				
				// Waits for the helper to connect, at most yhteyden_odotus milliseconds; a helper that
				// never connects ends in the error below instead of a frozen window.
				System.Threading.Tasks.Task<TcpClient> yhteys = listener.AcceptTcpClientAsync();
				if( !yhteys.Wait( yhteyden_odotus ) )
				{
					throw new TimeoutException( "Pankkiyhteys.exe ei vastannut." );
				}
				TcpClient client = yhteys.Result;
				
				NetworkStream stream = client.GetStream();
				
				byte[] buffer = new byte[ read_size ];
				MemoryStream vastaanotettu = new MemoryStream();
				
				// The helper closes the connection after its reply, so reading goes on until then.
				int result;
				// Read returns 0 once the helper closes the connection, ending the loop with the
				// whole reply collected.
				while( ( result = stream.Read( buffer, 0, read_size ) ) > 0 )
				{
					vastaanotettu.Write( buffer, 0, result );
				}
				
				stream.Close();
				client.Close();
				listener.Stop();
        
        System.Threading.Thread.Sleep( 50 );
        
        poista_config_tiedosto();
				
				// The collected bytes are decoded as UTF-8 only after the connection has closed,
				// so multibyte characters split across reads stay intact.
				return Encoding.UTF8.GetString( vastaanotettu.ToArray() );
			}
			catch( Exception ex )
      {
        // Stopping the listener here lets the next request call Start on the same port again; the
        // configuration file is removed on this path too.
        if( listener != null )
        {
          listener.Stop();
        }
        
        poista_config_tiedosto();
        
        log.Error( ex.ToString() );
				return null;
			}
		}
    
    /// <summary>
    /// Builds the configuration text from five pieces, adding the second and fourth only when
    /// Pankki_debug is set. It then fills the placeholders ##1##, ##2## and ##3## with the bank URL
    /// and the client and server certificate serials.
    /// </summary>
    void luo_config_tiedosto()
    {
      string conftiedosto = TextDecoder.DecodedFirst;
      
      if( Settings.Pankki_debug )
      {
        conftiedosto += TextDecoder.DecodedSecond;
      }
      
      conftiedosto += TextDecoder.DecodedThird;
      
      if( Settings.Pankki_debug )
      {
        conftiedosto += TextDecoder.DecodedFourth;
      }
      
      conftiedosto += TextDecoder.DecodedFifth;
      
      conftiedosto = conftiedosto.Replace( "##1##", Settings.KaytossaOlevanPankinURL );
      conftiedosto = conftiedosto.Replace( "##2##", Settings.Pankki_client_cert_serial );
      conftiedosto = conftiedosto.Replace( "##3##", Settings.Pankki_server_cert_serial );
      
      try
      {
        // FileMode.Create overwrites a file left from an earlier run; any write error reaches the
        // catch in pankki_yhteys.
        FileStream fs = new FileStream( config_tiedosto, FileMode.Create );
        StreamWriter sw = new StreamWriter( fs, Encoding.UTF8 );
        sw.Write( conftiedosto );
        sw.Close();
      }
      catch( Exception ex ) { throw ex; }
    }
    
    void poista_config_tiedosto()
    {
      // Errors are ignored, so a missing file on the failure path causes no second exception.
      try { File.Delete( config_tiedosto ); }
      catch( Exception ) { }
    }

		
		void Button_lue_tilitClick(object sender, EventArgs e)
		{
			// All four bank settings must be non-empty before any request is made.
			if(
					Settings.Pankki_aineistoryhma.Length == 0
				||	Settings.Pankki_asiakasnumero.Length == 0
				|| 	Settings.Pankki_client_cert_serial.Length == 0
				||	Settings.Pankki_server_cert_serial.Length == 0
			)
			{
				MessageBoxEx mb = ServiceFactory.CreateMessageBox();
				mb.Caption = Translator.Translate( "KonekTiliotelomake", "ei_asetuksia_otsikko" );
				mb.Text = Translator.Translate( "KonekTiliotelomake", "ei_asetuksia" );
				mb.Show();
				return;
			}
			
			// Clearing and disabling first means a failed or empty list leaves the statement
			// button disabled.
			combo_tilit.Items.Clear();
			combo_tilit.Enabled = false;
			button_lue_tiliote.Enabled = false;
			
			string para1 = "Brivavik_1.0.19.10";
			string para2 = "TITO";
			string para3 = "ALL";
			string para4 = Settings.Pankki_asiakasnumero;
			string para5 = Settings.Pankki_aineistoryhma;
			string para6 = "tilit";
			
			// The sixth field is the date range of the listed files, "start:end", here the last month.
			String aikavali = DateTime.Now.AddMonths( -1 ).ToString( "yyyy-MM-dd" ) + ":" + DateTime.Now.ToString( "yyyy-MM-dd" );
			// Comma-separated fields in order: program identifier, customer number, file group,
			// TITO, ALL and the date range.
			String tiedot = para1 + "," + para4 + "," + para5 + "," + para2 + "," + para3 + "," + aikavali;

			String vastaus = pankki_yhteys( para6, tiedot, "" );
			
			// A reply that does not start with '<' is not treated as XML.
			if( vastaus == null || vastaus.StartsWith( "<" ) == false )
			{
				MessageBoxEx mb = ServiceFactory.CreateMessageBox();
				mb.Caption = Translator.Translate( "KonekTiliotelomake", "virhe_otsikko" );
				mb.Text = Translator.Translate( "KonekTiliotelomake", "virhe" );
				mb.Show();
				return;
			}
			
			XmlDocument xdoc = new XmlDocument();
			// With no resolver, loading the reply fetches no external DTDs or entities.
			xdoc.XmlResolver = null;
			xdoc.LoadXml( vastaus );
			// Matched by qualified name, so the prefix in the reply must be exactly c2b.
			XmlNodeList filedescriptors = xdoc.GetElementsByTagName( "c2b:FileDescriptor" );
			
			if( filedescriptors.Count > 0 )
			{
				foreach( XmlNode fd in filedescriptors )
				{
					string tilinnumero = "";
					string tunniste = "";
					
					// Children are matched by local name; if one repeats, the last occurrence
					// wins.
					foreach( XmlNode cn in fd.ChildNodes )
					{
						if( cn.LocalName == "FileReference" )
						{
							tunniste = cn.InnerText;
						}
						else if( cn.LocalName == "ServiceId" )
						{
							tilinnumero = cn.InnerText;
						}
					}
					
					// Descriptors lacking either the file reference or the service id are skipped.
					if( tilinnumero.Length > 0 && tunniste.Length > 0 )
					{
						Pankkitili pt = new Pankkitili( tilinnumero, tunniste );
						combo_tilit.Items.Add( pt );
					}
				}
				
				if( combo_tilit.Items.Count > 0 )
				{
					combo_tilit.Enabled = true;
					button_lue_tiliote.Enabled = true;
					// Selecting the first entry guarantees SelectedIndex is valid when the
					// statement button is pressed.
					combo_tilit.SelectedIndex = 0;
				}
			}
			
			return;
		}
		
		void Button_lue_tilioteClick(object sender, EventArgs e)
		{
			if( combo_tilit.SelectedIndex < 0 )
			{
				return;
			}
			
			string para1 = "Brivavik_1.0.19.10";
			string para2 = "TITO";
			string para3 = Settings.Pankki_asiakasnumero;
			string para4 = Settings.Pankki_aineistoryhma;
			string para5 = "tiliote";
			
			// Unlike the list request, this one carries only four fields, without ALL and the date
			// range.
			String tiedot = para1 + "," + para3 + "," + para4 + "," + para2;
			// The value sent is the file reference stored in the selected Pankkitili, not its
			// service id.
			String tilinnumero = ( combo_tilit.SelectedItem as Pankkitili ).Tunniste;

			String vastaus = pankki_yhteys( para5, tiedot, tilinnumero );
			
			// Only null is checked here; a non-XML reply fails in LoadXml and ends in the catch
			// below.
			if( vastaus == null )
			{
				MessageBoxEx mb = ServiceFactory.CreateMessageBox();
				mb.Caption = Translator.Translate( "KonekTiliotelomake", "virhe_otsikko" );
				mb.Text = Translator.Translate( "KonekTiliotelomake", "virhe" );
				mb.Show();
				return;
			}
			
			try
			{
				XmlDocument xdoc = new XmlDocument();
				xdoc.XmlResolver = null;
				xdoc.LoadXml( vastaus );
				XmlNodeList contents = xdoc.GetElementsByTagName( "c2b:Content" );

				// Exactly one Content element is required; with none or several, nothing is shown
				// and no message appears.
				if( contents.Count == 1 )
				{
					// The content is base64 text, decoded here as ASCII.
					string con = Encoding.ASCII.GetString( Convert.FromBase64String( contents[ 0 ].InnerText ) );
					List<Pankkitapahtuma> tapahtumat = new List<Pankkitapahtuma>();
					StringReader sr = new StringReader( con );
					string rivi;
					while( ( rivi = sr.ReadLine() ) != null )
					{
						// Only T10 lines become transactions, and those with an amount of zero or
						// less are dropped.
						if( rivi.StartsWith( "T10" ) )
						{
							Pankkitapahtuma pt = new Pankkitapahtuma( rivi );
							if( pt.Tapahtuman_rahamaara > 0 )
							{
								tapahtumat.Add( pt );
							}
						}
					}
					KonekTapahtumatlomake ktf = new KonekTapahtumatlomake( tapahtumat );
					// The transaction form opens as a child of the same MDI parent as this form.
					ktf.MdiParent = MdiParent;
					ktf.Show();
				}
			}
			catch( Exception ex )
			{
				log.Error( ex.ToString() );
				
				MessageBoxEx mb = ServiceFactory.CreateMessageBox();
				mb.Caption = Translator.Translate( "KonekTiliotelomake", "virhe_otsikko" );
				mb.Text = Translator.Translate( "KonekTiliotelomake", "virhe" );
				mb.Show();
			}
			return;
		}
		
		
		/*
		 * Clean up any resources being used.
		 */
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if( components != null )
				{
					components.Dispose();
				}
			}
			
			base.Dispose( disposing );
		}
		
		
		/// <summary>
		/// Designer layout; the combo box and the statement button start disabled, and the
		/// placeholder texts are replaced by paivitaTekstit in the constructor.
		/// </summary>
		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(KonekTiliotelomake));
			this.label_ohje = new System.Windows.Forms.Label();
			this.button_lue_tilit = new System.Windows.Forms.Button();
			this.combo_tilit = new System.Windows.Forms.ComboBox();
			this.button_lue_tiliote = new System.Windows.Forms.Button();
			this.SuspendLayout();
			// 
			// label_ohje
			// 
			this.label_ohje.Location = new System.Drawing.Point(12, 9);
			this.label_ohje.Name = "label_ohje";
			this.label_ohje.Size = new System.Drawing.Size(273, 72);
			this.label_ohje.TabIndex = 0;
			this.label_ohje.Text = "ohje";
			// 
			// button_lue_tilit
			// 
			this.button_lue_tilit.Location = new System.Drawing.Point(67, 92);
			this.button_lue_tilit.Name = "button_lue_tilit";
			this.button_lue_tilit.Size = new System.Drawing.Size(161, 34);
			this.button_lue_tilit.TabIndex = 3;
			this.button_lue_tilit.Text = "lue tilit";
			this.button_lue_tilit.UseVisualStyleBackColor = true;
			this.button_lue_tilit.Click += new System.EventHandler(this.Button_lue_tilitClick);
			// 
			// combo_tilit
			// 
			this.combo_tilit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.combo_tilit.Enabled = false;
			this.combo_tilit.FormattingEnabled = true;
			this.combo_tilit.Location = new System.Drawing.Point(12, 152);
			this.combo_tilit.Name = "combo_tilit";
			this.combo_tilit.Size = new System.Drawing.Size(273, 21);
			this.combo_tilit.TabIndex = 4;
			// 
			// button_lue_tiliote
			// 
			this.button_lue_tiliote.Enabled = false;
			this.button_lue_tiliote.Location = new System.Drawing.Point(67, 200);
			this.button_lue_tiliote.Name = "button_lue_tiliote";
			this.button_lue_tiliote.Size = new System.Drawing.Size(161, 34);
			this.button_lue_tiliote.TabIndex = 5;
			this.button_lue_tiliote.Text = "lue tiliote";
			this.button_lue_tiliote.UseVisualStyleBackColor = true;
			this.button_lue_tiliote.Click += new System.EventHandler(this.Button_lue_tilioteClick);
			// 
			// KonekTiliotelomake
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(297, 261);
			this.Controls.Add(this.button_lue_tiliote);
			this.Controls.Add(this.combo_tilit);
			this.Controls.Add(this.button_lue_tilit);
			this.Controls.Add(this.label_ohje);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "KonekTiliotelomake";
			this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
			this.Text = "KonekTiliotelomake";
			this.ResumeLayout(false);

		}
	}
}
