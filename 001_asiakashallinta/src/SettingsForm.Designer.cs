using System.Windows.Forms;

public partial class SettingsForm
{
    private System.Windows.Forms.TabControl tabControl1;
    private System.Windows.Forms.TabPage tab_ytiedot;
    private System.Windows.Forms.TabPage tabPage1;
    private System.Windows.Forms.TabPage tabPage3;
    private System.Windows.Forms.TabPage tabPage2;
    private System.Windows.Forms.TabPage tab_varit;
    private System.Windows.Forms.TabPage tab_ulkoasu;
    private System.Windows.Forms.TabPage tab_logo;
    private System.Windows.Forms.TabPage tab_muokattavat;
    private System.Windows.Forms.TabPage tab_turvallisuus;
    private System.Windows.Forms.TabPage tab_kela;
    private System.Windows.Forms.TabPage tabLaskutus;
    private System.Windows.Forms.TabPage tab_viestinta;
    private System.Windows.Forms.TabPage tab_pankki;
    private System.Windows.Forms.GroupBox group_ytiedot;
    private System.Windows.Forms.Label label_ynimi;
    private System.Windows.Forms.TextBox text_ynimi;
    private System.Windows.Forms.Label label_yosoite;
    private System.Windows.Forms.TextBox text_yosoite;
    private System.Windows.Forms.Label label_ypnumero;
    private System.Windows.Forms.TextBox text_ypnumero;
    private System.Windows.Forms.Label label_yppaikka;
    private System.Windows.Forms.TextBox text_yppaikka;
    private System.Windows.Forms.Label label_ypuhelin;
    private System.Windows.Forms.TextBox text_ypuhelin;
    private System.Windows.Forms.Label label_yfax;
    private System.Windows.Forms.TextBox text_yfax;
    private System.Windows.Forms.Label label_yemail;
    private System.Windows.Forms.TextBox text_yemail;
    private System.Windows.Forms.Label label_ywww;
    private System.Windows.Forms.TextBox text_ywww;
    private System.Windows.Forms.Label label_ytunnus;
    private System.Windows.Forms.TextBox text_ytunnus;
    private System.Windows.Forms.GroupBox group_tilinumerot;
    private System.Windows.Forms.Label label_tilinumero;
    private System.Windows.Forms.Label label_bic;
    private System.Windows.Forms.TextBox text_tili1_pankki;
    private System.Windows.Forms.TextBox text_tili1_numero;
    private System.Windows.Forms.TextBox text_tili1_bic;
    private System.Windows.Forms.TextBox text_tili2_pankki;
    private System.Windows.Forms.TextBox text_tili2_numero;
    private System.Windows.Forms.TextBox text_tili2_bic;
    private System.Windows.Forms.TextBox text_tili3_pankki;
    private System.Windows.Forms.TextBox text_tili3_numero;
    private System.Windows.Forms.TextBox text_tili3_bic;
    private System.Windows.Forms.TextBox text_tili4_pankki;
    private System.Windows.Forms.TextBox text_tili4_numero;
    private System.Windows.Forms.TextBox text_tili4_bic;
    private System.Windows.Forms.GroupBox groupBox1;
    private System.Windows.Forms.Label label_palvelinosoite;
    private System.Windows.Forms.TextBox boxi_palvelinosoite;
    private System.Windows.Forms.Label label_tietokanta;
    private System.Windows.Forms.TextBox boxi_tietokanta;
    private System.Windows.Forms.Label label_kayttajatunnus;
    private System.Windows.Forms.TextBox boxi_kayttajatunnus;
    private System.Windows.Forms.Label label_salasana;
    private System.Windows.Forms.TextBox boxi_salasana;
    private System.Windows.Forms.Label label_salasana_uudelleen;
    private System.Windows.Forms.TextBox boxi_salasana_uudelleen;
    private System.Windows.Forms.Label label_saie;
    private System.Windows.Forms.RadioButton radio_tiukka;
    private System.Windows.Forms.RadioButton radio_kevyt;
    private System.Windows.Forms.Label label_viive;
    private System.Windows.Forms.ComboBox combo_viive;
    private System.Windows.Forms.GroupBox groupBox3;
    private System.Windows.Forms.Label label_vanha_kayttajatunnus;
    private System.Windows.Forms.TextBox boxi_vanha_kayttajatunnus;
    private System.Windows.Forms.Label label_vanha_salasana;
    private System.Windows.Forms.TextBox boxi_vanha_salasana;
    private System.Windows.Forms.Label label_uusi_kayttajatunnus;
    private System.Windows.Forms.TextBox boxi_uusi_kayttajatunnus;
    private System.Windows.Forms.Label label_uusi_salasana;
    private System.Windows.Forms.TextBox boxi_uusi_salasana;
    private System.Windows.Forms.Label label_uusi_salasana_uudelleen;
    private System.Windows.Forms.TextBox boxi_uusi_salasana_uudelleen;
    private System.Windows.Forms.GroupBox groupBox2;
    private System.Windows.Forms.Label label_kieli;
    private System.Windows.Forms.ComboBox comboBox_kieli;
    private System.Windows.Forms.CheckedListBox checkedListBox1;
    private System.Windows.Forms.CheckedListBox checkedListBox3;
    private System.Windows.Forms.Label label_tuote_alv;
    private System.Windows.Forms.NumericUpDown numeric_tuote_alv;
    private System.Windows.Forms.Label label_palvelu_alv;
    private System.Windows.Forms.NumericUpDown numeric_palvelu_alv;
    private System.Windows.Forms.Label label_tyovuorokesto;
    private System.Windows.Forms.NumericUpDown numeric_tyovuorokesto;
    private System.Windows.Forms.Label label_varausyksikko;
    private System.Windows.Forms.ComboBox combo_varausyksikko;
    private System.Windows.Forms.Label label_varausyksikko_ohje;
    private System.Windows.Forms.Label label_nimet_naytto;
    private System.Windows.Forms.ComboBox combo_nimet_naytto;
    private System.Windows.Forms.Label label_nimet_haku;
    private System.Windows.Forms.ComboBox combo_nimet_haku;
    private System.Windows.Forms.Label label_tekija_jarj;
    private System.Windows.Forms.ComboBox combo_tekija_jarj;
    private System.Windows.Forms.GroupBox group_varit;
    private System.Windows.Forms.Label label_normaali1;
    private System.Windows.Forms.TextBox text_varaus;
    private System.Windows.Forms.Button button_tausta_varaus;
    private System.Windows.Forms.Button button_teksti_varaus;
    private System.Windows.Forms.TextBox text_nettivaraus;
    private System.Windows.Forms.Button button_tausta_nettivaraus;
    private System.Windows.Forms.Button button_teksti_nettivaraus;
    private System.Windows.Forms.TextBox text_ei_saapunut;
    private System.Windows.Forms.Button button_tausta_ei_saapunut;
    private System.Windows.Forms.Button button_teksti_ei_saapunut;
    private System.Windows.Forms.TextBox text_tauko;
    private System.Windows.Forms.Button button_tausta_tauko;
    private System.Windows.Forms.Button button_teksti_tauko;
    private System.Windows.Forms.TextBox text_ruokatauko;
    private System.Windows.Forms.Button button_tausta_ruokatauko;
    private System.Windows.Forms.Button button_teksti_ruokatauko;
    private System.Windows.Forms.TextBox text_poissaolo;
    private System.Windows.Forms.Button button_tausta_poissaolo;
    private System.Windows.Forms.Button button_teksti_poissaolo;
    private System.Windows.Forms.TextBox text_tyoryhma;
    private System.Windows.Forms.Button button_tausta_tyoryhma;
    private System.Windows.Forms.Button button_teksti_tyoryhma;
    private System.Windows.Forms.TextBox text_kiinni;
    private System.Windows.Forms.Button button_tausta_kiinni;
    private System.Windows.Forms.TextBox text_tausta;
    private System.Windows.Forms.Button button_tausta_tausta;
    private System.Windows.Forms.TextBox text_tyhja;
    private System.Windows.Forms.Button button_tausta_tyhja;
    private System.Windows.Forms.TextBox text_valinta;
    private System.Windows.Forms.Button button_tausta_valinta;
    private System.Windows.Forms.Button button_teksti_valinta;
    private System.Windows.Forms.TextBox text_reunat;
    private System.Windows.Forms.Button button_tausta_reunat;
    private System.Windows.Forms.TextBox text_lasku;
    private System.Windows.Forms.Button button_tausta_lasku;
    private System.Windows.Forms.Button button_teksti_lasku;
    private System.Windows.Forms.TextBox text_maksettu;
    private System.Windows.Forms.Button button_tausta_maksettu;
    private System.Windows.Forms.Button button_teksti_maksettu;
    private System.Windows.Forms.TextBox text_kaynti_varaus;
    private System.Windows.Forms.Button button_tausta_kaynti;
    private System.Windows.Forms.Button button_teksti_kaynti;
    private System.Windows.Forms.GroupBox group_vapaasti;
    private System.Windows.Forms.Label label_ohje_vapaasti_valittavat;
    private System.Windows.Forms.CheckBox check_vapaa1;
    private System.Windows.Forms.TextBox text_vapaa1_on;
    private System.Windows.Forms.Button button_tausta_vapaa1;
    private System.Windows.Forms.Button button_teksti_vapaa1;
    private System.Windows.Forms.TextBox text_vapaa1_ei;
    private System.Windows.Forms.CheckBox check_vapaa2;
    private System.Windows.Forms.TextBox text_vapaa2_on;
    private System.Windows.Forms.Button button_tausta_vapaa2;
    private System.Windows.Forms.Button button_teksti_vapaa2;
    private System.Windows.Forms.TextBox text_vapaa2_ei;
    private System.Windows.Forms.CheckBox check_vapaa3;
    private System.Windows.Forms.TextBox text_vapaa3_on;
    private System.Windows.Forms.Button button_tausta_vapaa3;
    private System.Windows.Forms.Button button_teksti_vapaa3;
    private System.Windows.Forms.TextBox text_vapaa3_ei;
    private System.Windows.Forms.Label label_normaali2;
    private System.Windows.Forms.Label label_normaali3;
    private System.Windows.Forms.GroupBox group_ulkoasu;
    private System.Windows.Forms.Label label_solunleveys;
    private System.Windows.Forms.NumericUpDown solunleveys;
    private System.Windows.Forms.NumericUpDown solunkorkeus;
    private System.Windows.Forms.GroupBox groupBox4;
    private System.Windows.Forms.RadioButton radiobutton_pystytaso;
    private System.Windows.Forms.RadioButton radiobutton_vaakataso;
    private System.Windows.Forms.GroupBox groupBox5;
    private System.Windows.Forms.RadioButton radiobutton_paiva;
    private System.Windows.Forms.RadioButton radiobutton_viikko;
    private System.Windows.Forms.Label label_fontti;
    private System.Windows.Forms.TextBox text_fontti;
    private System.Windows.Forms.Button button_fontti;
    private System.Windows.Forms.GroupBox group_logo;
    private System.Windows.Forms.Label label_logo;
    private System.Windows.Forms.PictureBox pictureBox1;
    private System.Windows.Forms.Button button_logo_valitse;
    private System.Windows.Forms.Button button_logo_poista;
    private System.Windows.Forms.GroupBox group_muokattavat;
    private System.Windows.Forms.Label label_muokattavat;
    private System.Windows.Forms.CheckBox check_muokattava1;
    private System.Windows.Forms.TextBox text_muokattava1;
    private System.Windows.Forms.Button button_tausta_muokattava1;
    private System.Windows.Forms.Button button_teksti_muokattava1;
    private System.Windows.Forms.CheckBox check_muokattava2;
    private System.Windows.Forms.TextBox text_muokattava2;
    private System.Windows.Forms.Button button_tausta_muokattava2;
    private System.Windows.Forms.Button button_teksti_muokattava2;
    private System.Windows.Forms.GroupBox group_turvallisuus;
    private System.Windows.Forms.Label label15;
    private System.Windows.Forms.RadioButton checkbox_ei_suojausta;
    private System.Windows.Forms.RadioButton checkbox_ei_kirjautumista;
    private System.Windows.Forms.RadioButton checkbox_kirjautuminen;
    private System.Windows.Forms.Label label_turvallisuus;
    private System.Windows.Forms.DataGridView dataGridView1;
    private System.Windows.Forms.CheckBox check_kryptaa_kanta;
    private System.Windows.Forms.CheckBox check_vaadi_kirjautuminen;
    private System.Windows.Forms.Label label_omavastuu;
    private System.Windows.Forms.NumericUpDown numericUpDown_omavastuu;
    private System.Windows.Forms.Label label_voimassaolo;
    private System.Windows.Forms.NumericUpDown numericUpDown_voimassaolo;
    private System.Windows.Forms.Label labelKorvausprosentti;
    private System.Windows.Forms.NumericUpDown numericKorvausprosentti;
    private System.Windows.Forms.Label label_vkorko;
    private System.Windows.Forms.NumericUpDown numeric_vkorko;
    private System.Windows.Forms.Label label_maksuaika;
    private System.Windows.Forms.NumericUpDown numericMaksuaika;
    private System.Windows.Forms.Label label_lasku_fontti;
    private System.Windows.Forms.NumericUpDown numeric_lasku_fontti;
    private System.Windows.Forms.CheckBox check_0alv;
    private System.Windows.Forms.TextBox text_0alv;
    private System.Windows.Forms.Label labelMaksuhuomautus;
    private System.Windows.Forms.TextBox textMaksuhuomautus;
    private System.Windows.Forms.GroupBox groupSahkoposti;
    private System.Windows.Forms.Label label_mail_ohje;
    private System.Windows.Forms.Label label_mail_palvelin;
    private System.Windows.Forms.TextBox text_mail_palvelin;
    private System.Windows.Forms.Label label_mail_portti;
    private System.Windows.Forms.TextBox text_mail_portti;
    private System.Windows.Forms.Label label_mail_kayttajatunnus;
    private System.Windows.Forms.TextBox text_mail_kayttajatunnus;
    private System.Windows.Forms.Label label_mail_salasana;
    private System.Windows.Forms.TextBox text_mail_salasana;
    private System.Windows.Forms.Label label_mail_lahettaja;
    private System.Windows.Forms.TextBox text_mail_lahettaja;
    private System.Windows.Forms.GroupBox group_viestinta;
    private System.Windows.Forms.Label label_viestinta;
    private System.Windows.Forms.CheckBox check_muistio;
    private System.Windows.Forms.CheckBox check_pikaviestin;
    private System.Windows.Forms.CheckBox check_nayta_viestit;
    private System.Windows.Forms.Label label_nimimerkki;
    private System.Windows.Forms.TextBox text_nimimerkki;
    private System.Windows.Forms.Label label_pikav_viive;
    private System.Windows.Forms.ComboBox combo_pikav_viive;
    private System.Windows.Forms.GroupBox group_etayhteys;
    private System.Windows.Forms.CheckBox check_etayhteys;
    private System.Windows.Forms.Label label_etayhteys_portti;
    private System.Windows.Forms.TextBox text_etayhteys_portti;
    private System.Windows.Forms.GroupBox group_pankki;
    private System.Windows.Forms.Label label_pankki_ohje;
    private System.Windows.Forms.Label label_pankki;
    private System.Windows.Forms.GroupBox group_pankki_valinta;
    private System.Windows.Forms.RadioButton radio_pankki_1;
    private System.Windows.Forms.Label label_pankki_asiakasnumero;
    private System.Windows.Forms.TextBox text_pankki_asiakasnumero;
    private System.Windows.Forms.Label label_pankki_aineistoryhma;
    private System.Windows.Forms.TextBox text_pankki_aineistoryhma;
    private System.Windows.Forms.Label label_pankki_client_sert;
    private System.Windows.Forms.TextBox text_pankki_client_cert;
    private System.Windows.Forms.Label label_pankki_server_sert;
    private System.Windows.Forms.TextBox text_pankki_server_cert;
    private System.Windows.Forms.CheckBox check_pankki_edistynyt;
    private System.Windows.Forms.Label label_pankki_portti;
    private System.Windows.Forms.TextBox text_pankki_portti;
    private System.Windows.Forms.CheckBox check_pankki_debug;
    private System.Windows.Forms.CheckBox checkBox1;
    private System.Windows.Forms.PictureBox pictureBox2;
    private System.Windows.Forms.Button nappula_tallenna;
    private System.Windows.Forms.Button nappula_peruuta;

    private void InitializeComponent()
    {
        System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(SettingsForm));
        this.components = new System.ComponentModel.Container();
        this.tabControl1 = new System.Windows.Forms.TabControl();
        this.tab_ytiedot = new System.Windows.Forms.TabPage();
        this.tabPage1 = new System.Windows.Forms.TabPage();
        this.tabPage3 = new System.Windows.Forms.TabPage();
        this.tabPage2 = new System.Windows.Forms.TabPage();
        this.tab_varit = new System.Windows.Forms.TabPage();
        this.tab_ulkoasu = new System.Windows.Forms.TabPage();
        this.tab_logo = new System.Windows.Forms.TabPage();
        this.tab_muokattavat = new System.Windows.Forms.TabPage();
        this.tab_turvallisuus = new System.Windows.Forms.TabPage();
        this.tab_kela = new System.Windows.Forms.TabPage();
        this.tabLaskutus = new System.Windows.Forms.TabPage();
        this.tab_viestinta = new System.Windows.Forms.TabPage();
        this.tab_pankki = new System.Windows.Forms.TabPage();
        this.group_ytiedot = new System.Windows.Forms.GroupBox();
        this.label_ynimi = new System.Windows.Forms.Label();
        this.text_ynimi = new System.Windows.Forms.TextBox();
        this.label_yosoite = new System.Windows.Forms.Label();
        this.text_yosoite = new System.Windows.Forms.TextBox();
        this.label_ypnumero = new System.Windows.Forms.Label();
        this.text_ypnumero = new System.Windows.Forms.TextBox();
        this.label_yppaikka = new System.Windows.Forms.Label();
        this.text_yppaikka = new System.Windows.Forms.TextBox();
        this.label_ypuhelin = new System.Windows.Forms.Label();
        this.text_ypuhelin = new System.Windows.Forms.TextBox();
        this.label_yfax = new System.Windows.Forms.Label();
        this.text_yfax = new System.Windows.Forms.TextBox();
        this.label_yemail = new System.Windows.Forms.Label();
        this.text_yemail = new System.Windows.Forms.TextBox();
        this.label_ywww = new System.Windows.Forms.Label();
        this.text_ywww = new System.Windows.Forms.TextBox();
        this.label_ytunnus = new System.Windows.Forms.Label();
        this.text_ytunnus = new System.Windows.Forms.TextBox();
        this.group_tilinumerot = new System.Windows.Forms.GroupBox();
        this.label_tilinumero = new System.Windows.Forms.Label();
        this.label_bic = new System.Windows.Forms.Label();
        this.text_tili1_pankki = new System.Windows.Forms.TextBox();
        this.text_tili1_numero = new System.Windows.Forms.TextBox();
        this.text_tili1_bic = new System.Windows.Forms.TextBox();
        this.text_tili2_pankki = new System.Windows.Forms.TextBox();
        this.text_tili2_numero = new System.Windows.Forms.TextBox();
        this.text_tili2_bic = new System.Windows.Forms.TextBox();
        this.text_tili3_pankki = new System.Windows.Forms.TextBox();
        this.text_tili3_numero = new System.Windows.Forms.TextBox();
        this.text_tili3_bic = new System.Windows.Forms.TextBox();
        this.text_tili4_pankki = new System.Windows.Forms.TextBox();
        this.text_tili4_numero = new System.Windows.Forms.TextBox();
        this.text_tili4_bic = new System.Windows.Forms.TextBox();
        this.groupBox1 = new System.Windows.Forms.GroupBox();
        this.label_palvelinosoite = new System.Windows.Forms.Label();
        this.boxi_palvelinosoite = new System.Windows.Forms.TextBox();
        this.label_tietokanta = new System.Windows.Forms.Label();
        this.boxi_tietokanta = new System.Windows.Forms.TextBox();
        this.label_kayttajatunnus = new System.Windows.Forms.Label();
        this.boxi_kayttajatunnus = new System.Windows.Forms.TextBox();
        this.label_salasana = new System.Windows.Forms.Label();
        this.boxi_salasana = new System.Windows.Forms.TextBox();
        this.label_salasana_uudelleen = new System.Windows.Forms.Label();
        this.boxi_salasana_uudelleen = new System.Windows.Forms.TextBox();
        this.label_saie = new System.Windows.Forms.Label();
        this.radio_tiukka = new System.Windows.Forms.RadioButton();
        this.radio_kevyt = new System.Windows.Forms.RadioButton();
        this.label_viive = new System.Windows.Forms.Label();
        this.combo_viive = new System.Windows.Forms.ComboBox();
        this.groupBox3 = new System.Windows.Forms.GroupBox();
        this.label_vanha_kayttajatunnus = new System.Windows.Forms.Label();
        this.boxi_vanha_kayttajatunnus = new System.Windows.Forms.TextBox();
        this.label_vanha_salasana = new System.Windows.Forms.Label();
        this.boxi_vanha_salasana = new System.Windows.Forms.TextBox();
        this.label_uusi_kayttajatunnus = new System.Windows.Forms.Label();
        this.boxi_uusi_kayttajatunnus = new System.Windows.Forms.TextBox();
        this.label_uusi_salasana = new System.Windows.Forms.Label();
        this.boxi_uusi_salasana = new System.Windows.Forms.TextBox();
        this.label_uusi_salasana_uudelleen = new System.Windows.Forms.Label();
        this.boxi_uusi_salasana_uudelleen = new System.Windows.Forms.TextBox();
        this.groupBox2 = new System.Windows.Forms.GroupBox();
        this.label_kieli = new System.Windows.Forms.Label();
        this.comboBox_kieli = new System.Windows.Forms.ComboBox();
        this.checkedListBox1 = new System.Windows.Forms.CheckedListBox();
        this.checkedListBox3 = new System.Windows.Forms.CheckedListBox();
        this.label_tuote_alv = new System.Windows.Forms.Label();
        this.numeric_tuote_alv = new System.Windows.Forms.NumericUpDown();
        this.label_palvelu_alv = new System.Windows.Forms.Label();
        this.numeric_palvelu_alv = new System.Windows.Forms.NumericUpDown();
        this.label_tyovuorokesto = new System.Windows.Forms.Label();
        this.numeric_tyovuorokesto = new System.Windows.Forms.NumericUpDown();
        this.label_varausyksikko = new System.Windows.Forms.Label();
        this.combo_varausyksikko = new System.Windows.Forms.ComboBox();
        this.label_varausyksikko_ohje = new System.Windows.Forms.Label();
        this.label_nimet_naytto = new System.Windows.Forms.Label();
        this.combo_nimet_naytto = new System.Windows.Forms.ComboBox();
        this.label_nimet_haku = new System.Windows.Forms.Label();
        this.combo_nimet_haku = new System.Windows.Forms.ComboBox();
        this.label_tekija_jarj = new System.Windows.Forms.Label();
        this.combo_tekija_jarj = new System.Windows.Forms.ComboBox();
        this.group_varit = new System.Windows.Forms.GroupBox();
        this.label_normaali1 = new System.Windows.Forms.Label();
        this.text_varaus = new System.Windows.Forms.TextBox();
        this.button_tausta_varaus = new System.Windows.Forms.Button();
        this.button_teksti_varaus = new System.Windows.Forms.Button();
        this.text_nettivaraus = new System.Windows.Forms.TextBox();
        this.button_tausta_nettivaraus = new System.Windows.Forms.Button();
        this.button_teksti_nettivaraus = new System.Windows.Forms.Button();
        this.text_ei_saapunut = new System.Windows.Forms.TextBox();
        this.button_tausta_ei_saapunut = new System.Windows.Forms.Button();
        this.button_teksti_ei_saapunut = new System.Windows.Forms.Button();
        this.text_tauko = new System.Windows.Forms.TextBox();
        this.button_tausta_tauko = new System.Windows.Forms.Button();
        this.button_teksti_tauko = new System.Windows.Forms.Button();
        this.text_ruokatauko = new System.Windows.Forms.TextBox();
        this.button_tausta_ruokatauko = new System.Windows.Forms.Button();
        this.button_teksti_ruokatauko = new System.Windows.Forms.Button();
        this.text_poissaolo = new System.Windows.Forms.TextBox();
        this.button_tausta_poissaolo = new System.Windows.Forms.Button();
        this.button_teksti_poissaolo = new System.Windows.Forms.Button();
        this.text_tyoryhma = new System.Windows.Forms.TextBox();
        this.button_tausta_tyoryhma = new System.Windows.Forms.Button();
        this.button_teksti_tyoryhma = new System.Windows.Forms.Button();
        this.text_kiinni = new System.Windows.Forms.TextBox();
        this.button_tausta_kiinni = new System.Windows.Forms.Button();
        this.text_tausta = new System.Windows.Forms.TextBox();
        this.button_tausta_tausta = new System.Windows.Forms.Button();
        this.text_tyhja = new System.Windows.Forms.TextBox();
        this.button_tausta_tyhja = new System.Windows.Forms.Button();
        this.text_valinta = new System.Windows.Forms.TextBox();
        this.button_tausta_valinta = new System.Windows.Forms.Button();
        this.button_teksti_valinta = new System.Windows.Forms.Button();
        this.text_reunat = new System.Windows.Forms.TextBox();
        this.button_tausta_reunat = new System.Windows.Forms.Button();
        this.text_lasku = new System.Windows.Forms.TextBox();
        this.button_tausta_lasku = new System.Windows.Forms.Button();
        this.button_teksti_lasku = new System.Windows.Forms.Button();
        this.text_maksettu = new System.Windows.Forms.TextBox();
        this.button_tausta_maksettu = new System.Windows.Forms.Button();
        this.button_teksti_maksettu = new System.Windows.Forms.Button();
        this.text_kaynti_varaus = new System.Windows.Forms.TextBox();
        this.button_tausta_kaynti = new System.Windows.Forms.Button();
        this.button_teksti_kaynti = new System.Windows.Forms.Button();
        this.group_vapaasti = new System.Windows.Forms.GroupBox();
        this.label_ohje_vapaasti_valittavat = new System.Windows.Forms.Label();
        this.check_vapaa1 = new System.Windows.Forms.CheckBox();
        this.text_vapaa1_on = new System.Windows.Forms.TextBox();
        this.button_tausta_vapaa1 = new System.Windows.Forms.Button();
        this.button_teksti_vapaa1 = new System.Windows.Forms.Button();
        this.text_vapaa1_ei = new System.Windows.Forms.TextBox();
        this.check_vapaa2 = new System.Windows.Forms.CheckBox();
        this.text_vapaa2_on = new System.Windows.Forms.TextBox();
        this.button_tausta_vapaa2 = new System.Windows.Forms.Button();
        this.button_teksti_vapaa2 = new System.Windows.Forms.Button();
        this.text_vapaa2_ei = new System.Windows.Forms.TextBox();
        this.check_vapaa3 = new System.Windows.Forms.CheckBox();
        this.text_vapaa3_on = new System.Windows.Forms.TextBox();
        this.button_tausta_vapaa3 = new System.Windows.Forms.Button();
        this.button_teksti_vapaa3 = new System.Windows.Forms.Button();
        this.text_vapaa3_ei = new System.Windows.Forms.TextBox();
        this.label_normaali2 = new System.Windows.Forms.Label();
        this.label_normaali3 = new System.Windows.Forms.Label();
        this.group_ulkoasu = new System.Windows.Forms.GroupBox();
        this.label_solunleveys = new System.Windows.Forms.Label();
        this.solunleveys = new System.Windows.Forms.NumericUpDown();
        this.solunkorkeus = new System.Windows.Forms.NumericUpDown();
        this.groupBox4 = new System.Windows.Forms.GroupBox();
        this.radiobutton_pystytaso = new System.Windows.Forms.RadioButton();
        this.radiobutton_vaakataso = new System.Windows.Forms.RadioButton();
        this.groupBox5 = new System.Windows.Forms.GroupBox();
        this.radiobutton_paiva = new System.Windows.Forms.RadioButton();
        this.radiobutton_viikko = new System.Windows.Forms.RadioButton();
        this.label_fontti = new System.Windows.Forms.Label();
        this.text_fontti = new System.Windows.Forms.TextBox();
        this.button_fontti = new System.Windows.Forms.Button();
        this.group_logo = new System.Windows.Forms.GroupBox();
        this.label_logo = new System.Windows.Forms.Label();
        this.pictureBox1 = new System.Windows.Forms.PictureBox();
        this.button_logo_valitse = new System.Windows.Forms.Button();
        this.button_logo_poista = new System.Windows.Forms.Button();
        this.group_muokattavat = new System.Windows.Forms.GroupBox();
        this.label_muokattavat = new System.Windows.Forms.Label();
        this.check_muokattava1 = new System.Windows.Forms.CheckBox();
        this.text_muokattava1 = new System.Windows.Forms.TextBox();
        this.button_tausta_muokattava1 = new System.Windows.Forms.Button();
        this.button_teksti_muokattava1 = new System.Windows.Forms.Button();
        this.check_muokattava2 = new System.Windows.Forms.CheckBox();
        this.text_muokattava2 = new System.Windows.Forms.TextBox();
        this.button_tausta_muokattava2 = new System.Windows.Forms.Button();
        this.button_teksti_muokattava2 = new System.Windows.Forms.Button();
        this.group_turvallisuus = new System.Windows.Forms.GroupBox();
        this.label15 = new System.Windows.Forms.Label();
        this.checkbox_ei_suojausta = new System.Windows.Forms.RadioButton();
        this.checkbox_ei_kirjautumista = new System.Windows.Forms.RadioButton();
        this.checkbox_kirjautuminen = new System.Windows.Forms.RadioButton();
        this.label_turvallisuus = new System.Windows.Forms.Label();
        this.dataGridView1 = new System.Windows.Forms.DataGridView();
        this.check_kryptaa_kanta = new System.Windows.Forms.CheckBox();
        this.check_vaadi_kirjautuminen = new System.Windows.Forms.CheckBox();
        this.label_omavastuu = new System.Windows.Forms.Label();
        this.numericUpDown_omavastuu = new System.Windows.Forms.NumericUpDown();
        this.label_voimassaolo = new System.Windows.Forms.Label();
        this.numericUpDown_voimassaolo = new System.Windows.Forms.NumericUpDown();
        this.labelKorvausprosentti = new System.Windows.Forms.Label();
        this.numericKorvausprosentti = new System.Windows.Forms.NumericUpDown();
        this.label_vkorko = new System.Windows.Forms.Label();
        this.numeric_vkorko = new System.Windows.Forms.NumericUpDown();
        this.label_maksuaika = new System.Windows.Forms.Label();
        this.numericMaksuaika = new System.Windows.Forms.NumericUpDown();
        this.label_lasku_fontti = new System.Windows.Forms.Label();
        this.numeric_lasku_fontti = new System.Windows.Forms.NumericUpDown();
        this.check_0alv = new System.Windows.Forms.CheckBox();
        this.text_0alv = new System.Windows.Forms.TextBox();
        this.labelMaksuhuomautus = new System.Windows.Forms.Label();
        this.textMaksuhuomautus = new System.Windows.Forms.TextBox();
        this.groupSahkoposti = new System.Windows.Forms.GroupBox();
        this.label_mail_ohje = new System.Windows.Forms.Label();
        this.label_mail_palvelin = new System.Windows.Forms.Label();
        this.text_mail_palvelin = new System.Windows.Forms.TextBox();
        this.label_mail_portti = new System.Windows.Forms.Label();
        this.text_mail_portti = new System.Windows.Forms.TextBox();
        this.label_mail_kayttajatunnus = new System.Windows.Forms.Label();
        this.text_mail_kayttajatunnus = new System.Windows.Forms.TextBox();
        this.label_mail_salasana = new System.Windows.Forms.Label();
        this.text_mail_salasana = new System.Windows.Forms.TextBox();
        this.label_mail_lahettaja = new System.Windows.Forms.Label();
        this.text_mail_lahettaja = new System.Windows.Forms.TextBox();
        this.group_viestinta = new System.Windows.Forms.GroupBox();
        this.label_viestinta = new System.Windows.Forms.Label();
        this.check_muistio = new System.Windows.Forms.CheckBox();
        this.check_pikaviestin = new System.Windows.Forms.CheckBox();
        this.check_nayta_viestit = new System.Windows.Forms.CheckBox();
        this.label_nimimerkki = new System.Windows.Forms.Label();
        this.text_nimimerkki = new System.Windows.Forms.TextBox();
        this.label_pikav_viive = new System.Windows.Forms.Label();
        this.combo_pikav_viive = new System.Windows.Forms.ComboBox();
        this.group_etayhteys = new System.Windows.Forms.GroupBox();
        this.check_etayhteys = new System.Windows.Forms.CheckBox();
        this.label_etayhteys_portti = new System.Windows.Forms.Label();
        this.text_etayhteys_portti = new System.Windows.Forms.TextBox();
        this.group_pankki = new System.Windows.Forms.GroupBox();
        this.label_pankki_ohje = new System.Windows.Forms.Label();
        this.label_pankki = new System.Windows.Forms.Label();
        this.group_pankki_valinta = new System.Windows.Forms.GroupBox();
        this.radio_pankki_1 = new System.Windows.Forms.RadioButton();
        this.label_pankki_asiakasnumero = new System.Windows.Forms.Label();
        this.text_pankki_asiakasnumero = new System.Windows.Forms.TextBox();
        this.label_pankki_aineistoryhma = new System.Windows.Forms.Label();
        this.text_pankki_aineistoryhma = new System.Windows.Forms.TextBox();
        this.label_pankki_client_sert = new System.Windows.Forms.Label();
        this.text_pankki_client_cert = new System.Windows.Forms.TextBox();
        this.label_pankki_server_sert = new System.Windows.Forms.Label();
        this.text_pankki_server_cert = new System.Windows.Forms.TextBox();
        this.check_pankki_edistynyt = new System.Windows.Forms.CheckBox();
        this.label_pankki_portti = new System.Windows.Forms.Label();
        this.text_pankki_portti = new System.Windows.Forms.TextBox();
        this.check_pankki_debug = new System.Windows.Forms.CheckBox();
        this.checkBox1 = new System.Windows.Forms.CheckBox();
        this.pictureBox2 = new System.Windows.Forms.PictureBox();
        this.nappula_tallenna = new System.Windows.Forms.Button();
        this.nappula_peruuta = new System.Windows.Forms.Button();
        this.tabControl1.SuspendLayout();
        this.tab_ytiedot.SuspendLayout();
        this.tabPage1.SuspendLayout();
        this.tabPage3.SuspendLayout();
        this.tabPage2.SuspendLayout();
        this.tab_varit.SuspendLayout();
        this.tab_ulkoasu.SuspendLayout();
        this.tab_logo.SuspendLayout();
        this.tab_muokattavat.SuspendLayout();
        this.tab_turvallisuus.SuspendLayout();
        this.tab_kela.SuspendLayout();
        this.tabLaskutus.SuspendLayout();
        this.tab_viestinta.SuspendLayout();
        this.tab_pankki.SuspendLayout();
        this.group_ytiedot.SuspendLayout();
        this.group_tilinumerot.SuspendLayout();
        this.groupBox1.SuspendLayout();
        this.groupBox3.SuspendLayout();
        this.groupBox2.SuspendLayout();
        this.group_varit.SuspendLayout();
        this.group_vapaasti.SuspendLayout();
        this.group_ulkoasu.SuspendLayout();
        this.groupBox4.SuspendLayout();
        this.groupBox5.SuspendLayout();
        this.group_logo.SuspendLayout();
        this.group_muokattavat.SuspendLayout();
        this.group_turvallisuus.SuspendLayout();
        this.groupSahkoposti.SuspendLayout();
        this.group_viestinta.SuspendLayout();
        this.group_etayhteys.SuspendLayout();
        this.group_pankki.SuspendLayout();
        this.group_pankki_valinta.SuspendLayout();
        ((System.ComponentModel.ISupportInitialize)(this.numeric_tuote_alv)).BeginInit();
        ((System.ComponentModel.ISupportInitialize)(this.numeric_palvelu_alv)).BeginInit();
        ((System.ComponentModel.ISupportInitialize)(this.numeric_tyovuorokesto)).BeginInit();
        ((System.ComponentModel.ISupportInitialize)(this.solunleveys)).BeginInit();
        ((System.ComponentModel.ISupportInitialize)(this.solunkorkeus)).BeginInit();
        ((System.ComponentModel.ISupportInitialize)(this.dataGridView1)).BeginInit();
        ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_omavastuu)).BeginInit();
        ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_voimassaolo)).BeginInit();
        ((System.ComponentModel.ISupportInitialize)(this.numericKorvausprosentti)).BeginInit();
        ((System.ComponentModel.ISupportInitialize)(this.numeric_vkorko)).BeginInit();
        ((System.ComponentModel.ISupportInitialize)(this.numericMaksuaika)).BeginInit();
        ((System.ComponentModel.ISupportInitialize)(this.numeric_lasku_fontti)).BeginInit();
        this.SuspendLayout();
        this.combo_viive.Items.AddRange(new object[] { "5", "10", "30", "60", "120", "300" });
        this.combo_varausyksikko.Items.AddRange(new object[] { "5", "10", "15", "20", "30", "60" });
        this.combo_pikav_viive.Items.AddRange(new object[] { "1", "2", "5", "10", "30" });
        this.combo_nimet_naytto.Items.AddRange(new object[] { "Etunimi Sukunimi", "Sukunimi Etunimi", "Sukunimi, Etunimi" });
        this.combo_nimet_haku.Items.AddRange(new object[] { "Etunimi Sukunimi", "Sukunimi Etunimi", "Sukunimi, Etunimi" });
        this.combo_tekija_jarj.Items.AddRange(new object[] { "Etunimi", "Sukunimi", "Työryhmä" });
        this.numericKorvausprosentti.Maximum = new decimal(new int[] { 100, 0, 0, 0 });
        this.numeric_vkorko.Maximum = new decimal(new int[] { 100, 0, 0, 0 });
        this.dataGridView1.Columns.Add(new System.Windows.Forms.DataGridViewCheckBoxColumn());
        this.dataGridView1.Columns.Add(new System.Windows.Forms.DataGridViewTextBoxColumn());
        this.dataGridView1.Columns.Add(new System.Windows.Forms.DataGridViewComboBoxColumn());
        this.dataGridView1.Columns.Add(new System.Windows.Forms.DataGridViewTextBoxColumn());
        this.dataGridView1.Columns[0].Width = 30;
        this.dataGridView1.Columns[1].Width = 400;
        this.dataGridView1.Columns[1].ReadOnly = true;
        this.dataGridView1.Columns[2].Width = 190;
        this.dataGridView1.Columns[3].Visible = false;
        this.dataGridView1.Columns[3].ValueType = typeof(int);
        // 
        // tabControl1
        // 
        this.tabControl1.Controls.Add(this.tab_ytiedot);
        this.tabControl1.Controls.Add(this.tabPage1);
        this.tabControl1.Controls.Add(this.tabPage3);
        this.tabControl1.Controls.Add(this.tabPage2);
        this.tabControl1.Controls.Add(this.tab_varit);
        this.tabControl1.Controls.Add(this.tab_ulkoasu);
        this.tabControl1.Controls.Add(this.tab_logo);
        this.tabControl1.Controls.Add(this.tab_muokattavat);
        this.tabControl1.Controls.Add(this.tab_turvallisuus);
        this.tabControl1.Controls.Add(this.tab_kela);
        this.tabControl1.Controls.Add(this.tabLaskutus);
        this.tabControl1.Controls.Add(this.tab_viestinta);
        this.tabControl1.Controls.Add(this.tab_pankki);
        this.tabControl1.Location = new System.Drawing.Point(8, 8);
        this.tabControl1.Name = "tabControl1";
        this.tabControl1.Size = new System.Drawing.Size(684, 470);
        // 
        // tab_ytiedot
        // 
        this.tab_ytiedot.Controls.Add(this.group_ytiedot);
        this.tab_ytiedot.Controls.Add(this.group_tilinumerot);
        this.tab_ytiedot.Location = new System.Drawing.Point(4, 22);
        this.tab_ytiedot.Name = "tab_ytiedot";
        this.tab_ytiedot.Size = new System.Drawing.Size(676, 444);
        this.tab_ytiedot.UseVisualStyleBackColor = true;
        // 
        // tabPage1
        // 
        this.tabPage1.Controls.Add(this.groupBox1);
        this.tabPage1.Location = new System.Drawing.Point(4, 22);
        this.tabPage1.Name = "tabPage1";
        this.tabPage1.Size = new System.Drawing.Size(676, 444);
        this.tabPage1.UseVisualStyleBackColor = true;
        // 
        // tabPage3
        // 
        this.tabPage3.Controls.Add(this.groupBox3);
        this.tabPage3.Location = new System.Drawing.Point(4, 22);
        this.tabPage3.Name = "tabPage3";
        this.tabPage3.Size = new System.Drawing.Size(676, 444);
        this.tabPage3.UseVisualStyleBackColor = true;
        // 
        // tabPage2
        // 
        this.tabPage2.Controls.Add(this.groupBox2);
        this.tabPage2.Location = new System.Drawing.Point(4, 22);
        this.tabPage2.Name = "tabPage2";
        this.tabPage2.Size = new System.Drawing.Size(676, 444);
        this.tabPage2.UseVisualStyleBackColor = true;
        // 
        // tab_varit
        // 
        this.tab_varit.Controls.Add(this.group_varit);
        this.tab_varit.Controls.Add(this.group_vapaasti);
        this.tab_varit.Location = new System.Drawing.Point(4, 22);
        this.tab_varit.Name = "tab_varit";
        this.tab_varit.Size = new System.Drawing.Size(676, 444);
        this.tab_varit.UseVisualStyleBackColor = true;
        // 
        // tab_ulkoasu
        // 
        this.tab_ulkoasu.Controls.Add(this.group_ulkoasu);
        this.tab_ulkoasu.Location = new System.Drawing.Point(4, 22);
        this.tab_ulkoasu.Name = "tab_ulkoasu";
        this.tab_ulkoasu.Size = new System.Drawing.Size(676, 444);
        this.tab_ulkoasu.UseVisualStyleBackColor = true;
        // 
        // tab_logo
        // 
        this.tab_logo.Controls.Add(this.group_logo);
        this.tab_logo.Location = new System.Drawing.Point(4, 22);
        this.tab_logo.Name = "tab_logo";
        this.tab_logo.Size = new System.Drawing.Size(676, 444);
        this.tab_logo.UseVisualStyleBackColor = true;
        // 
        // tab_muokattavat
        // 
        this.tab_muokattavat.Controls.Add(this.group_muokattavat);
        this.tab_muokattavat.Location = new System.Drawing.Point(4, 22);
        this.tab_muokattavat.Name = "tab_muokattavat";
        this.tab_muokattavat.Size = new System.Drawing.Size(676, 444);
        this.tab_muokattavat.UseVisualStyleBackColor = true;
        // 
        // tab_turvallisuus
        // 
        this.tab_turvallisuus.Controls.Add(this.group_turvallisuus);
        this.tab_turvallisuus.Location = new System.Drawing.Point(4, 22);
        this.tab_turvallisuus.Name = "tab_turvallisuus";
        this.tab_turvallisuus.Size = new System.Drawing.Size(676, 444);
        this.tab_turvallisuus.UseVisualStyleBackColor = true;
        // 
        // tab_kela
        // 
        this.tab_kela.Controls.Add(this.label_omavastuu);
        this.tab_kela.Controls.Add(this.numericUpDown_omavastuu);
        this.tab_kela.Controls.Add(this.label_voimassaolo);
        this.tab_kela.Controls.Add(this.numericUpDown_voimassaolo);
        this.tab_kela.Controls.Add(this.labelKorvausprosentti);
        this.tab_kela.Controls.Add(this.numericKorvausprosentti);
        this.tab_kela.Location = new System.Drawing.Point(4, 22);
        this.tab_kela.Name = "tab_kela";
        this.tab_kela.Size = new System.Drawing.Size(676, 444);
        this.tab_kela.UseVisualStyleBackColor = true;
        // 
        // tabLaskutus
        // 
        this.tabLaskutus.Controls.Add(this.label_vkorko);
        this.tabLaskutus.Controls.Add(this.numeric_vkorko);
        this.tabLaskutus.Controls.Add(this.label_maksuaika);
        this.tabLaskutus.Controls.Add(this.numericMaksuaika);
        this.tabLaskutus.Controls.Add(this.label_lasku_fontti);
        this.tabLaskutus.Controls.Add(this.numeric_lasku_fontti);
        this.tabLaskutus.Controls.Add(this.check_0alv);
        this.tabLaskutus.Controls.Add(this.text_0alv);
        this.tabLaskutus.Controls.Add(this.labelMaksuhuomautus);
        this.tabLaskutus.Controls.Add(this.textMaksuhuomautus);
        this.tabLaskutus.Controls.Add(this.groupSahkoposti);
        this.tabLaskutus.Location = new System.Drawing.Point(4, 22);
        this.tabLaskutus.Name = "tabLaskutus";
        this.tabLaskutus.Size = new System.Drawing.Size(676, 444);
        this.tabLaskutus.UseVisualStyleBackColor = true;
        // 
        // tab_viestinta
        // 
        this.tab_viestinta.Controls.Add(this.group_viestinta);
        this.tab_viestinta.Controls.Add(this.group_etayhteys);
        this.tab_viestinta.Location = new System.Drawing.Point(4, 22);
        this.tab_viestinta.Name = "tab_viestinta";
        this.tab_viestinta.Size = new System.Drawing.Size(676, 444);
        this.tab_viestinta.UseVisualStyleBackColor = true;
        // 
        // tab_pankki
        // 
        this.tab_pankki.Controls.Add(this.group_pankki);
        this.tab_pankki.Location = new System.Drawing.Point(4, 22);
        this.tab_pankki.Name = "tab_pankki";
        this.tab_pankki.Size = new System.Drawing.Size(676, 444);
        this.tab_pankki.UseVisualStyleBackColor = true;
        // 
        // group_ytiedot
        // 
        this.group_ytiedot.Controls.Add(this.label_ynimi);
        this.group_ytiedot.Controls.Add(this.text_ynimi);
        this.group_ytiedot.Controls.Add(this.label_yosoite);
        this.group_ytiedot.Controls.Add(this.text_yosoite);
        this.group_ytiedot.Controls.Add(this.label_ypnumero);
        this.group_ytiedot.Controls.Add(this.text_ypnumero);
        this.group_ytiedot.Controls.Add(this.label_yppaikka);
        this.group_ytiedot.Controls.Add(this.text_yppaikka);
        this.group_ytiedot.Controls.Add(this.label_ypuhelin);
        this.group_ytiedot.Controls.Add(this.text_ypuhelin);
        this.group_ytiedot.Controls.Add(this.label_yfax);
        this.group_ytiedot.Controls.Add(this.text_yfax);
        this.group_ytiedot.Controls.Add(this.label_yemail);
        this.group_ytiedot.Controls.Add(this.text_yemail);
        this.group_ytiedot.Controls.Add(this.label_ywww);
        this.group_ytiedot.Controls.Add(this.text_ywww);
        this.group_ytiedot.Controls.Add(this.label_ytunnus);
        this.group_ytiedot.Controls.Add(this.text_ytunnus);
        this.group_ytiedot.Location = new System.Drawing.Point(6, 6);
        this.group_ytiedot.Name = "group_ytiedot";
        this.group_ytiedot.Size = new System.Drawing.Size(330, 300);
        // 
        // label_ynimi
        // 
        this.label_ynimi.Location = new System.Drawing.Point(10, 25);
        this.label_ynimi.Name = "label_ynimi";
        this.label_ynimi.Size = new System.Drawing.Size(110, 16);
        // 
        // text_ynimi
        // 
        this.text_ynimi.Location = new System.Drawing.Point(125, 22);
        this.text_ynimi.Name = "text_ynimi";
        this.text_ynimi.Size = new System.Drawing.Size(195, 20);
        // 
        // label_yosoite
        // 
        this.label_yosoite.Location = new System.Drawing.Point(10, 53);
        this.label_yosoite.Name = "label_yosoite";
        this.label_yosoite.Size = new System.Drawing.Size(110, 16);
        // 
        // text_yosoite
        // 
        this.text_yosoite.Location = new System.Drawing.Point(125, 50);
        this.text_yosoite.Name = "text_yosoite";
        this.text_yosoite.Size = new System.Drawing.Size(195, 20);
        // 
        // label_ypnumero
        // 
        this.label_ypnumero.Location = new System.Drawing.Point(10, 81);
        this.label_ypnumero.Name = "label_ypnumero";
        this.label_ypnumero.Size = new System.Drawing.Size(110, 16);
        // 
        // text_ypnumero
        // 
        this.text_ypnumero.Location = new System.Drawing.Point(125, 78);
        this.text_ypnumero.Name = "text_ypnumero";
        this.text_ypnumero.Size = new System.Drawing.Size(195, 20);
        // 
        // label_yppaikka
        // 
        this.label_yppaikka.Location = new System.Drawing.Point(10, 109);
        this.label_yppaikka.Name = "label_yppaikka";
        this.label_yppaikka.Size = new System.Drawing.Size(110, 16);
        // 
        // text_yppaikka
        // 
        this.text_yppaikka.Location = new System.Drawing.Point(125, 106);
        this.text_yppaikka.Name = "text_yppaikka";
        this.text_yppaikka.Size = new System.Drawing.Size(195, 20);
        // 
        // label_ypuhelin
        // 
        this.label_ypuhelin.Location = new System.Drawing.Point(10, 137);
        this.label_ypuhelin.Name = "label_ypuhelin";
        this.label_ypuhelin.Size = new System.Drawing.Size(110, 16);
        // 
        // text_ypuhelin
        // 
        this.text_ypuhelin.Location = new System.Drawing.Point(125, 134);
        this.text_ypuhelin.Name = "text_ypuhelin";
        this.text_ypuhelin.Size = new System.Drawing.Size(195, 20);
        // 
        // label_yfax
        // 
        this.label_yfax.Location = new System.Drawing.Point(10, 165);
        this.label_yfax.Name = "label_yfax";
        this.label_yfax.Size = new System.Drawing.Size(110, 16);
        // 
        // text_yfax
        // 
        this.text_yfax.Location = new System.Drawing.Point(125, 162);
        this.text_yfax.Name = "text_yfax";
        this.text_yfax.Size = new System.Drawing.Size(195, 20);
        // 
        // label_yemail
        // 
        this.label_yemail.Location = new System.Drawing.Point(10, 193);
        this.label_yemail.Name = "label_yemail";
        this.label_yemail.Size = new System.Drawing.Size(110, 16);
        // 
        // text_yemail
        // 
        this.text_yemail.Location = new System.Drawing.Point(125, 190);
        this.text_yemail.Name = "text_yemail";
        this.text_yemail.Size = new System.Drawing.Size(195, 20);
        // 
        // label_ywww
        // 
        this.label_ywww.Location = new System.Drawing.Point(10, 221);
        this.label_ywww.Name = "label_ywww";
        this.label_ywww.Size = new System.Drawing.Size(110, 16);
        // 
        // text_ywww
        // 
        this.text_ywww.Location = new System.Drawing.Point(125, 218);
        this.text_ywww.Name = "text_ywww";
        this.text_ywww.Size = new System.Drawing.Size(195, 20);
        // 
        // label_ytunnus
        // 
        this.label_ytunnus.Location = new System.Drawing.Point(10, 249);
        this.label_ytunnus.Name = "label_ytunnus";
        this.label_ytunnus.Size = new System.Drawing.Size(110, 16);
        // 
        // text_ytunnus
        // 
        this.text_ytunnus.Location = new System.Drawing.Point(125, 246);
        this.text_ytunnus.Name = "text_ytunnus";
        this.text_ytunnus.Size = new System.Drawing.Size(195, 20);
        // 
        // group_tilinumerot
        // 
        this.group_tilinumerot.Controls.Add(this.label_tilinumero);
        this.group_tilinumerot.Controls.Add(this.label_bic);
        this.group_tilinumerot.Controls.Add(this.text_tili1_pankki);
        this.group_tilinumerot.Controls.Add(this.text_tili1_numero);
        this.group_tilinumerot.Controls.Add(this.text_tili1_bic);
        this.group_tilinumerot.Controls.Add(this.text_tili2_pankki);
        this.group_tilinumerot.Controls.Add(this.text_tili2_numero);
        this.group_tilinumerot.Controls.Add(this.text_tili2_bic);
        this.group_tilinumerot.Controls.Add(this.text_tili3_pankki);
        this.group_tilinumerot.Controls.Add(this.text_tili3_numero);
        this.group_tilinumerot.Controls.Add(this.text_tili3_bic);
        this.group_tilinumerot.Controls.Add(this.text_tili4_pankki);
        this.group_tilinumerot.Controls.Add(this.text_tili4_numero);
        this.group_tilinumerot.Controls.Add(this.text_tili4_bic);
        this.group_tilinumerot.Location = new System.Drawing.Point(6, 310);
        this.group_tilinumerot.Name = "group_tilinumerot";
        this.group_tilinumerot.Size = new System.Drawing.Size(664, 130);
        // 
        // label_tilinumero
        // 
        this.label_tilinumero.Location = new System.Drawing.Point(200, 16);
        this.label_tilinumero.Name = "label_tilinumero";
        this.label_tilinumero.Size = new System.Drawing.Size(200, 16);
        // 
        // label_bic
        // 
        this.label_bic.Location = new System.Drawing.Point(470, 16);
        this.label_bic.Name = "label_bic";
        this.label_bic.Size = new System.Drawing.Size(150, 16);
        // 
        // text_tili1_pankki
        // 
        this.text_tili1_pankki.Location = new System.Drawing.Point(10, 36);
        this.text_tili1_pankki.Name = "text_tili1_pankki";
        this.text_tili1_pankki.Size = new System.Drawing.Size(180, 20);
        // 
        // text_tili1_numero
        // 
        this.text_tili1_numero.Location = new System.Drawing.Point(200, 36);
        this.text_tili1_numero.Name = "text_tili1_numero";
        this.text_tili1_numero.Size = new System.Drawing.Size(260, 20);
        // 
        // text_tili1_bic
        // 
        this.text_tili1_bic.Location = new System.Drawing.Point(470, 36);
        this.text_tili1_bic.Name = "text_tili1_bic";
        this.text_tili1_bic.Size = new System.Drawing.Size(150, 20);
        // 
        // text_tili2_pankki
        // 
        this.text_tili2_pankki.Location = new System.Drawing.Point(10, 59);
        this.text_tili2_pankki.Name = "text_tili2_pankki";
        this.text_tili2_pankki.Size = new System.Drawing.Size(180, 20);
        // 
        // text_tili2_numero
        // 
        this.text_tili2_numero.Location = new System.Drawing.Point(200, 59);
        this.text_tili2_numero.Name = "text_tili2_numero";
        this.text_tili2_numero.Size = new System.Drawing.Size(260, 20);
        // 
        // text_tili2_bic
        // 
        this.text_tili2_bic.Location = new System.Drawing.Point(470, 59);
        this.text_tili2_bic.Name = "text_tili2_bic";
        this.text_tili2_bic.Size = new System.Drawing.Size(150, 20);
        // 
        // text_tili3_pankki
        // 
        this.text_tili3_pankki.Location = new System.Drawing.Point(10, 82);
        this.text_tili3_pankki.Name = "text_tili3_pankki";
        this.text_tili3_pankki.Size = new System.Drawing.Size(180, 20);
        // 
        // text_tili3_numero
        // 
        this.text_tili3_numero.Location = new System.Drawing.Point(200, 82);
        this.text_tili3_numero.Name = "text_tili3_numero";
        this.text_tili3_numero.Size = new System.Drawing.Size(260, 20);
        // 
        // text_tili3_bic
        // 
        this.text_tili3_bic.Location = new System.Drawing.Point(470, 82);
        this.text_tili3_bic.Name = "text_tili3_bic";
        this.text_tili3_bic.Size = new System.Drawing.Size(150, 20);
        // 
        // text_tili4_pankki
        // 
        this.text_tili4_pankki.Location = new System.Drawing.Point(10, 105);
        this.text_tili4_pankki.Name = "text_tili4_pankki";
        this.text_tili4_pankki.Size = new System.Drawing.Size(180, 20);
        // 
        // text_tili4_numero
        // 
        this.text_tili4_numero.Location = new System.Drawing.Point(200, 105);
        this.text_tili4_numero.Name = "text_tili4_numero";
        this.text_tili4_numero.Size = new System.Drawing.Size(260, 20);
        // 
        // text_tili4_bic
        // 
        this.text_tili4_bic.Location = new System.Drawing.Point(470, 105);
        this.text_tili4_bic.Name = "text_tili4_bic";
        this.text_tili4_bic.Size = new System.Drawing.Size(150, 20);
        // 
        // groupBox1
        // 
        this.groupBox1.Controls.Add(this.label_palvelinosoite);
        this.groupBox1.Controls.Add(this.boxi_palvelinosoite);
        this.groupBox1.Controls.Add(this.label_tietokanta);
        this.groupBox1.Controls.Add(this.boxi_tietokanta);
        this.groupBox1.Controls.Add(this.label_kayttajatunnus);
        this.groupBox1.Controls.Add(this.boxi_kayttajatunnus);
        this.groupBox1.Controls.Add(this.label_salasana);
        this.groupBox1.Controls.Add(this.boxi_salasana);
        this.groupBox1.Controls.Add(this.label_salasana_uudelleen);
        this.groupBox1.Controls.Add(this.boxi_salasana_uudelleen);
        this.groupBox1.Controls.Add(this.label_saie);
        this.groupBox1.Controls.Add(this.radio_tiukka);
        this.groupBox1.Controls.Add(this.radio_kevyt);
        this.groupBox1.Controls.Add(this.label_viive);
        this.groupBox1.Controls.Add(this.combo_viive);
        this.groupBox1.Location = new System.Drawing.Point(6, 6);
        this.groupBox1.Name = "groupBox1";
        this.groupBox1.Size = new System.Drawing.Size(664, 300);
        // 
        // label_palvelinosoite
        // 
        this.label_palvelinosoite.Location = new System.Drawing.Point(10, 27);
        this.label_palvelinosoite.Name = "label_palvelinosoite";
        this.label_palvelinosoite.Size = new System.Drawing.Size(160, 16);
        // 
        // boxi_palvelinosoite
        // 
        this.boxi_palvelinosoite.Location = new System.Drawing.Point(175, 24);
        this.boxi_palvelinosoite.Name = "boxi_palvelinosoite";
        this.boxi_palvelinosoite.Size = new System.Drawing.Size(220, 20);
        // 
        // label_tietokanta
        // 
        this.label_tietokanta.Location = new System.Drawing.Point(10, 55);
        this.label_tietokanta.Name = "label_tietokanta";
        this.label_tietokanta.Size = new System.Drawing.Size(160, 16);
        // 
        // boxi_tietokanta
        // 
        this.boxi_tietokanta.Location = new System.Drawing.Point(175, 52);
        this.boxi_tietokanta.Name = "boxi_tietokanta";
        this.boxi_tietokanta.Size = new System.Drawing.Size(220, 20);
        // 
        // label_kayttajatunnus
        // 
        this.label_kayttajatunnus.Location = new System.Drawing.Point(10, 83);
        this.label_kayttajatunnus.Name = "label_kayttajatunnus";
        this.label_kayttajatunnus.Size = new System.Drawing.Size(160, 16);
        // 
        // boxi_kayttajatunnus
        // 
        this.boxi_kayttajatunnus.Location = new System.Drawing.Point(175, 80);
        this.boxi_kayttajatunnus.Name = "boxi_kayttajatunnus";
        this.boxi_kayttajatunnus.Size = new System.Drawing.Size(220, 20);
        // 
        // label_salasana
        // 
        this.label_salasana.Location = new System.Drawing.Point(10, 111);
        this.label_salasana.Name = "label_salasana";
        this.label_salasana.Size = new System.Drawing.Size(160, 16);
        // 
        // boxi_salasana
        // 
        this.boxi_salasana.Location = new System.Drawing.Point(175, 108);
        this.boxi_salasana.Name = "boxi_salasana";
        this.boxi_salasana.Size = new System.Drawing.Size(220, 20);
        this.boxi_salasana.PasswordChar = '*';
        // 
        // label_salasana_uudelleen
        // 
        this.label_salasana_uudelleen.Location = new System.Drawing.Point(10, 139);
        this.label_salasana_uudelleen.Name = "label_salasana_uudelleen";
        this.label_salasana_uudelleen.Size = new System.Drawing.Size(160, 16);
        // 
        // boxi_salasana_uudelleen
        // 
        this.boxi_salasana_uudelleen.Location = new System.Drawing.Point(175, 136);
        this.boxi_salasana_uudelleen.Name = "boxi_salasana_uudelleen";
        this.boxi_salasana_uudelleen.Size = new System.Drawing.Size(220, 20);
        this.boxi_salasana_uudelleen.PasswordChar = '*';
        // 
        // label_saie
        // 
        this.label_saie.Location = new System.Drawing.Point(10, 170);
        this.label_saie.Name = "label_saie";
        this.label_saie.Size = new System.Drawing.Size(380, 16);
        // 
        // radio_tiukka
        // 
        this.radio_tiukka.Location = new System.Drawing.Point(10, 190);
        this.radio_tiukka.Name = "radio_tiukka";
        this.radio_tiukka.Size = new System.Drawing.Size(180, 20);
        // 
        // radio_kevyt
        // 
        this.radio_kevyt.Location = new System.Drawing.Point(200, 190);
        this.radio_kevyt.Name = "radio_kevyt";
        this.radio_kevyt.Size = new System.Drawing.Size(180, 20);
        // 
        // label_viive
        // 
        this.label_viive.Location = new System.Drawing.Point(10, 221);
        this.label_viive.Name = "label_viive";
        this.label_viive.Size = new System.Drawing.Size(160, 16);
        // 
        // combo_viive
        // 
        this.combo_viive.Location = new System.Drawing.Point(175, 218);
        this.combo_viive.Name = "combo_viive";
        this.combo_viive.Size = new System.Drawing.Size(80, 21);
        this.combo_viive.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        // 
        // groupBox3
        // 
        this.groupBox3.Controls.Add(this.label_vanha_kayttajatunnus);
        this.groupBox3.Controls.Add(this.boxi_vanha_kayttajatunnus);
        this.groupBox3.Controls.Add(this.label_vanha_salasana);
        this.groupBox3.Controls.Add(this.boxi_vanha_salasana);
        this.groupBox3.Controls.Add(this.label_uusi_kayttajatunnus);
        this.groupBox3.Controls.Add(this.boxi_uusi_kayttajatunnus);
        this.groupBox3.Controls.Add(this.label_uusi_salasana);
        this.groupBox3.Controls.Add(this.boxi_uusi_salasana);
        this.groupBox3.Controls.Add(this.label_uusi_salasana_uudelleen);
        this.groupBox3.Controls.Add(this.boxi_uusi_salasana_uudelleen);
        this.groupBox3.Location = new System.Drawing.Point(6, 6);
        this.groupBox3.Name = "groupBox3";
        this.groupBox3.Size = new System.Drawing.Size(664, 200);
        // 
        // label_vanha_kayttajatunnus
        // 
        this.label_vanha_kayttajatunnus.Location = new System.Drawing.Point(10, 27);
        this.label_vanha_kayttajatunnus.Name = "label_vanha_kayttajatunnus";
        this.label_vanha_kayttajatunnus.Size = new System.Drawing.Size(180, 16);
        // 
        // boxi_vanha_kayttajatunnus
        // 
        this.boxi_vanha_kayttajatunnus.Location = new System.Drawing.Point(195, 24);
        this.boxi_vanha_kayttajatunnus.Name = "boxi_vanha_kayttajatunnus";
        this.boxi_vanha_kayttajatunnus.Size = new System.Drawing.Size(200, 20);
        // 
        // label_vanha_salasana
        // 
        this.label_vanha_salasana.Location = new System.Drawing.Point(10, 55);
        this.label_vanha_salasana.Name = "label_vanha_salasana";
        this.label_vanha_salasana.Size = new System.Drawing.Size(180, 16);
        // 
        // boxi_vanha_salasana
        // 
        this.boxi_vanha_salasana.Location = new System.Drawing.Point(195, 52);
        this.boxi_vanha_salasana.Name = "boxi_vanha_salasana";
        this.boxi_vanha_salasana.Size = new System.Drawing.Size(200, 20);
        this.boxi_vanha_salasana.PasswordChar = '*';
        // 
        // label_uusi_kayttajatunnus
        // 
        this.label_uusi_kayttajatunnus.Location = new System.Drawing.Point(10, 83);
        this.label_uusi_kayttajatunnus.Name = "label_uusi_kayttajatunnus";
        this.label_uusi_kayttajatunnus.Size = new System.Drawing.Size(180, 16);
        // 
        // boxi_uusi_kayttajatunnus
        // 
        this.boxi_uusi_kayttajatunnus.Location = new System.Drawing.Point(195, 80);
        this.boxi_uusi_kayttajatunnus.Name = "boxi_uusi_kayttajatunnus";
        this.boxi_uusi_kayttajatunnus.Size = new System.Drawing.Size(200, 20);
        // 
        // label_uusi_salasana
        // 
        this.label_uusi_salasana.Location = new System.Drawing.Point(10, 111);
        this.label_uusi_salasana.Name = "label_uusi_salasana";
        this.label_uusi_salasana.Size = new System.Drawing.Size(180, 16);
        // 
        // boxi_uusi_salasana
        // 
        this.boxi_uusi_salasana.Location = new System.Drawing.Point(195, 108);
        this.boxi_uusi_salasana.Name = "boxi_uusi_salasana";
        this.boxi_uusi_salasana.Size = new System.Drawing.Size(200, 20);
        this.boxi_uusi_salasana.PasswordChar = '*';
        // 
        // label_uusi_salasana_uudelleen
        // 
        this.label_uusi_salasana_uudelleen.Location = new System.Drawing.Point(10, 139);
        this.label_uusi_salasana_uudelleen.Name = "label_uusi_salasana_uudelleen";
        this.label_uusi_salasana_uudelleen.Size = new System.Drawing.Size(180, 16);
        // 
        // boxi_uusi_salasana_uudelleen
        // 
        this.boxi_uusi_salasana_uudelleen.Location = new System.Drawing.Point(195, 136);
        this.boxi_uusi_salasana_uudelleen.Name = "boxi_uusi_salasana_uudelleen";
        this.boxi_uusi_salasana_uudelleen.Size = new System.Drawing.Size(200, 20);
        this.boxi_uusi_salasana_uudelleen.PasswordChar = '*';
        // 
        // groupBox2
        // 
        this.groupBox2.Controls.Add(this.label_kieli);
        this.groupBox2.Controls.Add(this.comboBox_kieli);
        this.groupBox2.Controls.Add(this.checkedListBox1);
        this.groupBox2.Controls.Add(this.checkedListBox3);
        this.groupBox2.Controls.Add(this.label_tuote_alv);
        this.groupBox2.Controls.Add(this.numeric_tuote_alv);
        this.groupBox2.Controls.Add(this.label_palvelu_alv);
        this.groupBox2.Controls.Add(this.numeric_palvelu_alv);
        this.groupBox2.Controls.Add(this.label_tyovuorokesto);
        this.groupBox2.Controls.Add(this.numeric_tyovuorokesto);
        this.groupBox2.Controls.Add(this.label_varausyksikko);
        this.groupBox2.Controls.Add(this.combo_varausyksikko);
        this.groupBox2.Controls.Add(this.label_varausyksikko_ohje);
        this.groupBox2.Controls.Add(this.label_nimet_naytto);
        this.groupBox2.Controls.Add(this.combo_nimet_naytto);
        this.groupBox2.Controls.Add(this.label_nimet_haku);
        this.groupBox2.Controls.Add(this.combo_nimet_haku);
        this.groupBox2.Controls.Add(this.label_tekija_jarj);
        this.groupBox2.Controls.Add(this.combo_tekija_jarj);
        this.groupBox2.Location = new System.Drawing.Point(6, 6);
        this.groupBox2.Name = "groupBox2";
        this.groupBox2.Size = new System.Drawing.Size(664, 432);
        // 
        // label_kieli
        // 
        this.label_kieli.Location = new System.Drawing.Point(10, 24);
        this.label_kieli.Name = "label_kieli";
        this.label_kieli.Size = new System.Drawing.Size(120, 16);
        // 
        // comboBox_kieli
        // 
        this.comboBox_kieli.Location = new System.Drawing.Point(135, 21);
        this.comboBox_kieli.Name = "comboBox_kieli";
        this.comboBox_kieli.Size = new System.Drawing.Size(160, 21);
        this.comboBox_kieli.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.comboBox_kieli.SelectedIndexChanged += new System.EventHandler(this.ComboBox_kieliSelectedIndexChanged);
        // 
        // checkedListBox1
        // 
        this.checkedListBox1.Location = new System.Drawing.Point(10, 52);
        this.checkedListBox1.Name = "checkedListBox1";
        this.checkedListBox1.Size = new System.Drawing.Size(320, 214);
        this.checkedListBox1.CheckOnClick = true;
        // 
        // checkedListBox3
        // 
        this.checkedListBox3.Location = new System.Drawing.Point(336, 52);
        this.checkedListBox3.Name = "checkedListBox3";
        this.checkedListBox3.Size = new System.Drawing.Size(320, 214);
        this.checkedListBox3.CheckOnClick = true;
        // 
        // label_tuote_alv
        // 
        this.label_tuote_alv.Location = new System.Drawing.Point(10, 277);
        this.label_tuote_alv.Name = "label_tuote_alv";
        this.label_tuote_alv.Size = new System.Drawing.Size(150, 16);
        // 
        // numeric_tuote_alv
        // 
        this.numeric_tuote_alv.Location = new System.Drawing.Point(165, 275);
        this.numeric_tuote_alv.Name = "numeric_tuote_alv";
        this.numeric_tuote_alv.Size = new System.Drawing.Size(60, 20);
        // 
        // label_palvelu_alv
        // 
        this.label_palvelu_alv.Location = new System.Drawing.Point(10, 303);
        this.label_palvelu_alv.Name = "label_palvelu_alv";
        this.label_palvelu_alv.Size = new System.Drawing.Size(150, 16);
        // 
        // numeric_palvelu_alv
        // 
        this.numeric_palvelu_alv.Location = new System.Drawing.Point(165, 301);
        this.numeric_palvelu_alv.Name = "numeric_palvelu_alv";
        this.numeric_palvelu_alv.Size = new System.Drawing.Size(60, 20);
        // 
        // label_tyovuorokesto
        // 
        this.label_tyovuorokesto.Location = new System.Drawing.Point(10, 329);
        this.label_tyovuorokesto.Name = "label_tyovuorokesto";
        this.label_tyovuorokesto.Size = new System.Drawing.Size(150, 16);
        // 
        // numeric_tyovuorokesto
        // 
        this.numeric_tyovuorokesto.Location = new System.Drawing.Point(165, 327);
        this.numeric_tyovuorokesto.Name = "numeric_tyovuorokesto";
        this.numeric_tyovuorokesto.Size = new System.Drawing.Size(60, 20);
        this.numeric_tyovuorokesto.Minimum = 1;
        this.numeric_tyovuorokesto.Maximum = 520;
        // 
        // label_varausyksikko
        // 
        this.label_varausyksikko.Location = new System.Drawing.Point(10, 355);
        this.label_varausyksikko.Name = "label_varausyksikko";
        this.label_varausyksikko.Size = new System.Drawing.Size(150, 16);
        // 
        // combo_varausyksikko
        // 
        this.combo_varausyksikko.Location = new System.Drawing.Point(165, 353);
        this.combo_varausyksikko.Name = "combo_varausyksikko";
        this.combo_varausyksikko.Size = new System.Drawing.Size(60, 21);
        this.combo_varausyksikko.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        // 
        // label_varausyksikko_ohje
        // 
        this.label_varausyksikko_ohje.Location = new System.Drawing.Point(10, 380);
        this.label_varausyksikko_ohje.Name = "label_varausyksikko_ohje";
        this.label_varausyksikko_ohje.Size = new System.Drawing.Size(320, 40);
        // 
        // label_nimet_naytto
        // 
        this.label_nimet_naytto.Location = new System.Drawing.Point(336, 277);
        this.label_nimet_naytto.Name = "label_nimet_naytto";
        this.label_nimet_naytto.Size = new System.Drawing.Size(150, 16);
        // 
        // combo_nimet_naytto
        // 
        this.combo_nimet_naytto.Location = new System.Drawing.Point(490, 275);
        this.combo_nimet_naytto.Name = "combo_nimet_naytto";
        this.combo_nimet_naytto.Size = new System.Drawing.Size(160, 21);
        this.combo_nimet_naytto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        // 
        // label_nimet_haku
        // 
        this.label_nimet_haku.Location = new System.Drawing.Point(336, 303);
        this.label_nimet_haku.Name = "label_nimet_haku";
        this.label_nimet_haku.Size = new System.Drawing.Size(150, 16);
        // 
        // combo_nimet_haku
        // 
        this.combo_nimet_haku.Location = new System.Drawing.Point(490, 301);
        this.combo_nimet_haku.Name = "combo_nimet_haku";
        this.combo_nimet_haku.Size = new System.Drawing.Size(160, 21);
        this.combo_nimet_haku.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        // 
        // label_tekija_jarj
        // 
        this.label_tekija_jarj.Location = new System.Drawing.Point(336, 329);
        this.label_tekija_jarj.Name = "label_tekija_jarj";
        this.label_tekija_jarj.Size = new System.Drawing.Size(150, 16);
        // 
        // combo_tekija_jarj
        // 
        this.combo_tekija_jarj.Location = new System.Drawing.Point(490, 327);
        this.combo_tekija_jarj.Name = "combo_tekija_jarj";
        this.combo_tekija_jarj.Size = new System.Drawing.Size(160, 21);
        this.combo_tekija_jarj.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        // 
        // group_varit
        // 
        this.group_varit.Controls.Add(this.label_normaali1);
        this.group_varit.Controls.Add(this.text_varaus);
        this.group_varit.Controls.Add(this.button_tausta_varaus);
        this.group_varit.Controls.Add(this.button_teksti_varaus);
        this.group_varit.Controls.Add(this.text_nettivaraus);
        this.group_varit.Controls.Add(this.button_tausta_nettivaraus);
        this.group_varit.Controls.Add(this.button_teksti_nettivaraus);
        this.group_varit.Controls.Add(this.text_ei_saapunut);
        this.group_varit.Controls.Add(this.button_tausta_ei_saapunut);
        this.group_varit.Controls.Add(this.button_teksti_ei_saapunut);
        this.group_varit.Controls.Add(this.text_tauko);
        this.group_varit.Controls.Add(this.button_tausta_tauko);
        this.group_varit.Controls.Add(this.button_teksti_tauko);
        this.group_varit.Controls.Add(this.text_ruokatauko);
        this.group_varit.Controls.Add(this.button_tausta_ruokatauko);
        this.group_varit.Controls.Add(this.button_teksti_ruokatauko);
        this.group_varit.Controls.Add(this.text_poissaolo);
        this.group_varit.Controls.Add(this.button_tausta_poissaolo);
        this.group_varit.Controls.Add(this.button_teksti_poissaolo);
        this.group_varit.Controls.Add(this.text_tyoryhma);
        this.group_varit.Controls.Add(this.button_tausta_tyoryhma);
        this.group_varit.Controls.Add(this.button_teksti_tyoryhma);
        this.group_varit.Controls.Add(this.text_kiinni);
        this.group_varit.Controls.Add(this.button_tausta_kiinni);
        this.group_varit.Controls.Add(this.text_tausta);
        this.group_varit.Controls.Add(this.button_tausta_tausta);
        this.group_varit.Controls.Add(this.text_tyhja);
        this.group_varit.Controls.Add(this.button_tausta_tyhja);
        this.group_varit.Controls.Add(this.text_valinta);
        this.group_varit.Controls.Add(this.button_tausta_valinta);
        this.group_varit.Controls.Add(this.button_teksti_valinta);
        this.group_varit.Controls.Add(this.text_reunat);
        this.group_varit.Controls.Add(this.button_tausta_reunat);
        this.group_varit.Controls.Add(this.text_lasku);
        this.group_varit.Controls.Add(this.button_tausta_lasku);
        this.group_varit.Controls.Add(this.button_teksti_lasku);
        this.group_varit.Controls.Add(this.text_maksettu);
        this.group_varit.Controls.Add(this.button_tausta_maksettu);
        this.group_varit.Controls.Add(this.button_teksti_maksettu);
        this.group_varit.Controls.Add(this.text_kaynti_varaus);
        this.group_varit.Controls.Add(this.button_tausta_kaynti);
        this.group_varit.Controls.Add(this.button_teksti_kaynti);
        this.group_varit.Location = new System.Drawing.Point(6, 6);
        this.group_varit.Name = "group_varit";
        this.group_varit.Size = new System.Drawing.Size(430, 432);
        // 
        // label_normaali1
        // 
        this.label_normaali1.Location = new System.Drawing.Point(10, 16);
        this.label_normaali1.Name = "label_normaali1";
        this.label_normaali1.Size = new System.Drawing.Size(400, 16);
        // 
        // text_varaus
        // 
        this.text_varaus.Location = new System.Drawing.Point(10, 36);
        this.text_varaus.Name = "text_varaus";
        this.text_varaus.Size = new System.Drawing.Size(200, 20);
        // 
        // button_tausta_varaus
        // 
        this.button_tausta_varaus.Location = new System.Drawing.Point(215, 36);
        this.button_tausta_varaus.Name = "button_tausta_varaus";
        this.button_tausta_varaus.Size = new System.Drawing.Size(95, 21);
        this.button_tausta_varaus.Click += new System.EventHandler(this.Button_tausta_varausClick);
        // 
        // button_teksti_varaus
        // 
        this.button_teksti_varaus.Location = new System.Drawing.Point(315, 36);
        this.button_teksti_varaus.Name = "button_teksti_varaus";
        this.button_teksti_varaus.Size = new System.Drawing.Size(95, 21);
        this.button_teksti_varaus.Click += new System.EventHandler(this.Button_teksti_varausClick);
        // 
        // text_nettivaraus
        // 
        this.text_nettivaraus.Location = new System.Drawing.Point(10, 59);
        this.text_nettivaraus.Name = "text_nettivaraus";
        this.text_nettivaraus.Size = new System.Drawing.Size(200, 20);
        // 
        // button_tausta_nettivaraus
        // 
        this.button_tausta_nettivaraus.Location = new System.Drawing.Point(215, 59);
        this.button_tausta_nettivaraus.Name = "button_tausta_nettivaraus";
        this.button_tausta_nettivaraus.Size = new System.Drawing.Size(95, 21);
        this.button_tausta_nettivaraus.Click += new System.EventHandler(this.Button_tausta_nettivarausClick);
        // 
        // button_teksti_nettivaraus
        // 
        this.button_teksti_nettivaraus.Location = new System.Drawing.Point(315, 59);
        this.button_teksti_nettivaraus.Name = "button_teksti_nettivaraus";
        this.button_teksti_nettivaraus.Size = new System.Drawing.Size(95, 21);
        this.button_teksti_nettivaraus.Click += new System.EventHandler(this.Button_teksti_nettivarausClick);
        // 
        // text_ei_saapunut
        // 
        this.text_ei_saapunut.Location = new System.Drawing.Point(10, 82);
        this.text_ei_saapunut.Name = "text_ei_saapunut";
        this.text_ei_saapunut.Size = new System.Drawing.Size(200, 20);
        // 
        // button_tausta_ei_saapunut
        // 
        this.button_tausta_ei_saapunut.Location = new System.Drawing.Point(215, 82);
        this.button_tausta_ei_saapunut.Name = "button_tausta_ei_saapunut";
        this.button_tausta_ei_saapunut.Size = new System.Drawing.Size(95, 21);
        this.button_tausta_ei_saapunut.Click += new System.EventHandler(this.Button_tausta_ei_saapunutClick);
        // 
        // button_teksti_ei_saapunut
        // 
        this.button_teksti_ei_saapunut.Location = new System.Drawing.Point(315, 82);
        this.button_teksti_ei_saapunut.Name = "button_teksti_ei_saapunut";
        this.button_teksti_ei_saapunut.Size = new System.Drawing.Size(95, 21);
        this.button_teksti_ei_saapunut.Click += new System.EventHandler(this.Button_teksti_ei_saapunutClick);
        // 
        // text_tauko
        // 
        this.text_tauko.Location = new System.Drawing.Point(10, 105);
        this.text_tauko.Name = "text_tauko";
        this.text_tauko.Size = new System.Drawing.Size(200, 20);
        // 
        // button_tausta_tauko
        // 
        this.button_tausta_tauko.Location = new System.Drawing.Point(215, 105);
        this.button_tausta_tauko.Name = "button_tausta_tauko";
        this.button_tausta_tauko.Size = new System.Drawing.Size(95, 21);
        this.button_tausta_tauko.Click += new System.EventHandler(this.Button_tausta_taukoClick);
        // 
        // button_teksti_tauko
        // 
        this.button_teksti_tauko.Location = new System.Drawing.Point(315, 105);
        this.button_teksti_tauko.Name = "button_teksti_tauko";
        this.button_teksti_tauko.Size = new System.Drawing.Size(95, 21);
        this.button_teksti_tauko.Click += new System.EventHandler(this.Button_teksti_taukoClick);
        // 
        // text_ruokatauko
        // 
        this.text_ruokatauko.Location = new System.Drawing.Point(10, 128);
        this.text_ruokatauko.Name = "text_ruokatauko";
        this.text_ruokatauko.Size = new System.Drawing.Size(200, 20);
        // 
        // button_tausta_ruokatauko
        // 
        this.button_tausta_ruokatauko.Location = new System.Drawing.Point(215, 128);
        this.button_tausta_ruokatauko.Name = "button_tausta_ruokatauko";
        this.button_tausta_ruokatauko.Size = new System.Drawing.Size(95, 21);
        this.button_tausta_ruokatauko.Click += new System.EventHandler(this.Button_tausta_ruokataukoClick);
        // 
        // button_teksti_ruokatauko
        // 
        this.button_teksti_ruokatauko.Location = new System.Drawing.Point(315, 128);
        this.button_teksti_ruokatauko.Name = "button_teksti_ruokatauko";
        this.button_teksti_ruokatauko.Size = new System.Drawing.Size(95, 21);
        this.button_teksti_ruokatauko.Click += new System.EventHandler(this.Button_teksti_ruokataukoClick);
        // 
        // text_poissaolo
        // 
        this.text_poissaolo.Location = new System.Drawing.Point(10, 151);
        this.text_poissaolo.Name = "text_poissaolo";
        this.text_poissaolo.Size = new System.Drawing.Size(200, 20);
        // 
        // button_tausta_poissaolo
        // 
        this.button_tausta_poissaolo.Location = new System.Drawing.Point(215, 151);
        this.button_tausta_poissaolo.Name = "button_tausta_poissaolo";
        this.button_tausta_poissaolo.Size = new System.Drawing.Size(95, 21);
        this.button_tausta_poissaolo.Click += new System.EventHandler(this.Button_tausta_poissaoloClick);
        // 
        // button_teksti_poissaolo
        // 
        this.button_teksti_poissaolo.Location = new System.Drawing.Point(315, 151);
        this.button_teksti_poissaolo.Name = "button_teksti_poissaolo";
        this.button_teksti_poissaolo.Size = new System.Drawing.Size(95, 21);
        this.button_teksti_poissaolo.Click += new System.EventHandler(this.Button_teksti_poissaoloClick);
        // 
        // text_tyoryhma
        // 
        this.text_tyoryhma.Location = new System.Drawing.Point(10, 174);
        this.text_tyoryhma.Name = "text_tyoryhma";
        this.text_tyoryhma.Size = new System.Drawing.Size(200, 20);
        // 
        // button_tausta_tyoryhma
        // 
        this.button_tausta_tyoryhma.Location = new System.Drawing.Point(215, 174);
        this.button_tausta_tyoryhma.Name = "button_tausta_tyoryhma";
        this.button_tausta_tyoryhma.Size = new System.Drawing.Size(95, 21);
        this.button_tausta_tyoryhma.Click += new System.EventHandler(this.Button_tausta_tyoryhmaClick);
        // 
        // button_teksti_tyoryhma
        // 
        this.button_teksti_tyoryhma.Location = new System.Drawing.Point(315, 174);
        this.button_teksti_tyoryhma.Name = "button_teksti_tyoryhma";
        this.button_teksti_tyoryhma.Size = new System.Drawing.Size(95, 21);
        this.button_teksti_tyoryhma.Click += new System.EventHandler(this.Button_teksti_tyoryhmaClick);
        // 
        // text_kiinni
        // 
        this.text_kiinni.Location = new System.Drawing.Point(10, 197);
        this.text_kiinni.Name = "text_kiinni";
        this.text_kiinni.Size = new System.Drawing.Size(200, 20);
        // 
        // button_tausta_kiinni
        // 
        this.button_tausta_kiinni.Location = new System.Drawing.Point(215, 197);
        this.button_tausta_kiinni.Name = "button_tausta_kiinni";
        this.button_tausta_kiinni.Size = new System.Drawing.Size(95, 21);
        this.button_tausta_kiinni.Click += new System.EventHandler(this.Button_tausta_kiinniClick);
        // 
        // text_tausta
        // 
        this.text_tausta.Location = new System.Drawing.Point(10, 220);
        this.text_tausta.Name = "text_tausta";
        this.text_tausta.Size = new System.Drawing.Size(200, 20);
        // 
        // button_tausta_tausta
        // 
        this.button_tausta_tausta.Location = new System.Drawing.Point(215, 220);
        this.button_tausta_tausta.Name = "button_tausta_tausta";
        this.button_tausta_tausta.Size = new System.Drawing.Size(95, 21);
        this.button_tausta_tausta.Click += new System.EventHandler(this.Button_tausta_taustaClick);
        // 
        // text_tyhja
        // 
        this.text_tyhja.Location = new System.Drawing.Point(10, 243);
        this.text_tyhja.Name = "text_tyhja";
        this.text_tyhja.Size = new System.Drawing.Size(200, 20);
        // 
        // button_tausta_tyhja
        // 
        this.button_tausta_tyhja.Location = new System.Drawing.Point(215, 243);
        this.button_tausta_tyhja.Name = "button_tausta_tyhja";
        this.button_tausta_tyhja.Size = new System.Drawing.Size(95, 21);
        this.button_tausta_tyhja.Click += new System.EventHandler(this.Button_tausta_tyhjaClick);
        // 
        // text_valinta
        // 
        this.text_valinta.Location = new System.Drawing.Point(10, 266);
        this.text_valinta.Name = "text_valinta";
        this.text_valinta.Size = new System.Drawing.Size(200, 20);
        // 
        // button_tausta_valinta
        // 
        this.button_tausta_valinta.Location = new System.Drawing.Point(215, 266);
        this.button_tausta_valinta.Name = "button_tausta_valinta";
        this.button_tausta_valinta.Size = new System.Drawing.Size(95, 21);
        this.button_tausta_valinta.Click += new System.EventHandler(this.Button_tausta_valintaClick);
        // 
        // button_teksti_valinta
        // 
        this.button_teksti_valinta.Location = new System.Drawing.Point(315, 266);
        this.button_teksti_valinta.Name = "button_teksti_valinta";
        this.button_teksti_valinta.Size = new System.Drawing.Size(95, 21);
        this.button_teksti_valinta.Click += new System.EventHandler(this.Button_teksti_valintaClick);
        // 
        // text_reunat
        // 
        this.text_reunat.Location = new System.Drawing.Point(10, 289);
        this.text_reunat.Name = "text_reunat";
        this.text_reunat.Size = new System.Drawing.Size(200, 20);
        // 
        // button_tausta_reunat
        // 
        this.button_tausta_reunat.Location = new System.Drawing.Point(215, 289);
        this.button_tausta_reunat.Name = "button_tausta_reunat";
        this.button_tausta_reunat.Size = new System.Drawing.Size(95, 21);
        this.button_tausta_reunat.Click += new System.EventHandler(this.Button_tausta_reunatClick);
        // 
        // text_lasku
        // 
        this.text_lasku.Location = new System.Drawing.Point(10, 312);
        this.text_lasku.Name = "text_lasku";
        this.text_lasku.Size = new System.Drawing.Size(200, 20);
        // 
        // button_tausta_lasku
        // 
        this.button_tausta_lasku.Location = new System.Drawing.Point(215, 312);
        this.button_tausta_lasku.Name = "button_tausta_lasku";
        this.button_tausta_lasku.Size = new System.Drawing.Size(95, 21);
        this.button_tausta_lasku.Click += new System.EventHandler(this.Button_tausta_laskuClick);
        // 
        // button_teksti_lasku
        // 
        this.button_teksti_lasku.Location = new System.Drawing.Point(315, 312);
        this.button_teksti_lasku.Name = "button_teksti_lasku";
        this.button_teksti_lasku.Size = new System.Drawing.Size(95, 21);
        this.button_teksti_lasku.Click += new System.EventHandler(this.Button_teksti_laskuClick);
        // 
        // text_maksettu
        // 
        this.text_maksettu.Location = new System.Drawing.Point(10, 335);
        this.text_maksettu.Name = "text_maksettu";
        this.text_maksettu.Size = new System.Drawing.Size(200, 20);
        // 
        // button_tausta_maksettu
        // 
        this.button_tausta_maksettu.Location = new System.Drawing.Point(215, 335);
        this.button_tausta_maksettu.Name = "button_tausta_maksettu";
        this.button_tausta_maksettu.Size = new System.Drawing.Size(95, 21);
        this.button_tausta_maksettu.Click += new System.EventHandler(this.Button_tausta_maksettuClick);
        // 
        // button_teksti_maksettu
        // 
        this.button_teksti_maksettu.Location = new System.Drawing.Point(315, 335);
        this.button_teksti_maksettu.Name = "button_teksti_maksettu";
        this.button_teksti_maksettu.Size = new System.Drawing.Size(95, 21);
        this.button_teksti_maksettu.Click += new System.EventHandler(this.Button_teksti_maksettuClick);
        // 
        // text_kaynti_varaus
        // 
        this.text_kaynti_varaus.Location = new System.Drawing.Point(10, 358);
        this.text_kaynti_varaus.Name = "text_kaynti_varaus";
        this.text_kaynti_varaus.Size = new System.Drawing.Size(200, 20);
        // 
        // button_tausta_kaynti
        // 
        this.button_tausta_kaynti.Location = new System.Drawing.Point(215, 358);
        this.button_tausta_kaynti.Name = "button_tausta_kaynti";
        this.button_tausta_kaynti.Size = new System.Drawing.Size(95, 21);
        this.button_tausta_kaynti.Click += new System.EventHandler(this.Button_tausta_kayntiClick);
        // 
        // button_teksti_kaynti
        // 
        this.button_teksti_kaynti.Location = new System.Drawing.Point(315, 358);
        this.button_teksti_kaynti.Name = "button_teksti_kaynti";
        this.button_teksti_kaynti.Size = new System.Drawing.Size(95, 21);
        this.button_teksti_kaynti.Click += new System.EventHandler(this.Button_teksti_kayntiClick);
        // 
        // group_vapaasti
        // 
        this.group_vapaasti.Controls.Add(this.label_ohje_vapaasti_valittavat);
        this.group_vapaasti.Controls.Add(this.check_vapaa1);
        this.group_vapaasti.Controls.Add(this.text_vapaa1_on);
        this.group_vapaasti.Controls.Add(this.button_tausta_vapaa1);
        this.group_vapaasti.Controls.Add(this.button_teksti_vapaa1);
        this.group_vapaasti.Controls.Add(this.text_vapaa1_ei);
        this.group_vapaasti.Controls.Add(this.check_vapaa2);
        this.group_vapaasti.Controls.Add(this.text_vapaa2_on);
        this.group_vapaasti.Controls.Add(this.button_tausta_vapaa2);
        this.group_vapaasti.Controls.Add(this.button_teksti_vapaa2);
        this.group_vapaasti.Controls.Add(this.text_vapaa2_ei);
        this.group_vapaasti.Controls.Add(this.check_vapaa3);
        this.group_vapaasti.Controls.Add(this.text_vapaa3_on);
        this.group_vapaasti.Controls.Add(this.button_tausta_vapaa3);
        this.group_vapaasti.Controls.Add(this.button_teksti_vapaa3);
        this.group_vapaasti.Controls.Add(this.text_vapaa3_ei);
        this.group_vapaasti.Controls.Add(this.label_normaali2);
        this.group_vapaasti.Controls.Add(this.label_normaali3);
        this.group_vapaasti.Location = new System.Drawing.Point(442, 6);
        this.group_vapaasti.Name = "group_vapaasti";
        this.group_vapaasti.Size = new System.Drawing.Size(228, 432);
        // 
        // label_ohje_vapaasti_valittavat
        // 
        this.label_ohje_vapaasti_valittavat.Location = new System.Drawing.Point(8, 18);
        this.label_ohje_vapaasti_valittavat.Name = "label_ohje_vapaasti_valittavat";
        this.label_ohje_vapaasti_valittavat.Size = new System.Drawing.Size(212, 44);
        // 
        // check_vapaa1
        // 
        this.check_vapaa1.Location = new System.Drawing.Point(8, 66);
        this.check_vapaa1.Name = "check_vapaa1";
        this.check_vapaa1.Size = new System.Drawing.Size(212, 20);
        // 
        // text_vapaa1_on
        // 
        this.text_vapaa1_on.Location = new System.Drawing.Point(8, 88);
        this.text_vapaa1_on.Name = "text_vapaa1_on";
        this.text_vapaa1_on.Size = new System.Drawing.Size(212, 20);
        // 
        // button_tausta_vapaa1
        // 
        this.button_tausta_vapaa1.Location = new System.Drawing.Point(8, 110);
        this.button_tausta_vapaa1.Name = "button_tausta_vapaa1";
        this.button_tausta_vapaa1.Size = new System.Drawing.Size(104, 21);
        this.button_tausta_vapaa1.Click += new System.EventHandler(this.Button_tausta_vapaa1Click);
        // 
        // button_teksti_vapaa1
        // 
        this.button_teksti_vapaa1.Location = new System.Drawing.Point(116, 110);
        this.button_teksti_vapaa1.Name = "button_teksti_vapaa1";
        this.button_teksti_vapaa1.Size = new System.Drawing.Size(104, 21);
        this.button_teksti_vapaa1.Click += new System.EventHandler(this.Button_teksti_vapaa1Click);
        // 
        // text_vapaa1_ei
        // 
        this.text_vapaa1_ei.Location = new System.Drawing.Point(8, 134);
        this.text_vapaa1_ei.Name = "text_vapaa1_ei";
        this.text_vapaa1_ei.Size = new System.Drawing.Size(212, 20);
        // 
        // check_vapaa2
        // 
        this.check_vapaa2.Location = new System.Drawing.Point(8, 164);
        this.check_vapaa2.Name = "check_vapaa2";
        this.check_vapaa2.Size = new System.Drawing.Size(212, 20);
        // 
        // text_vapaa2_on
        // 
        this.text_vapaa2_on.Location = new System.Drawing.Point(8, 186);
        this.text_vapaa2_on.Name = "text_vapaa2_on";
        this.text_vapaa2_on.Size = new System.Drawing.Size(212, 20);
        // 
        // button_tausta_vapaa2
        // 
        this.button_tausta_vapaa2.Location = new System.Drawing.Point(8, 208);
        this.button_tausta_vapaa2.Name = "button_tausta_vapaa2";
        this.button_tausta_vapaa2.Size = new System.Drawing.Size(104, 21);
        this.button_tausta_vapaa2.Click += new System.EventHandler(this.Button_tausta_vapaa2Click);
        // 
        // button_teksti_vapaa2
        // 
        this.button_teksti_vapaa2.Location = new System.Drawing.Point(116, 208);
        this.button_teksti_vapaa2.Name = "button_teksti_vapaa2";
        this.button_teksti_vapaa2.Size = new System.Drawing.Size(104, 21);
        this.button_teksti_vapaa2.Click += new System.EventHandler(this.Button_teksti_vapaa2Click);
        // 
        // text_vapaa2_ei
        // 
        this.text_vapaa2_ei.Location = new System.Drawing.Point(8, 232);
        this.text_vapaa2_ei.Name = "text_vapaa2_ei";
        this.text_vapaa2_ei.Size = new System.Drawing.Size(212, 20);
        // 
        // check_vapaa3
        // 
        this.check_vapaa3.Location = new System.Drawing.Point(8, 262);
        this.check_vapaa3.Name = "check_vapaa3";
        this.check_vapaa3.Size = new System.Drawing.Size(212, 20);
        // 
        // text_vapaa3_on
        // 
        this.text_vapaa3_on.Location = new System.Drawing.Point(8, 284);
        this.text_vapaa3_on.Name = "text_vapaa3_on";
        this.text_vapaa3_on.Size = new System.Drawing.Size(212, 20);
        // 
        // button_tausta_vapaa3
        // 
        this.button_tausta_vapaa3.Location = new System.Drawing.Point(8, 306);
        this.button_tausta_vapaa3.Name = "button_tausta_vapaa3";
        this.button_tausta_vapaa3.Size = new System.Drawing.Size(104, 21);
        this.button_tausta_vapaa3.Click += new System.EventHandler(this.Button_tausta_vapaa3Click);
        // 
        // button_teksti_vapaa3
        // 
        this.button_teksti_vapaa3.Location = new System.Drawing.Point(116, 306);
        this.button_teksti_vapaa3.Name = "button_teksti_vapaa3";
        this.button_teksti_vapaa3.Size = new System.Drawing.Size(104, 21);
        this.button_teksti_vapaa3.Click += new System.EventHandler(this.Button_teksti_vapaa3Click);
        // 
        // text_vapaa3_ei
        // 
        this.text_vapaa3_ei.Location = new System.Drawing.Point(8, 330);
        this.text_vapaa3_ei.Name = "text_vapaa3_ei";
        this.text_vapaa3_ei.Size = new System.Drawing.Size(212, 20);
        // 
        // label_normaali2
        // 
        this.label_normaali2.Location = new System.Drawing.Point(8, 360);
        this.label_normaali2.Name = "label_normaali2";
        this.label_normaali2.Size = new System.Drawing.Size(212, 16);
        // 
        // label_normaali3
        // 
        this.label_normaali3.Location = new System.Drawing.Point(8, 378);
        this.label_normaali3.Name = "label_normaali3";
        this.label_normaali3.Size = new System.Drawing.Size(212, 16);
        // 
        // group_ulkoasu
        // 
        this.group_ulkoasu.Controls.Add(this.label_solunleveys);
        this.group_ulkoasu.Controls.Add(this.solunleveys);
        this.group_ulkoasu.Controls.Add(this.solunkorkeus);
        this.group_ulkoasu.Controls.Add(this.groupBox4);
        this.group_ulkoasu.Controls.Add(this.groupBox5);
        this.group_ulkoasu.Controls.Add(this.label_fontti);
        this.group_ulkoasu.Controls.Add(this.text_fontti);
        this.group_ulkoasu.Controls.Add(this.button_fontti);
        this.group_ulkoasu.Location = new System.Drawing.Point(6, 6);
        this.group_ulkoasu.Name = "group_ulkoasu";
        this.group_ulkoasu.Size = new System.Drawing.Size(664, 300);
        // 
        // label_solunleveys
        // 
        this.label_solunleveys.Location = new System.Drawing.Point(10, 24);
        this.label_solunleveys.Name = "label_solunleveys";
        this.label_solunleveys.Size = new System.Drawing.Size(200, 16);
        // 
        // solunleveys
        // 
        this.solunleveys.Location = new System.Drawing.Point(215, 22);
        this.solunleveys.Name = "solunleveys";
        this.solunleveys.Size = new System.Drawing.Size(60, 20);
        this.solunleveys.Minimum = 10;
        this.solunleveys.Maximum = 1000;
        // 
        // solunkorkeus
        // 
        this.solunkorkeus.Location = new System.Drawing.Point(285, 22);
        this.solunkorkeus.Name = "solunkorkeus";
        this.solunkorkeus.Size = new System.Drawing.Size(60, 20);
        this.solunkorkeus.Minimum = 10;
        this.solunkorkeus.Maximum = 200;
        // 
        // groupBox4
        // 
        this.groupBox4.Controls.Add(this.radiobutton_pystytaso);
        this.groupBox4.Controls.Add(this.radiobutton_vaakataso);
        this.groupBox4.Location = new System.Drawing.Point(10, 56);
        this.groupBox4.Name = "groupBox4";
        this.groupBox4.Size = new System.Drawing.Size(300, 70);
        // 
        // radiobutton_pystytaso
        // 
        this.radiobutton_pystytaso.Location = new System.Drawing.Point(10, 20);
        this.radiobutton_pystytaso.Name = "radiobutton_pystytaso";
        this.radiobutton_pystytaso.Size = new System.Drawing.Size(280, 20);
        // 
        // radiobutton_vaakataso
        // 
        this.radiobutton_vaakataso.Location = new System.Drawing.Point(10, 42);
        this.radiobutton_vaakataso.Name = "radiobutton_vaakataso";
        this.radiobutton_vaakataso.Size = new System.Drawing.Size(280, 20);
        // 
        // groupBox5
        // 
        this.groupBox5.Controls.Add(this.radiobutton_paiva);
        this.groupBox5.Controls.Add(this.radiobutton_viikko);
        this.groupBox5.Location = new System.Drawing.Point(320, 56);
        this.groupBox5.Name = "groupBox5";
        this.groupBox5.Size = new System.Drawing.Size(300, 70);
        // 
        // radiobutton_paiva
        // 
        this.radiobutton_paiva.Location = new System.Drawing.Point(10, 20);
        this.radiobutton_paiva.Name = "radiobutton_paiva";
        this.radiobutton_paiva.Size = new System.Drawing.Size(280, 20);
        // 
        // radiobutton_viikko
        // 
        this.radiobutton_viikko.Location = new System.Drawing.Point(10, 42);
        this.radiobutton_viikko.Name = "radiobutton_viikko";
        this.radiobutton_viikko.Size = new System.Drawing.Size(280, 20);
        // 
        // label_fontti
        // 
        this.label_fontti.Location = new System.Drawing.Point(10, 140);
        this.label_fontti.Name = "label_fontti";
        this.label_fontti.Size = new System.Drawing.Size(200, 16);
        // 
        // text_fontti
        // 
        this.text_fontti.Location = new System.Drawing.Point(10, 160);
        this.text_fontti.Name = "text_fontti";
        this.text_fontti.Size = new System.Drawing.Size(300, 20);
        this.text_fontti.ReadOnly = true;
        // 
        // button_fontti
        // 
        this.button_fontti.Location = new System.Drawing.Point(320, 159);
        this.button_fontti.Name = "button_fontti";
        this.button_fontti.Size = new System.Drawing.Size(120, 22);
        this.button_fontti.Click += new System.EventHandler(this.Button_fonttiClick);
        // 
        // group_logo
        // 
        this.group_logo.Controls.Add(this.label_logo);
        this.group_logo.Controls.Add(this.pictureBox1);
        this.group_logo.Controls.Add(this.button_logo_valitse);
        this.group_logo.Controls.Add(this.button_logo_poista);
        this.group_logo.Location = new System.Drawing.Point(6, 6);
        this.group_logo.Name = "group_logo";
        this.group_logo.Size = new System.Drawing.Size(664, 300);
        // 
        // label_logo
        // 
        this.label_logo.Location = new System.Drawing.Point(10, 20);
        this.label_logo.Name = "label_logo";
        this.label_logo.Size = new System.Drawing.Size(640, 32);
        // 
        // pictureBox1
        // 
        this.pictureBox1.Location = new System.Drawing.Point(10, 60);
        this.pictureBox1.Name = "pictureBox1";
        this.pictureBox1.Size = new System.Drawing.Size(200, 100);
        this.pictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.pictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom;
        // 
        // button_logo_valitse
        // 
        this.button_logo_valitse.Location = new System.Drawing.Point(220, 60);
        this.button_logo_valitse.Name = "button_logo_valitse";
        this.button_logo_valitse.Size = new System.Drawing.Size(120, 23);
        this.button_logo_valitse.Click += new System.EventHandler(this.Button_logo_valitseClick);
        // 
        // button_logo_poista
        // 
        this.button_logo_poista.Location = new System.Drawing.Point(220, 90);
        this.button_logo_poista.Name = "button_logo_poista";
        this.button_logo_poista.Size = new System.Drawing.Size(120, 23);
        this.button_logo_poista.Click += new System.EventHandler(this.Button_logo_poistaClick);
        // 
        // group_muokattavat
        // 
        this.group_muokattavat.Controls.Add(this.label_muokattavat);
        this.group_muokattavat.Controls.Add(this.check_muokattava1);
        this.group_muokattavat.Controls.Add(this.text_muokattava1);
        this.group_muokattavat.Controls.Add(this.button_tausta_muokattava1);
        this.group_muokattavat.Controls.Add(this.button_teksti_muokattava1);
        this.group_muokattavat.Controls.Add(this.check_muokattava2);
        this.group_muokattavat.Controls.Add(this.text_muokattava2);
        this.group_muokattavat.Controls.Add(this.button_tausta_muokattava2);
        this.group_muokattavat.Controls.Add(this.button_teksti_muokattava2);
        this.group_muokattavat.Location = new System.Drawing.Point(6, 6);
        this.group_muokattavat.Name = "group_muokattavat";
        this.group_muokattavat.Size = new System.Drawing.Size(664, 200);
        // 
        // label_muokattavat
        // 
        this.label_muokattavat.Location = new System.Drawing.Point(10, 20);
        this.label_muokattavat.Name = "label_muokattavat";
        this.label_muokattavat.Size = new System.Drawing.Size(640, 32);
        // 
        // check_muokattava1
        // 
        this.check_muokattava1.Location = new System.Drawing.Point(10, 60);
        this.check_muokattava1.Name = "check_muokattava1";
        this.check_muokattava1.Size = new System.Drawing.Size(200, 20);
        // 
        // text_muokattava1
        // 
        this.text_muokattava1.Location = new System.Drawing.Point(215, 60);
        this.text_muokattava1.Name = "text_muokattava1";
        this.text_muokattava1.Size = new System.Drawing.Size(250, 20);
        // 
        // button_tausta_muokattava1
        // 
        this.button_tausta_muokattava1.Location = new System.Drawing.Point(470, 60);
        this.button_tausta_muokattava1.Name = "button_tausta_muokattava1";
        this.button_tausta_muokattava1.Size = new System.Drawing.Size(90, 21);
        this.button_tausta_muokattava1.Click += new System.EventHandler(this.Button_tausta_muokattava1Click);
        // 
        // button_teksti_muokattava1
        // 
        this.button_teksti_muokattava1.Location = new System.Drawing.Point(565, 60);
        this.button_teksti_muokattava1.Name = "button_teksti_muokattava1";
        this.button_teksti_muokattava1.Size = new System.Drawing.Size(90, 21);
        this.button_teksti_muokattava1.Click += new System.EventHandler(this.Button_teksti_muokattava1Click);
        // 
        // check_muokattava2
        // 
        this.check_muokattava2.Location = new System.Drawing.Point(10, 88);
        this.check_muokattava2.Name = "check_muokattava2";
        this.check_muokattava2.Size = new System.Drawing.Size(200, 20);
        // 
        // text_muokattava2
        // 
        this.text_muokattava2.Location = new System.Drawing.Point(215, 88);
        this.text_muokattava2.Name = "text_muokattava2";
        this.text_muokattava2.Size = new System.Drawing.Size(250, 20);
        // 
        // button_tausta_muokattava2
        // 
        this.button_tausta_muokattava2.Location = new System.Drawing.Point(470, 88);
        this.button_tausta_muokattava2.Name = "button_tausta_muokattava2";
        this.button_tausta_muokattava2.Size = new System.Drawing.Size(90, 21);
        this.button_tausta_muokattava2.Click += new System.EventHandler(this.Button_tausta_muokattava2Click);
        // 
        // button_teksti_muokattava2
        // 
        this.button_teksti_muokattava2.Location = new System.Drawing.Point(565, 88);
        this.button_teksti_muokattava2.Name = "button_teksti_muokattava2";
        this.button_teksti_muokattava2.Size = new System.Drawing.Size(90, 21);
        this.button_teksti_muokattava2.Click += new System.EventHandler(this.Button_teksti_muokattava2Click);
        // 
        // group_turvallisuus
        // 
        this.group_turvallisuus.Controls.Add(this.label15);
        this.group_turvallisuus.Controls.Add(this.checkbox_ei_suojausta);
        this.group_turvallisuus.Controls.Add(this.checkbox_ei_kirjautumista);
        this.group_turvallisuus.Controls.Add(this.checkbox_kirjautuminen);
        this.group_turvallisuus.Controls.Add(this.label_turvallisuus);
        this.group_turvallisuus.Controls.Add(this.dataGridView1);
        this.group_turvallisuus.Controls.Add(this.check_kryptaa_kanta);
        this.group_turvallisuus.Controls.Add(this.check_vaadi_kirjautuminen);
        this.group_turvallisuus.Location = new System.Drawing.Point(6, 6);
        this.group_turvallisuus.Name = "group_turvallisuus";
        this.group_turvallisuus.Size = new System.Drawing.Size(664, 432);
        // 
        // label15
        // 
        this.label15.Location = new System.Drawing.Point(10, 20);
        this.label15.Name = "label15";
        this.label15.Size = new System.Drawing.Size(400, 16);
        // 
        // checkbox_ei_suojausta
        // 
        this.checkbox_ei_suojausta.Location = new System.Drawing.Point(10, 40);
        this.checkbox_ei_suojausta.Name = "checkbox_ei_suojausta";
        this.checkbox_ei_suojausta.Size = new System.Drawing.Size(640, 20);
        // 
        // checkbox_ei_kirjautumista
        // 
        this.checkbox_ei_kirjautumista.Location = new System.Drawing.Point(10, 62);
        this.checkbox_ei_kirjautumista.Name = "checkbox_ei_kirjautumista";
        this.checkbox_ei_kirjautumista.Size = new System.Drawing.Size(640, 20);
        // 
        // checkbox_kirjautuminen
        // 
        this.checkbox_kirjautuminen.Location = new System.Drawing.Point(10, 84);
        this.checkbox_kirjautuminen.Name = "checkbox_kirjautuminen";
        this.checkbox_kirjautuminen.Size = new System.Drawing.Size(640, 20);
        // 
        // label_turvallisuus
        // 
        this.label_turvallisuus.Location = new System.Drawing.Point(10, 112);
        this.label_turvallisuus.Name = "label_turvallisuus";
        this.label_turvallisuus.Size = new System.Drawing.Size(640, 16);
        // 
        // dataGridView1
        // 
        this.dataGridView1.Location = new System.Drawing.Point(10, 132);
        this.dataGridView1.Name = "dataGridView1";
        this.dataGridView1.Size = new System.Drawing.Size(644, 230);
        this.dataGridView1.AllowUserToAddRows = false;
        this.dataGridView1.AllowUserToDeleteRows = false;
        this.dataGridView1.RowHeadersVisible = false;
        // 
        // check_kryptaa_kanta
        // 
        this.check_kryptaa_kanta.Location = new System.Drawing.Point(10, 372);
        this.check_kryptaa_kanta.Name = "check_kryptaa_kanta";
        this.check_kryptaa_kanta.Size = new System.Drawing.Size(640, 20);
        // 
        // check_vaadi_kirjautuminen
        // 
        this.check_vaadi_kirjautuminen.Location = new System.Drawing.Point(10, 396);
        this.check_vaadi_kirjautuminen.Name = "check_vaadi_kirjautuminen";
        this.check_vaadi_kirjautuminen.Size = new System.Drawing.Size(640, 20);
        // 
        // label_omavastuu
        // 
        this.label_omavastuu.Location = new System.Drawing.Point(16, 20);
        this.label_omavastuu.Name = "label_omavastuu";
        this.label_omavastuu.Size = new System.Drawing.Size(250, 16);
        // 
        // numericUpDown_omavastuu
        // 
        this.numericUpDown_omavastuu.Location = new System.Drawing.Point(270, 18);
        this.numericUpDown_omavastuu.Name = "numericUpDown_omavastuu";
        this.numericUpDown_omavastuu.Size = new System.Drawing.Size(80, 20);
        this.numericUpDown_omavastuu.DecimalPlaces = 2;
        this.numericUpDown_omavastuu.Maximum = 1000;
        // 
        // label_voimassaolo
        // 
        this.label_voimassaolo.Location = new System.Drawing.Point(16, 48);
        this.label_voimassaolo.Name = "label_voimassaolo";
        this.label_voimassaolo.Size = new System.Drawing.Size(250, 16);
        // 
        // numericUpDown_voimassaolo
        // 
        this.numericUpDown_voimassaolo.Location = new System.Drawing.Point(270, 46);
        this.numericUpDown_voimassaolo.Name = "numericUpDown_voimassaolo";
        this.numericUpDown_voimassaolo.Size = new System.Drawing.Size(80, 20);
        this.numericUpDown_voimassaolo.Maximum = 120;
        // 
        // labelKorvausprosentti
        // 
        this.labelKorvausprosentti.Location = new System.Drawing.Point(16, 76);
        this.labelKorvausprosentti.Name = "labelKorvausprosentti";
        this.labelKorvausprosentti.Size = new System.Drawing.Size(250, 16);
        // 
        // numericKorvausprosentti
        // 
        this.numericKorvausprosentti.Location = new System.Drawing.Point(270, 74);
        this.numericKorvausprosentti.Name = "numericKorvausprosentti";
        this.numericKorvausprosentti.Size = new System.Drawing.Size(80, 20);
        // 
        // label_vkorko
        // 
        this.label_vkorko.Location = new System.Drawing.Point(16, 20);
        this.label_vkorko.Name = "label_vkorko";
        this.label_vkorko.Size = new System.Drawing.Size(250, 16);
        // 
        // numeric_vkorko
        // 
        this.numeric_vkorko.Location = new System.Drawing.Point(270, 18);
        this.numeric_vkorko.Name = "numeric_vkorko";
        this.numeric_vkorko.Size = new System.Drawing.Size(80, 20);
        // 
        // label_maksuaika
        // 
        this.label_maksuaika.Location = new System.Drawing.Point(16, 48);
        this.label_maksuaika.Name = "label_maksuaika";
        this.label_maksuaika.Size = new System.Drawing.Size(250, 16);
        // 
        // numericMaksuaika
        // 
        this.numericMaksuaika.Location = new System.Drawing.Point(270, 46);
        this.numericMaksuaika.Name = "numericMaksuaika";
        this.numericMaksuaika.Size = new System.Drawing.Size(80, 20);
        this.numericMaksuaika.Maximum = 365;
        // 
        // label_lasku_fontti
        // 
        this.label_lasku_fontti.Location = new System.Drawing.Point(16, 76);
        this.label_lasku_fontti.Name = "label_lasku_fontti";
        this.label_lasku_fontti.Size = new System.Drawing.Size(250, 16);
        // 
        // numeric_lasku_fontti
        // 
        this.numeric_lasku_fontti.Location = new System.Drawing.Point(270, 74);
        this.numeric_lasku_fontti.Name = "numeric_lasku_fontti";
        this.numeric_lasku_fontti.Size = new System.Drawing.Size(80, 20);
        this.numeric_lasku_fontti.Minimum = 6;
        this.numeric_lasku_fontti.Maximum = 20;
        // 
        // check_0alv
        // 
        this.check_0alv.Location = new System.Drawing.Point(16, 104);
        this.check_0alv.Name = "check_0alv";
        this.check_0alv.Size = new System.Drawing.Size(250, 20);
        // 
        // text_0alv
        // 
        this.text_0alv.Location = new System.Drawing.Point(270, 104);
        this.text_0alv.Name = "text_0alv";
        this.text_0alv.Size = new System.Drawing.Size(390, 20);
        // 
        // labelMaksuhuomautus
        // 
        this.labelMaksuhuomautus.Location = new System.Drawing.Point(16, 134);
        this.labelMaksuhuomautus.Name = "labelMaksuhuomautus";
        this.labelMaksuhuomautus.Size = new System.Drawing.Size(250, 16);
        // 
        // textMaksuhuomautus
        // 
        this.textMaksuhuomautus.Location = new System.Drawing.Point(270, 132);
        this.textMaksuhuomautus.Name = "textMaksuhuomautus";
        this.textMaksuhuomautus.Size = new System.Drawing.Size(390, 60);
        this.textMaksuhuomautus.Multiline = true;
        // 
        // groupSahkoposti
        // 
        this.groupSahkoposti.Controls.Add(this.label_mail_ohje);
        this.groupSahkoposti.Controls.Add(this.label_mail_palvelin);
        this.groupSahkoposti.Controls.Add(this.text_mail_palvelin);
        this.groupSahkoposti.Controls.Add(this.label_mail_portti);
        this.groupSahkoposti.Controls.Add(this.text_mail_portti);
        this.groupSahkoposti.Controls.Add(this.label_mail_kayttajatunnus);
        this.groupSahkoposti.Controls.Add(this.text_mail_kayttajatunnus);
        this.groupSahkoposti.Controls.Add(this.label_mail_salasana);
        this.groupSahkoposti.Controls.Add(this.text_mail_salasana);
        this.groupSahkoposti.Controls.Add(this.label_mail_lahettaja);
        this.groupSahkoposti.Controls.Add(this.text_mail_lahettaja);
        this.groupSahkoposti.Location = new System.Drawing.Point(6, 200);
        this.groupSahkoposti.Name = "groupSahkoposti";
        this.groupSahkoposti.Size = new System.Drawing.Size(664, 240);
        // 
        // label_mail_ohje
        // 
        this.label_mail_ohje.Location = new System.Drawing.Point(10, 18);
        this.label_mail_ohje.Name = "label_mail_ohje";
        this.label_mail_ohje.Size = new System.Drawing.Size(640, 30);
        // 
        // label_mail_palvelin
        // 
        this.label_mail_palvelin.Location = new System.Drawing.Point(10, 55);
        this.label_mail_palvelin.Name = "label_mail_palvelin";
        this.label_mail_palvelin.Size = new System.Drawing.Size(180, 16);
        // 
        // text_mail_palvelin
        // 
        this.text_mail_palvelin.Location = new System.Drawing.Point(195, 52);
        this.text_mail_palvelin.Name = "text_mail_palvelin";
        this.text_mail_palvelin.Size = new System.Drawing.Size(250, 20);
        // 
        // label_mail_portti
        // 
        this.label_mail_portti.Location = new System.Drawing.Point(10, 83);
        this.label_mail_portti.Name = "label_mail_portti";
        this.label_mail_portti.Size = new System.Drawing.Size(180, 16);
        // 
        // text_mail_portti
        // 
        this.text_mail_portti.Location = new System.Drawing.Point(195, 80);
        this.text_mail_portti.Name = "text_mail_portti";
        this.text_mail_portti.Size = new System.Drawing.Size(250, 20);
        // 
        // label_mail_kayttajatunnus
        // 
        this.label_mail_kayttajatunnus.Location = new System.Drawing.Point(10, 111);
        this.label_mail_kayttajatunnus.Name = "label_mail_kayttajatunnus";
        this.label_mail_kayttajatunnus.Size = new System.Drawing.Size(180, 16);
        // 
        // text_mail_kayttajatunnus
        // 
        this.text_mail_kayttajatunnus.Location = new System.Drawing.Point(195, 108);
        this.text_mail_kayttajatunnus.Name = "text_mail_kayttajatunnus";
        this.text_mail_kayttajatunnus.Size = new System.Drawing.Size(250, 20);
        // 
        // label_mail_salasana
        // 
        this.label_mail_salasana.Location = new System.Drawing.Point(10, 139);
        this.label_mail_salasana.Name = "label_mail_salasana";
        this.label_mail_salasana.Size = new System.Drawing.Size(180, 16);
        // 
        // text_mail_salasana
        // 
        this.text_mail_salasana.Location = new System.Drawing.Point(195, 136);
        this.text_mail_salasana.Name = "text_mail_salasana";
        this.text_mail_salasana.Size = new System.Drawing.Size(250, 20);
        this.text_mail_salasana.PasswordChar = '*';
        // 
        // label_mail_lahettaja
        // 
        this.label_mail_lahettaja.Location = new System.Drawing.Point(10, 167);
        this.label_mail_lahettaja.Name = "label_mail_lahettaja";
        this.label_mail_lahettaja.Size = new System.Drawing.Size(180, 16);
        // 
        // text_mail_lahettaja
        // 
        this.text_mail_lahettaja.Location = new System.Drawing.Point(195, 164);
        this.text_mail_lahettaja.Name = "text_mail_lahettaja";
        this.text_mail_lahettaja.Size = new System.Drawing.Size(250, 20);
        // 
        // group_viestinta
        // 
        this.group_viestinta.Controls.Add(this.label_viestinta);
        this.group_viestinta.Controls.Add(this.check_muistio);
        this.group_viestinta.Controls.Add(this.check_pikaviestin);
        this.group_viestinta.Controls.Add(this.check_nayta_viestit);
        this.group_viestinta.Controls.Add(this.label_nimimerkki);
        this.group_viestinta.Controls.Add(this.text_nimimerkki);
        this.group_viestinta.Controls.Add(this.label_pikav_viive);
        this.group_viestinta.Controls.Add(this.combo_pikav_viive);
        this.group_viestinta.Location = new System.Drawing.Point(6, 6);
        this.group_viestinta.Name = "group_viestinta";
        this.group_viestinta.Size = new System.Drawing.Size(664, 200);
        // 
        // label_viestinta
        // 
        this.label_viestinta.Location = new System.Drawing.Point(10, 18);
        this.label_viestinta.Name = "label_viestinta";
        this.label_viestinta.Size = new System.Drawing.Size(640, 30);
        // 
        // check_muistio
        // 
        this.check_muistio.Location = new System.Drawing.Point(10, 52);
        this.check_muistio.Name = "check_muistio";
        this.check_muistio.Size = new System.Drawing.Size(300, 20);
        // 
        // check_pikaviestin
        // 
        this.check_pikaviestin.Location = new System.Drawing.Point(10, 76);
        this.check_pikaviestin.Name = "check_pikaviestin";
        this.check_pikaviestin.Size = new System.Drawing.Size(300, 20);
        // 
        // check_nayta_viestit
        // 
        this.check_nayta_viestit.Location = new System.Drawing.Point(10, 100);
        this.check_nayta_viestit.Name = "check_nayta_viestit";
        this.check_nayta_viestit.Size = new System.Drawing.Size(300, 20);
        // 
        // label_nimimerkki
        // 
        this.label_nimimerkki.Location = new System.Drawing.Point(10, 130);
        this.label_nimimerkki.Name = "label_nimimerkki";
        this.label_nimimerkki.Size = new System.Drawing.Size(180, 16);
        // 
        // text_nimimerkki
        // 
        this.text_nimimerkki.Location = new System.Drawing.Point(195, 128);
        this.text_nimimerkki.Name = "text_nimimerkki";
        this.text_nimimerkki.Size = new System.Drawing.Size(200, 20);
        // 
        // label_pikav_viive
        // 
        this.label_pikav_viive.Location = new System.Drawing.Point(10, 158);
        this.label_pikav_viive.Name = "label_pikav_viive";
        this.label_pikav_viive.Size = new System.Drawing.Size(180, 16);
        // 
        // combo_pikav_viive
        // 
        this.combo_pikav_viive.Location = new System.Drawing.Point(195, 156);
        this.combo_pikav_viive.Name = "combo_pikav_viive";
        this.combo_pikav_viive.Size = new System.Drawing.Size(80, 21);
        this.combo_pikav_viive.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        // 
        // group_etayhteys
        // 
        this.group_etayhteys.Controls.Add(this.check_etayhteys);
        this.group_etayhteys.Controls.Add(this.label_etayhteys_portti);
        this.group_etayhteys.Controls.Add(this.text_etayhteys_portti);
        this.group_etayhteys.Location = new System.Drawing.Point(6, 212);
        this.group_etayhteys.Name = "group_etayhteys";
        this.group_etayhteys.Size = new System.Drawing.Size(664, 90);
        // 
        // check_etayhteys
        // 
        this.check_etayhteys.Location = new System.Drawing.Point(10, 22);
        this.check_etayhteys.Name = "check_etayhteys";
        this.check_etayhteys.Size = new System.Drawing.Size(400, 20);
        // 
        // label_etayhteys_portti
        // 
        this.label_etayhteys_portti.Location = new System.Drawing.Point(10, 52);
        this.label_etayhteys_portti.Name = "label_etayhteys_portti";
        this.label_etayhteys_portti.Size = new System.Drawing.Size(180, 16);
        // 
        // text_etayhteys_portti
        // 
        this.text_etayhteys_portti.Location = new System.Drawing.Point(195, 50);
        this.text_etayhteys_portti.Name = "text_etayhteys_portti";
        this.text_etayhteys_portti.Size = new System.Drawing.Size(80, 20);
        // 
        // group_pankki
        // 
        this.group_pankki.Controls.Add(this.label_pankki_ohje);
        this.group_pankki.Controls.Add(this.label_pankki);
        this.group_pankki.Controls.Add(this.group_pankki_valinta);
        this.group_pankki.Controls.Add(this.label_pankki_asiakasnumero);
        this.group_pankki.Controls.Add(this.text_pankki_asiakasnumero);
        this.group_pankki.Controls.Add(this.label_pankki_aineistoryhma);
        this.group_pankki.Controls.Add(this.text_pankki_aineistoryhma);
        this.group_pankki.Controls.Add(this.label_pankki_client_sert);
        this.group_pankki.Controls.Add(this.text_pankki_client_cert);
        this.group_pankki.Controls.Add(this.label_pankki_server_sert);
        this.group_pankki.Controls.Add(this.text_pankki_server_cert);
        this.group_pankki.Controls.Add(this.check_pankki_edistynyt);
        this.group_pankki.Controls.Add(this.label_pankki_portti);
        this.group_pankki.Controls.Add(this.text_pankki_portti);
        this.group_pankki.Controls.Add(this.check_pankki_debug);
        this.group_pankki.Location = new System.Drawing.Point(6, 6);
        this.group_pankki.Name = "group_pankki";
        this.group_pankki.Size = new System.Drawing.Size(664, 432);
        // 
        // label_pankki_ohje
        // 
        this.label_pankki_ohje.Location = new System.Drawing.Point(10, 18);
        this.label_pankki_ohje.Name = "label_pankki_ohje";
        this.label_pankki_ohje.Size = new System.Drawing.Size(640, 44);
        // 
        // label_pankki
        // 
        this.label_pankki.Location = new System.Drawing.Point(10, 70);
        this.label_pankki.Name = "label_pankki";
        this.label_pankki.Size = new System.Drawing.Size(180, 16);
        // 
        // group_pankki_valinta
        // 
        this.group_pankki_valinta.Controls.Add(this.radio_pankki_1);
        this.group_pankki_valinta.Location = new System.Drawing.Point(195, 64);
        this.group_pankki_valinta.Name = "group_pankki_valinta";
        this.group_pankki_valinta.Size = new System.Drawing.Size(300, 48);
        // 
        // radio_pankki_1
        // 
        this.radio_pankki_1.Location = new System.Drawing.Point(10, 18);
        this.radio_pankki_1.Name = "radio_pankki_1";
        this.radio_pankki_1.Size = new System.Drawing.Size(280, 20);
        // 
        // label_pankki_asiakasnumero
        // 
        this.label_pankki_asiakasnumero.Location = new System.Drawing.Point(10, 127);
        this.label_pankki_asiakasnumero.Name = "label_pankki_asiakasnumero";
        this.label_pankki_asiakasnumero.Size = new System.Drawing.Size(180, 16);
        // 
        // text_pankki_asiakasnumero
        // 
        this.text_pankki_asiakasnumero.Location = new System.Drawing.Point(195, 124);
        this.text_pankki_asiakasnumero.Name = "text_pankki_asiakasnumero";
        this.text_pankki_asiakasnumero.Size = new System.Drawing.Size(250, 20);
        // 
        // label_pankki_aineistoryhma
        // 
        this.label_pankki_aineistoryhma.Location = new System.Drawing.Point(10, 155);
        this.label_pankki_aineistoryhma.Name = "label_pankki_aineistoryhma";
        this.label_pankki_aineistoryhma.Size = new System.Drawing.Size(180, 16);
        // 
        // text_pankki_aineistoryhma
        // 
        this.text_pankki_aineistoryhma.Location = new System.Drawing.Point(195, 152);
        this.text_pankki_aineistoryhma.Name = "text_pankki_aineistoryhma";
        this.text_pankki_aineistoryhma.Size = new System.Drawing.Size(250, 20);
        // 
        // label_pankki_client_sert
        // 
        this.label_pankki_client_sert.Location = new System.Drawing.Point(10, 183);
        this.label_pankki_client_sert.Name = "label_pankki_client_sert";
        this.label_pankki_client_sert.Size = new System.Drawing.Size(180, 16);
        // 
        // text_pankki_client_cert
        // 
        this.text_pankki_client_cert.Location = new System.Drawing.Point(195, 180);
        this.text_pankki_client_cert.Name = "text_pankki_client_cert";
        this.text_pankki_client_cert.Size = new System.Drawing.Size(250, 20);
        // 
        // label_pankki_server_sert
        // 
        this.label_pankki_server_sert.Location = new System.Drawing.Point(10, 211);
        this.label_pankki_server_sert.Name = "label_pankki_server_sert";
        this.label_pankki_server_sert.Size = new System.Drawing.Size(180, 16);
        // 
        // text_pankki_server_cert
        // 
        this.text_pankki_server_cert.Location = new System.Drawing.Point(195, 208);
        this.text_pankki_server_cert.Name = "text_pankki_server_cert";
        this.text_pankki_server_cert.Size = new System.Drawing.Size(250, 20);
        // 
        // check_pankki_edistynyt
        // 
        this.check_pankki_edistynyt.Location = new System.Drawing.Point(10, 236);
        this.check_pankki_edistynyt.Name = "check_pankki_edistynyt";
        this.check_pankki_edistynyt.Size = new System.Drawing.Size(300, 20);
        this.check_pankki_edistynyt.CheckedChanged += new System.EventHandler(this.Check_pankki_edistynytCheckedChanged);
        // 
        // label_pankki_portti
        // 
        this.label_pankki_portti.Location = new System.Drawing.Point(10, 267);
        this.label_pankki_portti.Name = "label_pankki_portti";
        this.label_pankki_portti.Size = new System.Drawing.Size(180, 16);
        this.label_pankki_portti.Visible = false;
        // 
        // text_pankki_portti
        // 
        this.text_pankki_portti.Location = new System.Drawing.Point(195, 264);
        this.text_pankki_portti.Name = "text_pankki_portti";
        this.text_pankki_portti.Size = new System.Drawing.Size(80, 20);
        this.text_pankki_portti.Visible = false;
        // 
        // check_pankki_debug
        // 
        this.check_pankki_debug.Location = new System.Drawing.Point(10, 292);
        this.check_pankki_debug.Name = "check_pankki_debug";
        this.check_pankki_debug.Size = new System.Drawing.Size(300, 20);
        this.check_pankki_debug.Visible = false;
        // 
        // checkBox1
        // 
        this.checkBox1.Location = new System.Drawing.Point(12, 488);
        this.checkBox1.Name = "checkBox1";
        this.checkBox1.Size = new System.Drawing.Size(300, 20);
        this.checkBox1.CheckedChanged += new System.EventHandler(this.salliMuokkausMuuttui);
        // 
        // pictureBox2
        // 
        this.pictureBox2.Location = new System.Drawing.Point(330, 484);
        this.pictureBox2.Name = "pictureBox2";
        this.pictureBox2.Size = new System.Drawing.Size(24, 24);
        this.pictureBox2.Cursor = System.Windows.Forms.Cursors.Help;
        this.pictureBox2.Click += new System.EventHandler(this.PictureBox2Click);
        // 
        // nappula_tallenna
        // 
        this.nappula_tallenna.Location = new System.Drawing.Point(480, 484);
        this.nappula_tallenna.Name = "nappula_tallenna";
        this.nappula_tallenna.Size = new System.Drawing.Size(100, 27);
        this.nappula_tallenna.BackColor = System.Drawing.Color.Lime;
        this.nappula_tallenna.UseVisualStyleBackColor = false;
        this.nappula_tallenna.Click += new System.EventHandler(this.Nappula_tallennaClick);
        // 
        // nappula_peruuta
        // 
        this.nappula_peruuta.Location = new System.Drawing.Point(590, 484);
        this.nappula_peruuta.Name = "nappula_peruuta";
        this.nappula_peruuta.Size = new System.Drawing.Size(100, 27);
        this.nappula_peruuta.BackColor = System.Drawing.Color.RoyalBlue;
        this.nappula_peruuta.UseVisualStyleBackColor = false;
        this.nappula_peruuta.Click += new System.EventHandler(this.Nappula_peruutaClick);
        // 
        // SettingsForm
        // 
        this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
        this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
        this.ClientSize = new System.Drawing.Size(700, 520);
        this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
        this.MaximizeBox = false;
        this.Name = "Asetuksetlomake";
        this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
        this.Text = "Asetukset";
        this.Controls.Add(this.nappula_peruuta);
        this.Controls.Add(this.nappula_tallenna);
        this.Controls.Add(this.pictureBox2);
        this.Controls.Add(this.checkBox1);
        this.Controls.Add(this.tabControl1);
        this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
        this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.AsetuksetlomakeFormClosed);
        ((System.ComponentModel.ISupportInitialize)(this.numeric_tuote_alv)).EndInit();
        ((System.ComponentModel.ISupportInitialize)(this.numeric_palvelu_alv)).EndInit();
        ((System.ComponentModel.ISupportInitialize)(this.numeric_tyovuorokesto)).EndInit();
        ((System.ComponentModel.ISupportInitialize)(this.solunleveys)).EndInit();
        ((System.ComponentModel.ISupportInitialize)(this.solunkorkeus)).EndInit();
        ((System.ComponentModel.ISupportInitialize)(this.dataGridView1)).EndInit();
        ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_omavastuu)).EndInit();
        ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_voimassaolo)).EndInit();
        ((System.ComponentModel.ISupportInitialize)(this.numericKorvausprosentti)).EndInit();
        ((System.ComponentModel.ISupportInitialize)(this.numeric_vkorko)).EndInit();
        ((System.ComponentModel.ISupportInitialize)(this.numericMaksuaika)).EndInit();
        ((System.ComponentModel.ISupportInitialize)(this.numeric_lasku_fontti)).EndInit();
        this.tabControl1.ResumeLayout(false);
        this.tabControl1.PerformLayout();
        this.tab_ytiedot.ResumeLayout(false);
        this.tab_ytiedot.PerformLayout();
        this.tabPage1.ResumeLayout(false);
        this.tabPage1.PerformLayout();
        this.tabPage3.ResumeLayout(false);
        this.tabPage3.PerformLayout();
        this.tabPage2.ResumeLayout(false);
        this.tabPage2.PerformLayout();
        this.tab_varit.ResumeLayout(false);
        this.tab_varit.PerformLayout();
        this.tab_ulkoasu.ResumeLayout(false);
        this.tab_ulkoasu.PerformLayout();
        this.tab_logo.ResumeLayout(false);
        this.tab_logo.PerformLayout();
        this.tab_muokattavat.ResumeLayout(false);
        this.tab_muokattavat.PerformLayout();
        this.tab_turvallisuus.ResumeLayout(false);
        this.tab_turvallisuus.PerformLayout();
        this.tab_kela.ResumeLayout(false);
        this.tab_kela.PerformLayout();
        this.tabLaskutus.ResumeLayout(false);
        this.tabLaskutus.PerformLayout();
        this.tab_viestinta.ResumeLayout(false);
        this.tab_viestinta.PerformLayout();
        this.tab_pankki.ResumeLayout(false);
        this.tab_pankki.PerformLayout();
        this.group_ytiedot.ResumeLayout(false);
        this.group_ytiedot.PerformLayout();
        this.group_tilinumerot.ResumeLayout(false);
        this.group_tilinumerot.PerformLayout();
        this.groupBox1.ResumeLayout(false);
        this.groupBox1.PerformLayout();
        this.groupBox3.ResumeLayout(false);
        this.groupBox3.PerformLayout();
        this.groupBox2.ResumeLayout(false);
        this.groupBox2.PerformLayout();
        this.group_varit.ResumeLayout(false);
        this.group_varit.PerformLayout();
        this.group_vapaasti.ResumeLayout(false);
        this.group_vapaasti.PerformLayout();
        this.group_ulkoasu.ResumeLayout(false);
        this.group_ulkoasu.PerformLayout();
        this.groupBox4.ResumeLayout(false);
        this.groupBox4.PerformLayout();
        this.groupBox5.ResumeLayout(false);
        this.groupBox5.PerformLayout();
        this.group_logo.ResumeLayout(false);
        this.group_logo.PerformLayout();
        this.group_muokattavat.ResumeLayout(false);
        this.group_muokattavat.PerformLayout();
        this.group_turvallisuus.ResumeLayout(false);
        this.group_turvallisuus.PerformLayout();
        this.groupSahkoposti.ResumeLayout(false);
        this.groupSahkoposti.PerformLayout();
        this.group_viestinta.ResumeLayout(false);
        this.group_viestinta.PerformLayout();
        this.group_etayhteys.ResumeLayout(false);
        this.group_etayhteys.PerformLayout();
        this.group_pankki.ResumeLayout(false);
        this.group_pankki.PerformLayout();
        this.group_pankki_valinta.ResumeLayout(false);
        this.group_pankki_valinta.PerformLayout();
        this.ResumeLayout(false);
        this.PerformLayout();
    }
}
