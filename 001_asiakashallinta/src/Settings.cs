/*
 * Keeps the application's settings in private static fields with built-in defaults and exposes
 * them through public static properties, all of which except LandscapeView and WeekView simply
 * read or write their field. Save copies most fields into a one-row DataTable built by
 * teeAsetusTaulu and hands it, inside a DataSet, to CryptoXML's XMLEncryptor, which writes
 * asetukset.cxml. Load reads that file back and copies each column it finds into its field,
 * leaving a field's current value in place when its column is absent. GetConnectionString and
 * IsWebBookingDatabase derive results from the connection fields, and
 * lisenssistaRiippuvatOletusarvot adjusts one default from LicenseForm state. Because everything
 * is static, the whole process shares one copy, and changes reach the file only when Save is
 * called.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.ComponentModel;
using System.Data;
using CryptoXML;

/// <summary>
/// All state here is static and process-wide. The field initialisers run once, in the order they
/// are written, when the type is first used, and no method takes a lock, so code on any thread
/// reads and writes the same values. Fields with no property, such as xml_kayttaja and
/// xml_salasana, can be reached only from inside the class.
/// </summary>
public static class Settings
{
    /// <summary>
    /// Raises one default according to licence state held by LicenseForm. It only ever sets
    /// asiakaslomake_uusi_nakyma to true and never clears it, so calling it more than once changes
    /// nothing further. Its position relative to Load matters: called after Load, it overrides
    /// whatever the file held for that flag; called before Load, the file's value wins again
    /// whenever the column exists.
    /// </summary>
    public static void lisenssistaRiippuvatOletusarvot()
    {
        // Worked cases: Brivavik2011 false with BusinessType 2 leaves the flag as it was.
        // Brivavik2011 false with BusinessType 4 sets it true. Brivavik2011 true sets it true
        // whatever BusinessType holds, because || stops before reading BusinessType.
        if (LicenseForm.Brivavik2011 || LicenseForm.BusinessType == 4) asiakaslomake_uusi_nakyma = true;
    }

    /// <summary>Security levels of SecurityLevel: 0 none, 1 restricted rights, 2 login required.</summary>
    public static class LicenseSeats
    {
        /// <summary>
        /// These are const ints, so the compiler copies their values into each place that uses
        /// them. suojaustaso starts at 0, below both values, and the SecurityLevel setter accepts
        /// any int without checking it against these constants.
        /// </summary>
        public const int RAJOITETTU = 1;
        public const int KORKEA = 2;
    }

	/// <summary>
	/// Builds the connection string on every call from the current values of serveri, kanta, tunnus
	/// and salasana. A change made through Server, Database, UserId or Password therefore appears
	/// in the next call without any reload. The values are joined exactly as stored, with no
	/// quoting or escaping, and k_tunnus and k_salasana take no part.
	/// </summary>
	public static string GetConnectionString()
    {
        // Example: serveri "srv", kanta "db", tunnus "u" and salasana "p" give "Server=srv;Initial
        // Catalog=db;User ID=u;Password=p;", with a semicolon after the last pair as well.
        string palautettava = "Server=" + serveri + ";Initial Catalog=" + kanta + ";User ID=" + tunnus + ";Password=" + salasana + ";";

        return palautettava;
    }

    /// <summary>
    /// Tells whether the current connection fields name one particular server and database pair
    /// written into this method. It reads no file and opens no connection; it looks only at serveri
    /// and kanta. Its answer can therefore change as soon as either field changes, whether through
    /// Load or through the Server and Database properties.
    /// </summary>
    public static bool IsWebBookingDatabase()
    {
        // Both tests use string ==, an exact ordinal comparison, so a difference in letter case or
        // a trailing space makes the method return false. Both values must match; a match on one
        // alone returns false.
        if (serveri == "bookinghost.example" && kanta == "nettivar_ah00003") return true;

        return false;
    }

    /// <summary>
    /// Writes the current settings to disk. What is written comes only from the fields as they
    /// stand, including defaults for any setting that was never loaded or changed; the existing
    /// file is not read first. Edits made through the properties survive a restart only after this
    /// method runs, and no code in this class calls it on its own.
    /// </summary>
    public static void Save()
    {
        // teeAsetusTaulu reads the fields at this moment. The snapshot includes every property
        // change made before this call and none made after it.
        System.Data.DataTable tmpTable = teeAsetusTaulu();

        DataSet tallennettavaDataSet = new DataSet();
        // The table is new on every call, so adding it to this fresh DataSet cannot clash with a
        // table already owned by another DataSet. The DataSet is the unit that XMLEncryptor writes
        // here and that ReadEncryptedXML returns in Load.
        tallennettavaDataSet.Tables.Add(tmpTable);

        // A bare file name resolves against the process's current working directory, not the
        // executable's folder. Save and Load therefore reach the same file only while that
        // directory stays the same; Load uses the identical literal.
        string tiedostonimi = "asetukset.cxml";

        // The encryptor is built from the class-private pair xml_kayttaja and xml_salasana, and
        // Load builds its reader from the same pair. Neither value is a column of the settings
        // table, so saving and loading cannot change them.
        CryptoXML.XMLEncryptor encryptor = new CryptoXML.XMLEncryptor(xml_kayttaja, xml_salasana);
        // The whole DataSet, with its one table and one row, goes to the library in a single call;
        // Load reads it back with the matching ReadEncryptedXML.
        encryptor.WriteEncryptedXML(tallennettavaDataSet, tiedostonimi);
    }

    /// <summary>
    /// Restores settings from asetukset.cxml into the static fields and returns true, or returns
    /// false without changing anything when the file does not exist. Each setting is read in its
    /// own try block that swallows ArgumentException, which the DataRow indexer throws when a
    /// column name is absent. A file written before a column existed therefore still loads, and the
    /// missing settings keep their current values. Any other exception, from reading the file or
    /// from a conversion, leaves the method; assignments already made stay in place and the
    /// remaining ones are skipped.
    /// </summary>
    public static bool Load()
    {
        // Must stay identical to the name in Save, and like it resolves relative to the current
        // working directory.
        string tiedostonimi = "asetukset.cxml";

        // With no file, nothing below runs: the defaults remain and this method does not set
        // Translator.CurrentLanguage. The false result is how a caller learns that no file was
        // read.
        if (!System.IO.File.Exists(tiedostonimi)) return false;

        // Built from the same credential pair as the encryptor in Save.
        CryptoXML.XMLEncryptor encryptor = new CryptoXML.XMLEncryptor(xml_kayttaja, xml_salasana);
        // The DataSet returned here is the only source for all the assignments that follow.
        DataSet asetukset = encryptor.ReadEncryptedXML(tiedostonimi);

        // Save writes exactly one table with exactly one row, so only that first row is consulted.
        // Every lookup below is by column name, so the order of the columns in the file does not
        // matter.
        DataRow mrow = asetukset.Tables[0].Rows[0];

        //k.viestin_nimi
        try { viestin_nimi = Convert.ToString(mrow["viestin_nimi"]); }
        catch (ArgumentException) { }

        //k.viestin_viive
        try { viestin_viive = Convert.ToInt32(mrow["viestin_viive"]); }
        catch (ArgumentException) { }

        //k.pikaviestin
        try { pikaviestin = Convert.ToBoolean(mrow["pikaviestin"]); }
        catch (ArgumentException) { }

        //k.muistio
        try { muistio = Convert.ToBoolean(mrow["muistio"]); }
        catch (ArgumentException) { }
        
        //k.nayta_pikaviestit
        try { nayta_pikaviestit = Convert.ToBoolean(mrow["nayta_pikaviestit"]); }
        catch (ArgumentException) { }

        //k.sulje_hakulomake_varausta_avattaessa
        try { sulje_hakulomake_varausta_avattaessa = Convert.ToBoolean(mrow["sulje_hakulomake_varausta_avattaessa"]); }
        catch (ArgumentException) { }

        //k.sulje_hakulomake_asiakasta_avattaessa
        try { sulje_hakulomake_asiakasta_avattaessa = Convert.ToBoolean(mrow["sulje_hakulomake_asiakasta_avattaessa"]); }
        catch (ArgumentException) { }
        
        //k.nayta_ikonipalkki
        try { nayta_ikonipalkki = Convert.ToBoolean(mrow["nayta_ikonipalkki"]); }
        catch (ArgumentException) { }

        // k.serveri
        try { serveri = Convert.ToString(mrow["serveri"]); }
        catch (ArgumentException) { }

        // k.kanta
        try { kanta = Convert.ToString(mrow["kanta"]); }
        catch (ArgumentException) { }

        // k.tunnus
        try { tunnus = Convert.ToString(mrow["tunnus"]); }
        catch (ArgumentException) { }

        // k.salasana
        try { salasana = Convert.ToString(mrow["salasana"]); }
        catch (ArgumentException) { }

        // k.k_tunnus
        try { k_tunnus = Convert.ToString(mrow["k_tunnus"]); }
        catch (ArgumentException) { }

        // k.k_salasana
        try { k_salasana = Convert.ToString(mrow["k_salasana"]); }
        catch (ArgumentException) { }

        // k.suojaustaso
        try { suojaustaso = Convert.ToInt32(mrow["suojaustaso"]); }
        catch (ArgumentException) { }

        // k.varausyksikko
        try { varausyksikko = Convert.ToInt32(mrow["varausyksikko"]); }
        catch (ArgumentException) { }

        // k.pikavaraus
        try { pikavaraus = Convert.ToBoolean(mrow["pikavaraus"]); }
        catch (ArgumentException) { }

        // k.nayta_varauksen_lisatiedot
        try { nayta_varauksen_lisatiedot = Convert.ToBoolean(mrow["nayta_varauksen_lisatiedot"]); }
        catch (ArgumentException) { }

        //k.muokkaa_rivin_korkeutta_vaakanakymassa
        try { muokkaa_rivin_korkeutta_vaakanakymassa = Convert.ToBoolean(mrow["muokkaa_rivin_korkeutta_vaakanakymassa"]); }
        catch (ArgumentException) { }
        
        // k.vaaka
        try { vaaka = Convert.ToBoolean(mrow["vaakataso"]); }
        catch (ArgumentException) { }

        // k.viikkonakyma
        try { viikkonakyma = Convert.ToBoolean(mrow["viikkonakyma"]); }
        catch (ArgumentException) { }

        // k.kieli
        try { kieli = Convert.ToInt32(mrow["kieli"]); }
        catch (ArgumentException) { }

        // k.solunleveys
        try { solunleveys = Convert.ToInt32(mrow["solunleveys"]); }
        catch (ArgumentException) { }

        // k.solunkorkeus
        try { solunkorkeus = Convert.ToInt32(mrow["solunkorkeus"]); }
        catch (ArgumentException) { }
        
        // k.paivitykset
        try { paivitykset = Convert.ToBoolean(mrow["paivitykset"]); }
        catch (ArgumentException) { }

        // tuote_alv was saved from an int field into an Int32 column, so only whole numbers travel
        // through the file. A stored 24 comes back as 24; if the column is missing, the field
        // keeps its current value, which is 23 unless something changed it before Load.
        try { tuote_alv = Convert.ToInt32(mrow["tuote_alv"]); }
        catch (ArgumentException) { }

        // palvelu_alv follows the same rules as tuote_alv just above. The two columns are
        // independent, so a file can carry one and lack the other, and each is handled on its own.
        try { palvelu_alv = Convert.ToInt32(mrow["palvelu_alv"]); }
        catch (ArgumentException) { }

        // korosta_nykyhetki comes from a Boolean column; Convert.ToBoolean turns the stored value
        // back into the bool field. If the column is absent, the field keeps its current value,
        // which is true by default.
        try { korosta_nykyhetki = Convert.ToBoolean(mrow["korosta_nykyhetki"]); }
        catch (ArgumentException) { }
        
        // poistettu_kaksi_suluissa and the next flag are read under exactly the names
        // teeAsetusTaulu gives their columns. Renaming a column on one side only would make every
        // later Load skip it and keep the field's current value.
        try { poistettu_kaksi_suluissa = Convert.ToBoolean(mrow["poistettu_kaksi_suluissa"]); }
        catch (ArgumentException) { }
        
        // poistettu_sulut_vnakyma defaults to false, the opposite of poistettu_kaksi_suluissa.
        // When neither column is present, the two flags therefore come out with different values.
        try { poistettu_sulut_vnakyma = Convert.ToBoolean(mrow["poistettu_sulut_vnakyma"]); }
        catch (ArgumentException) { }
        
        // k.nimien_naytto
        try { nimien_naytto = Convert.ToInt32(mrow["nimien_naytto"]); }
        catch (ArgumentException) { }

        // k.nimien_haku
        try { nimien_haku = Convert.ToInt32(mrow["nimien_haku"]); }
        catch (ArgumentException) { }

        // k.varausfontti
        try 
        {
            // TypeDescriptor returns the Font converter, the same kind teeAsetusTaulu uses to
            // write this column, so the stored text is in the form this converter parses. Both
            // directions format and parse with the current culture, so the text round-trips when
            // saving and loading run under the same culture settings.
            TypeConverter converter = TypeDescriptor.GetConverter(typeof(Font));

            // The cast to Font holds because the Font converter returns a Font for text it can
            // parse. The field is assigned only after the whole right-hand side succeeds, so a
            // failure anywhere in it leaves the previous font in place.
            varausfontti = (Font)(converter.ConvertFromString(Convert.ToString(mrow["varausfontti"])));
        }
        catch (ArgumentException) { }

        // k.salli_tyoryhmaton_varaus
        try { salli_tyoryhmaton_varaus = Convert.ToBoolean(mrow["salli_tyoryhmaton_varaus"]); }
        catch (ArgumentException) { }

        // k.tietokanta_saie
        try { tietokanta_saie = Convert.ToBoolean(mrow["tietokanta_saie"]); }
        catch (ArgumentException) { }

        // k.tietokanta_saie_viive
        try { tietokanta_saie_viive = Convert.ToInt32(mrow["tietokanta_saie_viive"]); }
        catch (ArgumentException) { }

        // k.nopeuta_vnakyman_varitysta
        try { nopeuta_vnakyman_varitysta = Convert.ToBoolean(mrow["nopeuta_vnakyman_varitysta"]); }
        catch (ArgumentException) { }

        // k.poissaolot_paivanakymassa
        try { poissaolot_paivanakymassa = Convert.ToBoolean(mrow["poissaolot_paivanakymassa"]); }
        catch (ArgumentException) { }

        // k.nayta_htunnus
        try { nayta_htunnus = Convert.ToBoolean(mrow["nayta_htunnus"]); }
        catch (ArgumentException) { }

        // k.tyovuorolistojen_kesto
        try { tyovuorolistojen_kesto = Convert.ToInt32(mrow["tyovuorolistojen_kesto"]); }
        catch (ArgumentException) { }

        // k.viivastyskorko
        try { viivastyskorko = (float)Convert.ToDouble(mrow["viivastyskorko"]); }
        catch (ArgumentException) { }
        
        // k.piilota_tekija_toissa
        try { piilota_tekija_toissa = Convert.ToBoolean(mrow["piilota_tekija_toissa"]); }
        catch (ArgumentException) { }
        
        // k.laskun_maksuaika
        try { laskun_maksuaika = Convert.ToInt32(mrow["laskun_maksuaika"]); }
        catch (ArgumentException) { }

        // k.asiakaslomake_uusi_nakyma
        try { asiakaslomake_uusi_nakyma = Convert.ToBoolean(mrow["asiakaslomake_uusi_nakyma"]); }
        catch (ArgumentException) { }

        // k.nayta_laskulla_0alv
        try { nayta_laskulla_0alv = Convert.ToBoolean(mrow["nayta_laskulla_0alv"]); }
        catch (ArgumentException) { }

        // k.laskun_teksti_0alv
        try { laskun_teksti_0alv = Convert.ToString(mrow["laskun_teksti_0alv"]); }
        catch (ArgumentException) { }

        // k.nayta_solujen_lisavarit
        try { nayta_solujen_lisavarit = Convert.ToBoolean(mrow["nayta_solujen_lisavarit"]); }
        catch (ArgumentException) { }

        // k.tarkasta_admin_oikeudet
        try { tarkasta_admin_oikeudet = Convert.ToBoolean(mrow["tarkasta_admin_oikeudet"]); }
        catch (ArgumentException) { }

        // k.nayta_taukojen_lisatiedot
        try { nayta_taukojen_lisatiedot = Convert.ToBoolean(mrow["nayta_taukojen_lisatiedot"]); }
        catch (ArgumentException) { }
        
        // k.sulje_asiakaskortit_uutta_avattaessa
        try { sulje_asiakaskortit_uutta_avattaessa = Convert.ToBoolean(mrow["sulje_asiakaskortit_uutta_avattaessa"]); }
        catch (ArgumentException) { }
        
        // k.asiakaskortin_muutokset_varauslomakkeelta
        try { asiakaskortin_muutokset_varauslomakkeelta = Convert.ToBoolean(mrow["asiakaskortin_muutokset_varauslomakkeelta"]); }
        catch (ArgumentException) { }

        // k.salli_ajanvaraus_kaksoisklikkauksella
        try { salli_ajanvaraus_kaksoisklikkauksella = Convert.ToBoolean(mrow["salli_ajanvaraus_kaksoisklikkauksella"]); }
        catch (ArgumentException) { }

        // k.turv_tyontekijan_kirjautuminen
        try { turv_tyontekijan_kirjautuminen = Convert.ToBoolean(mrow["turv_tyontekijan_kirjautuminen"]); }
        catch (ArgumentException) { }

        // k.etahallinta_yhteys;
        try { etahallinta_yhteys = Convert.ToBoolean(mrow["etahallinta_yhteys"]); }
        catch (ArgumentException) { }

        // k.etahallinta_portti;
        try { etahallinta_portti = Convert.ToInt32(mrow["etahallinta_portti"]); }
        catch (ArgumentException) { }

        // k.laskun_tulostuksen_fonttikoko;
        try { laskun_tulostuksen_fonttikoko = Convert.ToInt32(mrow["laskun_tulostuksen_fonttikoko"]); }
        catch (ArgumentException) { }

        // k.nayta_help_painike
        try { nayta_help_painike = Convert.ToBoolean(mrow["nayta_help_painike"]); }
        catch (ArgumentException) { }

        // k.update_hae_beta_versiot
        try { update_hae_beta_versiot = Convert.ToBoolean(mrow["update_hae_beta_versiot"]); }
        catch (ArgumentException) { }

        // k.maksuhuomautus_viesti
        try { maksuhuomautus_viesti = Convert.ToString(mrow["maksuhuomautus_viesti"]); }
        catch (ArgumentException) { }

        // k.vapaa1_kaytossa
        try { vapaa1_kaytossa = Convert.ToBoolean(mrow["vapaa1_kaytossa"]); }
        catch (ArgumentException) { }

        // k.vapaa2_kaytossa
        try { vapaa2_kaytossa = Convert.ToBoolean(mrow["vapaa2_kaytossa"]); }
        catch (ArgumentException) { }

        // k.vapaa3_kaytossa
        try { vapaa3_kaytossa = Convert.ToBoolean(mrow["vapaa3_kaytossa"]); }
        catch (ArgumentException) { }

        // k.vapaa1_on
        try { vapaa1_on = Convert.ToString(mrow["vapaa1_on"]); }
        catch (ArgumentException) { }

        // k.vapaa2_on
        try { vapaa2_on = Convert.ToString(mrow["vapaa2_on"]); }
        catch (ArgumentException) { }

        // k.vapaa3_on
        try { vapaa3_on = Convert.ToString(mrow["vapaa3_on"]); }
        catch (ArgumentException) { }

        // k.vapaa1_ei
        try { vapaa1_ei = Convert.ToString(mrow["vapaa1_ei"]); }
        catch (ArgumentException) { }
        
        // k.vapaa2_ei
        try { vapaa2_ei = Convert.ToString(mrow["vapaa2_ei"]); }
        catch (ArgumentException) { }
        
        // k.vapaa3_ei
        try { vapaa3_ei = Convert.ToString(mrow["vapaa3_ei"]); }
        catch (ArgumentException) { }

        // k.mail_palvelin
        try { mail_palvelin = Convert.ToString(mrow["mail_palvelin"]); }
        catch (ArgumentException) { }

        // k.mail_portti
        try { mail_portti = Convert.ToInt32(mrow["mail_portti"]); }
        catch (ArgumentException) { }

        // k.mail_kayttaja
        try { mail_kayttaja = Convert.ToString(mrow["mail_kayttaja"]); }
        catch (ArgumentException) { }

        // k.mail_salasana
        try { mail_salasana = Convert.ToString(mrow["mail_salasana"]); }
        catch (ArgumentException) { }

        // k.mail_lahettaja
        try { mail_lahettaja = Convert.ToString(mrow["mail_lahettaja"]); }
        catch (ArgumentException) { }

        // k.mail_hakemisto
        try { mail_hakemisto = Convert.ToString(mrow["mail_hakemisto"]); }
        catch (ArgumentException) { }

        // k.pankki_kaytossa
        try { pankki_kaytossa = Convert.ToInt32(mrow["pankki_kaytossa"]); }
        catch (ArgumentException) { }

        // k.pankki_client_cert_serial
        try { pankki_client_cert_serial = Convert.ToString(mrow["pankki_client_cert_serial"]); }
        catch (ArgumentException) { }

        // k.pankki_server_cert_serial
        try { pankki_server_cert_serial = Convert.ToString(mrow["pankki_server_cert_serial"]); }
        catch (ArgumentException) { }

        // k.pankki_asiakasnumero
        try { pankki_asiakasnumero = Convert.ToString(mrow["pankki_asiakasnumero"]); }
        catch (ArgumentException) { }

        // k.pankki_aineistoryhma
        try { pankki_aineistoryhma = Convert.ToString(mrow["pankki_aineistoryhma"]); }
        catch (ArgumentException) { }

        // k.pankki_portti
        try { pankki_portti = Convert.ToInt32(mrow["pankki_portti"]); }
        catch (ArgumentException) { }

        // k.pankki_debug
        try { pankki_debug = Convert.ToBoolean(mrow["pankki_debug"]); }
        catch (ArgumentException) { }

        // k.lomake_palvelut_kehittynyt
        try { lomake_palvelut_kehittynyt = Convert.ToBoolean(mrow["lomake_palvelut_kehittynyt"]); }
        catch (ArgumentException) { }

        // k.lomake_varaushaku_kehittynyt
        try { lomake_varaushaku_kehittynyt = Convert.ToBoolean(mrow["lomake_varaushaku_kehittynyt"]); }
        catch (ArgumentException) { }

        // k.lomake_asiakashaku_kehittynyt
        try { lomake_asiakashaku_kehittynyt = Convert.ToBoolean(mrow["lomake_asiakashaku_kehittynyt"]); }
        catch (ArgumentException) { }

        // k.lomake_tilastot_kehittynyt
        try { lomake_tilastot_kehittynyt = Convert.ToBoolean(mrow["lomake_tilastot_kehittynyt"]); }
        catch (ArgumentException) { }

        // k.lomake_kayntihaku_kehittynyt
        try { lomake_kayntihaku_kehittynyt = Convert.ToBoolean(mrow["lomake_kayntihaku_kehittynyt"]); }
        catch (ArgumentException) { }

        // k.varausnakyma_poistetut
        try { varausnakyma_poistetut = Convert.ToBoolean(mrow["varausnakyma_poistetut"]); }
        catch (ArgumentException) { }

        // k.varita_varaus_valikko
        try { varita_varaus_valikko = Convert.ToBoolean(mrow["varita_varaus_valikko"]); }
        catch (ArgumentException) { }

        // k.varausnakyman_paivitys
        try { varausnakyman_paivitys = Convert.ToBoolean(mrow["varausnakyman_paivitys"]); }
        catch (ArgumentException) { }

        // k.varausnakyman_paivitys_viive
        try { varausnakyman_paivitys_viive = Convert.ToInt32(mrow["varausnakyman_paivitys_viive"]); }
        catch (ArgumentException) { }

        // k.tyontekijoiden_jarjestys
        try { tyontekijoiden_jarjestys = Convert.ToInt32(mrow["tyontekijoiden_jarjestys"]); }
        catch (ArgumentException) { }

        // k.nayta_tekijan_tyoryhma
        try { nayta_tekijan_tyoryhma = Convert.ToBoolean(mrow["nayta_tekijan_tyoryhma"]); }
        catch (ArgumentException) { }

        // k.salli_pikavuorot
        try { salli_pikavuorot = Convert.ToBoolean(mrow["salli_pikavuorot"]); }
        catch (ArgumentException) { }

        // k.yrityksen_nimi
        try { yrityksen_nimi = Convert.ToString(mrow["yrityksen_nimi"]); }
        catch (ArgumentException) { }

        // k.yrityksen_osoite
        try { yrityksen_osoite = Convert.ToString(mrow["yrityksen_osoite"]); }
        catch (ArgumentException) { }

        // k.yrityksen_pnumero
        try { yrityksen_pnumero = Convert.ToString(mrow["yrityksen_pnumero"]); }
        catch (ArgumentException) { }

        // k.yrityksen_ppaikka
        try { yrityksen_ppaikka = Convert.ToString(mrow["yrityksen_ppaikka"]); }
        catch (ArgumentException) { }

        // k.yrityksen_puhelin
        try { yrityksen_puhelin = Convert.ToString(mrow["yrityksen_puhelin"]); }
        catch (ArgumentException) { }

        // k.yrityksen_fax
        try { yrityksen_fax = Convert.ToString(mrow["yrityksen_fax"]); }
        catch (ArgumentException) { }

        // k.yrityksen_www
        try { yrityksen_www = Convert.ToString(mrow["yrityksen_www"]); }
        catch (ArgumentException) { }

        // k.yrityksen_email
        try { yrityksen_email = Convert.ToString(mrow["yrityksen_email"]); }
        catch (ArgumentException) { }

        // k.yrityksen_ytunnus
        try { yrityksen_ytunnus = Convert.ToString(mrow["yrityksen_ytunnus"]); }
        catch (ArgumentException) { }

        // k.tili1_pankki
        try { tili1_pankki = Convert.ToString(mrow["tili1_pankki"]); }
        catch (ArgumentException) { }

        // k.tili2_pankki
        try { tili2_pankki = Convert.ToString(mrow["tili2_pankki"]); }
        catch (ArgumentException) { }

        // k.tili3_pankki
        try { tili3_pankki = Convert.ToString(mrow["tili3_pankki"]); }
        catch (ArgumentException) { }

        // k.tili4_pankki
        try { tili4_pankki = Convert.ToString(mrow["tili4_pankki"]); }
        catch (ArgumentException) { }

        // k.tili1_numero
        try { tili1_numero = Convert.ToString(mrow["tili1_numero"]); }
        catch (ArgumentException) { }

        // k.tili2_numero
        try { tili2_numero = Convert.ToString(mrow["tili2_numero"]); }
        catch (ArgumentException) { }

        // k.tili3_numero
        try { tili3_numero = Convert.ToString(mrow["tili3_numero"]); }
        catch (ArgumentException) { }

        // k.tili4_numero
        try { tili4_numero = Convert.ToString(mrow["tili4_numero"]); }
        catch (ArgumentException) { }

        // k.tili1_bic
        try { tili1_bic = Convert.ToString(mrow["tili1_bic"]); }
        catch (ArgumentException) { }

        // k.tili2_bic
        try { tili2_bic = Convert.ToString(mrow["tili2_bic"]); }
        catch (ArgumentException) { }

        // k.tili3_bic
        try { tili3_bic = Convert.ToString(mrow["tili3_bic"]); }
        catch (ArgumentException) { }

        // k.tili4_bic
        try { tili4_bic = Convert.ToString(mrow["tili4_bic"]); }
        catch (ArgumentException) { }

        // k.nayta_muokattava1
        try { nayta_muokattava1 = Convert.ToBoolean(mrow["nayta_muokattava1"]); }
        catch (ArgumentException) { }

        // k.nayta_muokattava2
        try { nayta_muokattava2 = Convert.ToBoolean(mrow["nayta_muokattava2"]); }
        catch (ArgumentException) { }

        // k.muokattava1
        try { muokattava1 = Convert.ToString(mrow["muokattava1"]); }
        catch (ArgumentException) { }

        // k.muokattava2
        try { muokattava2 = Convert.ToString(mrow["muokattava2"]); }
        catch (ArgumentException) { }

        // k.turv_muutokset_ajanvaraus
        try { turv_muutokset_ajanvaraus = Convert.ToBoolean(mrow["turv_muutokset_ajanvaraus"]); }
        catch (ArgumentException) { }

        // k.turv_muutokset_asetukset
        try { turv_muutokset_asetukset = Convert.ToBoolean(mrow["turv_muutokset_asetukset"]); }
        catch (ArgumentException) { }

        // k.turv_muutokset_asiakaskortisto
        try { turv_muutokset_asiakaskortisto = Convert.ToBoolean(mrow["turv_muutokset_asiakaskortisto"]); }
        catch (ArgumentException) { }

        // k.turv_muutokset_laskutus
        try { turv_muutokset_laskutus = Convert.ToBoolean(mrow["turv_muutokset_laskutus"]); }
        catch (ArgumentException) { }

        // k.turv_poista_tekija
        try { turv_poista_tekija = Convert.ToBoolean(mrow["turv_poista_tekija"]); }
        catch (ArgumentException) { }

        // k.turv_poista_toimipiste
        try { turv_poista_toimipiste = Convert.ToBoolean(mrow["turv_poista_toimipiste"]); }
        catch (ArgumentException) { }

        // k.turv_kryptaa_tietokanta
        try { turv_kryptaa_tietokanta = Convert.ToBoolean(mrow["turv_kryptaa_tietokanta"]); }
        catch (ArgumentException) { }

        // k.turv_tyovuorot
        try { turv_tyovuorot = Convert.ToBoolean(mrow["turv_tyovuorot"]); }
        catch (ArgumentException) { }

        // k.turv_tyovuorot_lom
        try { turv_tyovuorot_lom = Convert.ToBoolean(mrow["turv_tyovuorot_lom"]); }
        catch (ArgumentException) { }

        // k.turv_asiakas_valilehdet
        try { turv_asiakas_valilehdet = Convert.ToBoolean(mrow["turv_asiakas_valilehdet"]); }
        catch (ArgumentException) { }

        // k.turv_katselu_ajanvaraus
        try { turv_katselu_ajanvaraus = Convert.ToBoolean(mrow["turv_katselu_ajanvaraus"]); }
        catch (ArgumentException) { }

        // k.turv_katselu_asiakaskortisto
        try { turv_katselu_asiakaskortisto = Convert.ToBoolean(mrow["turv_katselu_asiakaskortisto"]); }
        catch (ArgumentException) { }

        // k.turv_tyontekijan_muutokset_ajanvaraus
        try { turv_tyontekijan_muutokset_ajanvaraus = Convert.ToBoolean(mrow["turv_tyontekijan_muutokset_ajanvaraus"]); }
        catch (ArgumentException) { }

        // k.turv_tyontekijan_muutokset_asiakaskortisto
        try { turv_tyontekijan_muutokset_asiakaskortisto = Convert.ToBoolean(mrow["turv_tyontekijan_muutokset_asiakaskortisto"]); }
        catch (ArgumentException) { }
        
        // k.turv_tyontekijan_muutokset_laskutus
        try { turv_tyontekijan_muutokset_laskutus = Convert.ToBoolean(mrow["turv_tyontekijan_muutokset_laskutus"]); }
        catch (ArgumentException) { }

        // k.turv_tyontekijan_poista_tekija
        try { turv_tyontekijan_poista_tekija = Convert.ToBoolean(mrow["turv_tyontekijan_poista_tekija"]); }
        catch (ArgumentException) { }

        // k.turv_tyontekijan_poista_toimipiste
        try { turv_tyontekijan_poista_toimipiste = Convert.ToBoolean(mrow["turv_tyontekijan_poista_toimipiste"]); }
        catch (ArgumentException) { }

        // k.turv_tyontekijan_tyovuorot
        try { turv_tyontekijan_tyovuorot = Convert.ToBoolean(mrow["turv_tyontekijan_tyovuorot"]); }
        catch (ArgumentException) { }

        // k.turv_tyontekijan_tyovuorot_lom
        try { turv_tyontekijan_tyovuorot_lom = Convert.ToBoolean(mrow["turv_tyontekijan_tyovuorot_lom"]); }
        catch (ArgumentException) { }

        // k.turv_tyontekijan_asiakas_valilehdet
        try { turv_tyontekijan_asiakas_valilehdet = Convert.ToBoolean(mrow["turv_tyontekijan_asiakas_valilehdet"]); }
        catch (ArgumentException) { }

        // k.turv_tyontekijan_katselu_ajanvaraus
        try { turv_tyontekijan_katselu_ajanvaraus = Convert.ToBoolean(mrow["turv_tyontekijan_katselu_ajanvaraus"]); }
        catch (ArgumentException) { }

        // k.turv_tyontekijan_katselu_asiakaskortisto
        try { turv_tyontekijan_katselu_asiakaskortisto = Convert.ToBoolean(mrow["turv_tyontekijan_katselu_asiakaskortisto"]); }
        catch (ArgumentException) { }

		// k.palvelut_pikavarauksessa
        try { palvelut_pikavarauksessa = Convert.ToBoolean(mrow["palvelut_pikavarauksessa"]); }
        catch (ArgumentException) { }

        // k.tausta_varaus
        try { tausta_varaus = Color.FromArgb(Convert.ToInt32(mrow["tausta_varaus"])); }
        catch (ArgumentException) { }

        // k.tausta_nettivaraus
        try { tausta_nettivaraus = Color.FromArgb(Convert.ToInt32(mrow["tausta_nettivaraus"])); }
        catch (ArgumentException) { }

        // k.tausta_ei_saapunut
        try { tausta_ei_saapunut = Color.FromArgb(Convert.ToInt32(mrow["tausta_ei_saapunut"])); }
        catch (ArgumentException) { }

        // k.tausta_tauko
        try { tausta_tauko = Color.FromArgb(Convert.ToInt32(mrow["tausta_tauko"])); }
        catch (ArgumentException) { }

        // k.tausta_ruokatauko
        try { tausta_ruokatauko = Color.FromArgb(Convert.ToInt32(mrow["tausta_ruokatauko"])); }
        catch (ArgumentException) { }

        // k.tausta_poissaolo
        try { tausta_poissaolo = Color.FromArgb(Convert.ToInt32(mrow["tausta_poissaolo"])); }
        catch (ArgumentException) { }

        // k.tausta_tyoryhma
        try { tausta_tyoryhma = Color.FromArgb(Convert.ToInt32(mrow["tausta_tyoryhma"])); }
        catch (ArgumentException) { }

        // k.tausta_kiinni
        try { tausta_kiinni = Color.FromArgb(Convert.ToInt32(mrow["tausta_kiinni"])); }
        catch (ArgumentException) { }

        // k.tausta_tausta
        try { tausta_tausta = Color.FromArgb(Convert.ToInt32(mrow["tausta_tausta"])); }
        catch (ArgumentException) { }

        // k.tausta_tyhja
        try { tausta_tyhja = Color.FromArgb(Convert.ToInt32(mrow["tausta_tyhja"])); }
        catch (ArgumentException) { }

        // k.tausta_valinta
        try { tausta_valinta = Color.FromArgb(Convert.ToInt32(mrow["tausta_valinta"])); }
        catch (ArgumentException) { }

        // k.tausta_reunat
        try { tausta_reunat = Color.FromArgb(Convert.ToInt32(mrow["tausta_reunat"])); }
        catch (ArgumentException) { }

        // k.tausta_lasku
        try { tausta_lasku = Color.FromArgb(Convert.ToInt32(mrow["tausta_lasku"])); }
        catch (ArgumentException) { }

        // k.tausta_maksettu
        try { tausta_maksettu = Color.FromArgb(Convert.ToInt32(mrow["tausta_maksettu"])); }
        catch (ArgumentException) { }

        // k.tausta_muokattava1
        try { tausta_muokattava1 = Color.FromArgb(Convert.ToInt32(mrow["tausta_muokattava1"])); }
        catch (ArgumentException) { }

        // k.tausta_muokattava2
        try { tausta_muokattava2 = Color.FromArgb(Convert.ToInt32(mrow["tausta_muokattava2"])); }
        catch (ArgumentException) { }

        // k.tausta_kaynti
        try { tausta_kaynti = Color.FromArgb(Convert.ToInt32(mrow["tausta_kaynti"])); }
        catch (ArgumentException) { }

        // k.tausta_vapaa1
        try { tausta_vapaa1 = Color.FromArgb(Convert.ToInt32(mrow["tausta_vapaa1"])); }
        catch (ArgumentException) { }

        // k.tausta_vapaa2
        try { tausta_vapaa2 = Color.FromArgb(Convert.ToInt32(mrow["tausta_vapaa2"])); }
        catch (ArgumentException) { }

        // k.tausta_vapaa3
        try { tausta_vapaa3 = Color.FromArgb(Convert.ToInt32(mrow["tausta_vapaa3"])); }
        catch (ArgumentException) { }

        // k.teksti_varaus
        try { teksti_varaus = Color.FromArgb(Convert.ToInt32(mrow["teksti_varaus"])); }
        catch (ArgumentException) { }

        // k.teksti_nettivaraus
        try { teksti_nettivaraus = Color.FromArgb(Convert.ToInt32(mrow["teksti_nettivaraus"])); }
        catch (ArgumentException) { }

        // k.teksti_ei_saapunut
        try { teksti_ei_saapunut = Color.FromArgb(Convert.ToInt32(mrow["teksti_ei_saapunut"])); }
        catch (ArgumentException) { }

        // k.teksti_tauko
        try { teksti_tauko = Color.FromArgb(Convert.ToInt32(mrow["teksti_tauko"])); }
        catch (ArgumentException) { }

        // k.teksti_ruokatauko
        try { teksti_ruokatauko = Color.FromArgb(Convert.ToInt32(mrow["teksti_ruokatauko"])); }
        catch (ArgumentException) { }

        // k.teksti_poissaolo
        try { teksti_poissaolo = Color.FromArgb(Convert.ToInt32(mrow["teksti_poissaolo"])); }
        catch (ArgumentException) { }

        // k.teksti_tyoryhma
        try { teksti_tyoryhma = Color.FromArgb(Convert.ToInt32(mrow["teksti_tyoryhma"])); }
        catch (ArgumentException) { }

        // k.teksti_valinta
        try { teksti_valinta = Color.FromArgb(Convert.ToInt32(mrow["teksti_valinta"])); }
        catch (ArgumentException) { }

        // k.teksti_lasku
        try { teksti_lasku = Color.FromArgb(Convert.ToInt32(mrow["teksti_lasku"])); }
        catch (ArgumentException) { }

        // k.teksti_maksettu
        try { teksti_maksettu = Color.FromArgb(Convert.ToInt32(mrow["teksti_maksettu"])); }
        catch (ArgumentException) { }

        // k.teksti_muokattava1
        try { teksti_muokattava1 = Color.FromArgb(Convert.ToInt32(mrow["teksti_muokattava1"])); }
        catch (ArgumentException) { }

        // k.teksti_muokattava2
        try { teksti_muokattava2 = Color.FromArgb(Convert.ToInt32(mrow["teksti_muokattava2"])); }
        catch (ArgumentException) { }

        // k.teksti_kaynti
        try { teksti_kaynti = Color.FromArgb(Convert.ToInt32(mrow["teksti_kaynti"])); }
        catch (ArgumentException) { }

        // k.teksti_vapaa1
        try { teksti_vapaa1 = Color.FromArgb(Convert.ToInt32(mrow["teksti_vapaa1"])); }
        catch (ArgumentException) { }

        // k.teksti_vapaa2
        try { teksti_vapaa2 = Color.FromArgb(Convert.ToInt32(mrow["teksti_vapaa2"])); }
        catch (ArgumentException) { }

        // k.teksti_vapaa3
        try { teksti_vapaa3 = Color.FromArgb(Convert.ToInt32(mrow["teksti_vapaa3"])); }
        catch (ArgumentException) { }

        // k.voimassaolo
        try { voimassaolo = Convert.ToInt32(mrow["voimassaolo"]); }
        catch (ArgumentException) { }

        // k.omavastuu
        try { omavastuu = Convert.ToDecimal(mrow["omavastuu"]); }
        catch (ArgumentException) { }

        // k.korvausprosentti
        try { korvausprosentti = Convert.ToDecimal(mrow["korvausprosentti"]); }
        catch (ArgumentException) { }

        // Runs only when every block above finished without an uncaught exception. It passes on
        // kieli as loaded, or the field's current value if the file lacked the column. The
        // Language setter does not repeat this step, so in this class Translator.CurrentLanguage
        // is set from kieli only here.
        Translator.CurrentLanguage = kieli;

        // True means the file existed and was read through to here, not that every column was
        // present. Once this returns, an absent column cannot be told apart from a default value.
        return true;
    }

    /// <summary>
    /// Builds the single-row DataTable that Save writes. It first creates one DataColumn per
    /// persisted setting, then adds the columns to the table, then fills one row from the static
    /// fields. Each local variable has the same name as its static field and hides it inside this
    /// method, which is why the row assignments reach the fields through the Settings. prefix. A
    /// setting needs all three steps: a row assignment to a column name that was never added throws
    /// ArgumentException, which nothing here catches, so Save fails.
    /// </summary>
    private static DataTable teeAsetusTaulu()
    {
        // The table is named asetukset, but Load never looks the name up; it takes Tables[0]. The
        // name therefore plays no part in reading the file back.
        System.Data.DataTable asetukset = new System.Data.DataTable("asetukset");

        //////////////////////
        // Tietotyyppien määrittely
        //////////////////////
        DataColumn serveri = new DataColumn("serveri", System.Type.GetType("System.String"));
        // System.Type.GetType with a full name such as "System.String" resolves core library types
        // and returns the same Type object as typeof(string). The column type decides which values
        // the row accepts and what Load later gets back.
        DataColumn kanta = new DataColumn("kanta", System.Type.GetType("System.String"));
        DataColumn tunnus = new DataColumn("tunnus", System.Type.GetType("System.String"));
        DataColumn salasana = new DataColumn("salasana", System.Type.GetType("System.String"));
        DataColumn k_tunnus = new DataColumn("k_tunnus", System.Type.GetType("System.String"));
        DataColumn k_salasana = new DataColumn("k_salasana", System.Type.GetType("System.String"));
        // suojaustaso is stored as a plain Int32; nothing here limits it to 0 or to the levels in
        // LicenseSeats.
        DataColumn suojaustaso = new DataColumn("suojaustaso", System.Type.GetType("System.Int32"));
        DataColumn varausyksikko = new DataColumn("varausyksikko", System.Type.GetType("System.Int32"));
        DataColumn pikavaraus = new DataColumn("pikavaraus", System.Type.GetType("System.Boolean"));
        // The column is named vaakataso although the local and the field are called vaaka. Load
        // reads the key "vaakataso", so the two sides agree on the column name rather than on the
        // field name.
        DataColumn vaaka = new DataColumn("vaakataso", System.Type.GetType("System.Boolean"));
        DataColumn viikkonakyma = new DataColumn("viikkonakyma", System.Type.GetType("System.Boolean"));
        DataColumn kieli = new DataColumn("kieli", System.Type.GetType("System.Int32"));
        DataColumn solunleveys = new DataColumn("solunleveys", System.Type.GetType("System.Int32"));
        DataColumn paivitykset = new DataColumn("paivitykset", System.Type.GetType("System.Boolean"));
        // tuote_alv and palvelu_alv are Int32 columns, matching their int fields, so the
        // conversion to and from the file cannot add or drop a fractional part.
        DataColumn tuote_alv = new DataColumn("tuote_alv", System.Type.GetType("System.Int32"));
        DataColumn palvelu_alv = new DataColumn("palvelu_alv", System.Type.GetType("System.Int32"));
        // The font is kept as text. The converter block in the row section writes that text, and
        // Load parses it back with the same converter.
        DataColumn varausfontti = new DataColumn("varausfontti", System.Type.GetType("System.String"));
        DataColumn korosta_nykyhetki = new DataColumn("korosta_nykyhetki", System.Type.GetType("System.Boolean"));
        DataColumn salli_tyoryhmaton_varaus = new DataColumn("salli_tyoryhmaton_varaus", System.Type.GetType("System.Boolean"));
        DataColumn tietokanta_saie = new DataColumn("tietokanta_saie", System.Type.GetType("System.Boolean"));
        DataColumn tietokanta_saie_viive = new DataColumn("tietokanta_saie_viive", System.Type.GetType("System.Int32"));
        DataColumn nimien_naytto = new DataColumn("nimien_naytto", System.Type.GetType("System.Int32"));
        DataColumn nimien_haku = new DataColumn("nimien_haku", System.Type.GetType("System.Int32"));
        DataColumn nayta_varauksen_lisatiedot = new DataColumn("nayta_varauksen_lisatiedot", System.Type.GetType("System.Boolean"));
        DataColumn nayta_muokattava1 = new DataColumn("nayta_muokattava1", System.Type.GetType("System.Boolean"));
        DataColumn nayta_muokattava2 = new DataColumn("nayta_muokattava2", System.Type.GetType("System.Boolean"));
        DataColumn muokattava1 = new DataColumn("muokattava1", System.Type.GetType("System.String"));
        DataColumn muokattava2 = new DataColumn("muokattava2", System.Type.GetType("System.String"));
        DataColumn poissaolot_paivanakymassa = new DataColumn("poissaolot_paivanakymassa", System.Type.GetType("System.Boolean"));
        DataColumn nayta_htunnus = new DataColumn("nayta_htunnus", System.Type.GetType("System.Boolean"));
        DataColumn tyovuorolistojen_kesto = new DataColumn("tyovuorolistojen_kesto", System.Type.GetType("System.Int32"));
        // viivastyskorko is a float field but a Double column. The float widens to double exactly
        // on save, and Load narrows it back with a cast: 15f goes out as 15.0 and returns as 15f,
        // while 0.1f goes out as 0.100000001490116 and returns as 0.1f.
        DataColumn viivastyskorko = new DataColumn("viivastyskorko", System.Type.GetType("System.Double"));
        DataColumn varita_varaus_valikko = new DataColumn("varita_varaus_valikko", System.Type.GetType("System.Boolean"));
        DataColumn varausnakyman_paivitys = new DataColumn("varausnakyman_paivitys", System.Type.GetType("System.Boolean"));
        DataColumn varausnakyman_paivitys_viive = new DataColumn("varausnakyman_paivitys_viive", System.Type.GetType("System.Int32"));
        DataColumn tyontekijoiden_jarjestys = new DataColumn("tyontekijoiden_jarjestys", System.Type.GetType("System.Int32"));
        DataColumn nayta_tekijan_tyoryhma = new DataColumn("nayta_tekijan_tyoryhma", System.Type.GetType("System.Boolean"));
        DataColumn salli_pikavuorot = new DataColumn("salli_pikavuorot", System.Type.GetType("System.Boolean"));
		// The order of these declarations has no effect on the file. Only the order of the
		// Columns.Add calls below fixes the column order, and Load ignores that order anyway.
		DataColumn solunkorkeus = new DataColumn("solunkorkeus", System.Type.GetType("System.Int32"));
		DataColumn nopeuta_vnakyman_varitysta = new DataColumn("nopeuta_vnakyman_varitysta", System.Type.GetType("System.Boolean"));
		DataColumn poistettu_kaksi_suluissa = new DataColumn("poistettu_kaksi_suluissa", System.Type.GetType("System.Boolean"));
		DataColumn poistettu_sulut_vnakyma = new DataColumn("poistettu_sulut_vnakyma", System.Type.GetType("System.Boolean"));
		DataColumn muokkaa_rivin_korkeutta_vaakanakymassa = new DataColumn("muokkaa_rivin_korkeutta_vaakanakymassa", System.Type.GetType("System.Boolean"));
		DataColumn palvelut_pikavarauksessa = new DataColumn("palvelut_pikavarauksessa", System.Type.GetType("System.Boolean"));
		DataColumn pikaviestin = new DataColumn("pikaviestin", System.Type.GetType("System.Boolean"));
		DataColumn muistio = new DataColumn("muistio", System.Type.GetType("System.Boolean"));
		// viestin_viive is an Int32 column, and viestin_nimi, declared next to it, is a String
		// column; Load converts each back with the matching Convert method.
		DataColumn viestin_viive = new DataColumn("viestin_viive", System.Type.GetType("System.Int32"));
		DataColumn viestin_nimi = new DataColumn("viestin_nimi", System.Type.GetType("System.String"));
		DataColumn nayta_pikaviestit = new DataColumn("nayta_pikaviestit", System.Type.GetType("System.Boolean"));
		DataColumn sulje_hakulomake_varausta_avattaessa = new DataColumn("sulje_hakulomake_varausta_avattaessa", System.Type.GetType("System.Boolean"));
		DataColumn nayta_ikonipalkki = new DataColumn("nayta_ikonipalkki", System.Type.GetType("System.Boolean"));
		DataColumn sulje_hakulomake_asiakasta_avattaessa = new DataColumn("sulje_hakulomake_asiakasta_avattaessa", System.Type.GetType("System.Boolean"));
        DataColumn piilota_tekija_toissa = new DataColumn("piilota_tekija_toissa", System.Type.GetType("System.Boolean"));
        // laskun_maksuaika is an Int32 column with the field default of 14. Nothing checks its
        // sign or range when it is saved or loaded.
        DataColumn laskun_maksuaika = new DataColumn("laskun_maksuaika", System.Type.GetType("System.Int32"));
        DataColumn varausnakyma_poistetut = new DataColumn("varausnakyma_poistetut", System.Type.GetType("System.Boolean"));
        // asiakaslomake_uusi_nakyma is one of the saved flags that lisenssistaRiippuvatOletusarvot
        // can also force to true, so the value in the file and the value at run time can differ.
        DataColumn asiakaslomake_uusi_nakyma = new DataColumn("asiakaslomake_uusi_nakyma", System.Type.GetType("System.Boolean"));
        DataColumn nayta_laskulla_0alv = new DataColumn("nayta_laskulla_0alv", System.Type.GetType("System.Boolean"));
        DataColumn laskun_teksti_0alv = new DataColumn("laskun_teksti_0alv", System.Type.GetType("System.String"));
        DataColumn nayta_solujen_lisavarit = new DataColumn("nayta_solujen_lisavarit", System.Type.GetType("System.Boolean"));
        DataColumn tarkasta_admin_oikeudet = new DataColumn("tarkasta_admin_oikeudet", System.Type.GetType("System.Boolean"));
        DataColumn nayta_taukojen_lisatiedot = new DataColumn("nayta_taukojen_lisatiedot", System.Type.GetType("System.Boolean"));
        DataColumn sulje_asiakaskortit_uutta_avattaessa = new DataColumn("sulje_asiakaskortit_uutta_avattaessa", System.Type.GetType("System.Boolean"));
        DataColumn asiakaskortin_muutokset_varauslomakkeelta = new DataColumn("asiakaskortin_muutokset_varauslomakkeelta", System.Type.GetType("System.Boolean"));
        DataColumn salli_ajanvaraus_kaksoisklikkauksella = new DataColumn("salli_ajanvaraus_kaksoisklikkauksella", System.Type.GetType("System.Boolean"));
        DataColumn etahallinta_yhteys = new DataColumn("etahallinta_yhteys", System.Type.GetType("System.Boolean"));
        // etahallinta_portti is a plain Int32 column, so any int can be written and read back,
        // including values outside the range ports can take.
        DataColumn etahallinta_portti = new DataColumn("etahallinta_portti", System.Type.GetType("System.Int32"));
        DataColumn laskun_tulostuksen_fonttikoko = new DataColumn("laskun_tulostuksen_fonttikoko", System.Type.GetType("System.Int32"));
        DataColumn nayta_help_painike = new DataColumn("nayta_help_painike", System.Type.GetType("System.Boolean"));
        DataColumn update_hae_beta_versiot = new DataColumn("update_hae_beta_versiot", System.Type.GetType("System.Boolean"));
        // maksuhuomautus_viesti holds a long default text. A DataColumn's MaxLength defaults to
        // -1, meaning no limit, so the whole text is stored as it is.
        DataColumn maksuhuomautus_viesti = new DataColumn("maksuhuomautus_viesti", System.Type.GetType("System.String"));

        // The six mail settings form one group, and mail_portti is the only Int32 among them; the
        // rest are strings.
        DataColumn mail_palvelin = new DataColumn("mail_palvelin", System.Type.GetType("System.String"));
        DataColumn mail_portti = new DataColumn("mail_portti", System.Type.GetType("System.Int32"));
        DataColumn mail_kayttaja = new DataColumn("mail_kayttaja", System.Type.GetType("System.String"));
        DataColumn mail_salasana = new DataColumn("mail_salasana", System.Type.GetType("System.String"));
        DataColumn mail_lahettaja = new DataColumn("mail_lahettaja", System.Type.GetType("System.String"));
        DataColumn mail_hakemisto = new DataColumn("mail_hakemisto", System.Type.GetType("System.String"));

        // Muutettavat lomakkeet
        DataColumn lomake_palvelut_kehittynyt = new DataColumn("lomake_palvelut_kehittynyt", System.Type.GetType("System.Boolean"));
        // The five form flags are Boolean columns whose field defaults are all false, so a file
        // that lacks them leaves all five false after Load.
        DataColumn lomake_asiakashaku_kehittynyt = new DataColumn("lomake_asiakashaku_kehittynyt", System.Type.GetType("System.Boolean"));
        DataColumn lomake_varaushaku_kehittynyt = new DataColumn("lomake_varaushaku_kehittynyt", System.Type.GetType("System.Boolean"));
        DataColumn lomake_tilastot_kehittynyt = new DataColumn("lomake_tilastot_kehittynyt", System.Type.GetType("System.Boolean"));
        DataColumn lomake_kayntihaku_kehittynyt = new DataColumn("lomake_kayntihaku_kehittynyt", System.Type.GetType("System.Boolean"));

        // Käyttöoikeudet
        DataColumn turv_muutokset_ajanvaraus = new DataColumn("turv_muutokset_ajanvaraus", System.Type.GetType("System.Boolean"));
        // Most turv_ columns come in pairs: a general flag and a turv_tyontekijan_ flag for the
        // same area. Each column is stored and loaded on its own, and nothing here enforces any
        // relation between the two members of a pair.
        DataColumn turv_muutokset_asetukset = new DataColumn("turv_muutokset_asetukset", System.Type.GetType("System.Boolean"));
        DataColumn turv_muutokset_asiakaskortisto = new DataColumn("turv_muutokset_asiakaskortisto", System.Type.GetType("System.Boolean"));
        DataColumn turv_muutokset_laskutus = new DataColumn("turv_muutokset_laskutus", System.Type.GetType("System.Boolean"));
        DataColumn turv_poista_tekija = new DataColumn("turv_poista_tekija", System.Type.GetType("System.Boolean"));
        DataColumn turv_poista_toimipiste = new DataColumn("turv_poista_toimipiste", System.Type.GetType("System.Boolean"));
        DataColumn turv_kryptaa_tietokanta = new DataColumn("turv_kryptaa_tietokanta", System.Type.GetType("System.Boolean"));
        DataColumn turv_tyovuorot = new DataColumn("turv_tyovuorot", System.Type.GetType("System.Boolean"));
        DataColumn turv_tyovuorot_lom = new DataColumn("turv_tyovuorot_lom", System.Type.GetType("System.Boolean"));
        DataColumn turv_asiakas_valilehdet = new DataColumn("turv_asiakas_valilehdet", System.Type.GetType("System.Boolean"));
        // turv_tyontekijan_kirjautuminen sits in this group here, while Load reads it in a
        // different place. The position makes no difference, because both sides find the column by
        // name.
        DataColumn turv_tyontekijan_kirjautuminen = new DataColumn("turv_tyontekijan_kirjautuminen", System.Type.GetType("System.Boolean"));
        DataColumn turv_katselu_ajanvaraus = new DataColumn("turv_katselu_ajanvaraus", System.Type.GetType("System.Boolean"));
        DataColumn turv_katselu_asiakaskortisto = new DataColumn("turv_katselu_asiakaskortisto", System.Type.GetType("System.Boolean"));
        DataColumn turv_tyontekijan_muutokset_ajanvaraus = new DataColumn("turv_tyontekijan_muutokset_ajanvaraus", System.Type.GetType("System.Boolean"));
        DataColumn turv_tyontekijan_muutokset_asiakaskortisto = new DataColumn("turv_tyontekijan_muutokset_asiakaskortisto", System.Type.GetType("System.Boolean"));
        DataColumn turv_tyontekijan_muutokset_laskutus = new DataColumn("turv_tyontekijan_muutokset_laskutus", System.Type.GetType("System.Boolean"));
        DataColumn turv_tyontekijan_poista_tekija = new DataColumn("turv_tyontekijan_poista_tekija", System.Type.GetType("System.Boolean"));
        DataColumn turv_tyontekijan_poista_toimipiste = new DataColumn("turv_tyontekijan_poista_toimipiste", System.Type.GetType("System.Boolean"));
        DataColumn turv_tyontekijan_tyovuorot = new DataColumn("turv_tyontekijan_tyovuorot", System.Type.GetType("System.Boolean"));
        DataColumn turv_tyontekijan_tyovuorot_lom = new DataColumn("turv_tyontekijan_tyovuorot_lom", System.Type.GetType("System.Boolean"));
        DataColumn turv_tyontekijan_asiakas_valilehdet = new DataColumn("turv_tyontekijan_asiakas_valilehdet", System.Type.GetType("System.Boolean"));
        DataColumn turv_tyontekijan_katselu_ajanvaraus = new DataColumn("turv_tyontekijan_katselu_ajanvaraus", System.Type.GetType("System.Boolean"));
        DataColumn turv_tyontekijan_katselu_asiakaskortisto = new DataColumn("turv_tyontekijan_katselu_asiakaskortisto", System.Type.GetType("System.Boolean"));

        // The company details are free-text String columns, and nothing in this class checks their
        // format.
        DataColumn yrityksen_nimi = new DataColumn("yrityksen_nimi", System.Type.GetType("System.String"));
        DataColumn yrityksen_osoite = new DataColumn("yrityksen_osoite", System.Type.GetType("System.String"));
        DataColumn yrityksen_pnumero = new DataColumn("yrityksen_pnumero", System.Type.GetType("System.String"));
        DataColumn yrityksen_ppaikka = new DataColumn("yrityksen_ppaikka", System.Type.GetType("System.String"));
        DataColumn yrityksen_puhelin = new DataColumn("yrityksen_puhelin", System.Type.GetType("System.String"));
        DataColumn yrityksen_fax = new DataColumn("yrityksen_fax", System.Type.GetType("System.String"));
        DataColumn yrityksen_www = new DataColumn("yrityksen_www", System.Type.GetType("System.String"));
        DataColumn yrityksen_email = new DataColumn("yrityksen_email", System.Type.GetType("System.String"));
        DataColumn yrityksen_ytunnus = new DataColumn("yrityksen_ytunnus", System.Type.GetType("System.String"));

        // Each of the four accounts has three String columns: a bank, a number and a bic. They
        // back Account1Bank, Account1Number and their siblings, and the digit in the name is all
        // that ties a bank, a number and a bic to the same account.
        DataColumn tili1_pankki = new DataColumn("tili1_pankki", System.Type.GetType("System.String"));
        DataColumn tili2_pankki = new DataColumn("tili2_pankki", System.Type.GetType("System.String"));
        DataColumn tili3_pankki = new DataColumn("tili3_pankki", System.Type.GetType("System.String"));
        DataColumn tili4_pankki = new DataColumn("tili4_pankki", System.Type.GetType("System.String"));

        DataColumn tili1_numero = new DataColumn("tili1_numero", System.Type.GetType("System.String"));
        DataColumn tili2_numero = new DataColumn("tili2_numero", System.Type.GetType("System.String"));
        DataColumn tili3_numero = new DataColumn("tili3_numero", System.Type.GetType("System.String"));
        DataColumn tili4_numero = new DataColumn("tili4_numero", System.Type.GetType("System.String"));

        DataColumn tili1_bic = new DataColumn("tili1_bic", System.Type.GetType("System.String"));
        DataColumn tili2_bic = new DataColumn("tili2_bic", System.Type.GetType("System.String"));
        DataColumn tili3_bic = new DataColumn("tili3_bic", System.Type.GetType("System.String"));
        DataColumn tili4_bic = new DataColumn("tili4_bic", System.Type.GetType("System.String"));


        // Värit
        // Taustat
        DataColumn tausta_varaus = new DataColumn("tausta_varaus", System.Type.GetType("System.Int32"));
        // Colors are stored as Int32 because the row section writes Color.ToArgb, which packs
        // alpha, red, green and blue into one signed int. Load rebuilds each Color with
        // Color.FromArgb.
        DataColumn tausta_nettivaraus = new DataColumn("tausta_nettivaraus", System.Type.GetType("System.Int32"));
        DataColumn tausta_ei_saapunut = new DataColumn("tausta_ei_saapunut", System.Type.GetType("System.Int32"));
        DataColumn tausta_tauko = new DataColumn("tausta_tauko", System.Type.GetType("System.Int32"));
        DataColumn tausta_ruokatauko = new DataColumn("tausta_ruokatauko", System.Type.GetType("System.Int32"));
        DataColumn tausta_poissaolo = new DataColumn("tausta_poissaolo", System.Type.GetType("System.Int32"));
        DataColumn tausta_tyoryhma = new DataColumn("tausta_tyoryhma", System.Type.GetType("System.Int32"));
        DataColumn tausta_kiinni = new DataColumn("tausta_kiinni", System.Type.GetType("System.Int32"));
        DataColumn tausta_tausta = new DataColumn("tausta_tausta", System.Type.GetType("System.Int32"));
        DataColumn tausta_tyhja = new DataColumn("tausta_tyhja", System.Type.GetType("System.Int32"));
        DataColumn tausta_valinta = new DataColumn("tausta_valinta", System.Type.GetType("System.Int32"));
        DataColumn tausta_reunat = new DataColumn("tausta_reunat", System.Type.GetType("System.Int32"));
        DataColumn tausta_lasku = new DataColumn("tausta_lasku", System.Type.GetType("System.Int32"));
        DataColumn tausta_maksettu = new DataColumn("tausta_maksettu", System.Type.GetType("System.Int32"));
        DataColumn tausta_muokattava1 = new DataColumn("tausta_muokattava1", System.Type.GetType("System.Int32"));
        DataColumn tausta_muokattava2 = new DataColumn("tausta_muokattava2", System.Type.GetType("System.Int32"));
        DataColumn tausta_kaynti = new DataColumn("tausta_kaynti", System.Type.GetType("System.Int32"));
        DataColumn tausta_vapaa1 = new DataColumn("tausta_vapaa1", System.Type.GetType("System.Int32"));
        DataColumn tausta_vapaa2 = new DataColumn("tausta_vapaa2", System.Type.GetType("System.Int32"));
        DataColumn tausta_vapaa3 = new DataColumn("tausta_vapaa3", System.Type.GetType("System.Int32"));

        // Tekstit:
        DataColumn teksti_varaus = new DataColumn("teksti_varaus", System.Type.GetType("System.Int32"));
        // The teksti_ colors mirror the tausta_ set, except that there is no teksti_ column for
        // kiinni, tausta, tyhja or reunat; those four exist only as backgrounds.
        DataColumn teksti_nettivaraus = new DataColumn("teksti_nettivaraus", System.Type.GetType("System.Int32"));
        DataColumn teksti_ei_saapunut = new DataColumn("teksti_ei_saapunut", System.Type.GetType("System.Int32"));
        DataColumn teksti_tauko = new DataColumn("teksti_tauko", System.Type.GetType("System.Int32"));
        DataColumn teksti_ruokatauko = new DataColumn("teksti_ruokatauko", System.Type.GetType("System.Int32"));
        DataColumn teksti_poissaolo = new DataColumn("teksti_poissaolo", System.Type.GetType("System.Int32"));
        DataColumn teksti_tyoryhma = new DataColumn("teksti_tyoryhma", System.Type.GetType("System.Int32"));
        DataColumn teksti_valinta = new DataColumn("teksti_valinta", System.Type.GetType("System.Int32"));
        DataColumn teksti_lasku = new DataColumn("teksti_lasku", System.Type.GetType("System.Int32"));
        DataColumn teksti_maksettu = new DataColumn("teksti_maksettu", System.Type.GetType("System.Int32"));
        DataColumn teksti_muokattava1 = new DataColumn("teksti_muokattava1", System.Type.GetType("System.Int32"));
        DataColumn teksti_muokattava2 = new DataColumn("teksti_muokattava2", System.Type.GetType("System.Int32"));
        DataColumn teksti_kaynti = new DataColumn("teksti_kaynti", System.Type.GetType("System.Int32"));
        DataColumn teksti_vapaa1 = new DataColumn("teksti_vapaa1", System.Type.GetType("System.Int32"));
        DataColumn teksti_vapaa2 = new DataColumn("teksti_vapaa2", System.Type.GetType("System.Int32"));
        DataColumn teksti_vapaa3 = new DataColumn("teksti_vapaa3", System.Type.GetType("System.Int32"));

        // Vapaat värit
        DataColumn vapaa1_on = new DataColumn("vapaa1_on", System.Type.GetType("System.String"));
        // Each of the three vapaa slots has two text columns, _on and _ei, plus a _kaytossa flag
        // declared below. Save and Load handle all nine as independent strings and flags.
        DataColumn vapaa2_on = new DataColumn("vapaa2_on", System.Type.GetType("System.String"));
        DataColumn vapaa3_on = new DataColumn("vapaa3_on", System.Type.GetType("System.String"));

        DataColumn vapaa1_ei = new DataColumn("vapaa1_ei", System.Type.GetType("System.String"));
        DataColumn vapaa2_ei = new DataColumn("vapaa2_ei", System.Type.GetType("System.String"));
        DataColumn vapaa3_ei = new DataColumn("vapaa3_ei", System.Type.GetType("System.String"));

        DataColumn vapaa1_kaytossa = new DataColumn("vapaa1_kaytossa", System.Type.GetType("System.Boolean"));
        DataColumn vapaa2_kaytossa = new DataColumn("vapaa2_kaytossa", System.Type.GetType("System.Boolean"));
        DataColumn vapaa3_kaytossa = new DataColumn("vapaa3_kaytossa", System.Type.GetType("System.Boolean"));

        // pankki_kaytossa is an Int32 that KaytossaOlevanPankinURL uses as an index into Pankit,
        // so the number saved here is later used as an array position.
        DataColumn pankki_kaytossa = new DataColumn("pankki_kaytossa", System.Type.GetType("System.Int32"));
        DataColumn pankki_client_cert_serial = new DataColumn("pankki_client_cert_serial", System.Type.GetType("System.String"));
        DataColumn pankki_server_cert_serial = new DataColumn("pankki_server_cert_serial", System.Type.GetType("System.String"));
        DataColumn pankki_asiakasnumero = new DataColumn("pankki_asiakasnumero", System.Type.GetType("System.String"));
        DataColumn pankki_aineistoryhma = new DataColumn("pankki_aineistoryhma", System.Type.GetType("System.String"));
        DataColumn pankki_portti = new DataColumn("pankki_portti", System.Type.GetType("System.Int32"));
        DataColumn pankki_debug = new DataColumn("pankki_debug", System.Type.GetType("System.Boolean"));

        DataColumn voimassaolo = new DataColumn("voimassaolo", System.Type.GetType("System.Int32"));
        // omavastuu and korvausprosentti use Decimal columns that match their decimal fields.
        // Values such as 13.46 and 0.75 therefore round-trip without the binary rounding a float
        // or double column could add.
        DataColumn omavastuu = new DataColumn("omavastuu", System.Type.GetType("System.Decimal"));
        DataColumn korvausprosentti = new DataColumn("korvausprosentti", System.Type.GetType("System.Decimal"));

        //////////////////////
        // Sarakkeiden määrittäminen
        //////////////////////
        asetukset.Columns.Add(serveri);
        // Columns.Add attaches each column to this table, and adding a second column with a name
        // already in use throws DuplicateNameException, so every setting name must be unique. The
        // order of these calls is the column order of the table.
        asetukset.Columns.Add(kanta);
        asetukset.Columns.Add(tunnus);
        asetukset.Columns.Add(salasana);
        asetukset.Columns.Add(k_tunnus);
        asetukset.Columns.Add(k_salasana);
        asetukset.Columns.Add(suojaustaso);
        asetukset.Columns.Add(varausyksikko);
        asetukset.Columns.Add(pikavaraus);
        asetukset.Columns.Add(vaaka);
        asetukset.Columns.Add(viikkonakyma);
        asetukset.Columns.Add(kieli);
        asetukset.Columns.Add(solunleveys);
        asetukset.Columns.Add(paivitykset);
        asetukset.Columns.Add(tuote_alv);
        asetukset.Columns.Add(palvelu_alv);
        // varausfontti is added as an ordinary String column. Nothing marks it as a font, so Load
        // itself has to parse it with the Font converter.
        asetukset.Columns.Add(varausfontti);
        asetukset.Columns.Add(korosta_nykyhetki);
        asetukset.Columns.Add(salli_tyoryhmaton_varaus);
        asetukset.Columns.Add(tietokanta_saie);
        asetukset.Columns.Add(tietokanta_saie_viive);
        asetukset.Columns.Add(nimien_naytto);
        asetukset.Columns.Add(nimien_haku);
        asetukset.Columns.Add(nayta_varauksen_lisatiedot);
		asetukset.Columns.Add(nayta_muokattava1);
		asetukset.Columns.Add(nayta_muokattava2);
		asetukset.Columns.Add(muokattava1);
		asetukset.Columns.Add(muokattava2);
        asetukset.Columns.Add(poissaolot_paivanakymassa);
		asetukset.Columns.Add(nayta_htunnus);
		asetukset.Columns.Add(tyovuorolistojen_kesto);
		// The Double column for viivastyskorko is added here; the float field assigned to it in
		// the row section is converted to double by the column.
		asetukset.Columns.Add(viivastyskorko);
		asetukset.Columns.Add(varita_varaus_valikko);
		asetukset.Columns.Add(varausnakyman_paivitys);
		asetukset.Columns.Add(varausnakyman_paivitys_viive);
		asetukset.Columns.Add(tyontekijoiden_jarjestys);
		asetukset.Columns.Add(nayta_tekijan_tyoryhma);
		asetukset.Columns.Add(salli_pikavuorot);
		asetukset.Columns.Add(solunkorkeus);
		asetukset.Columns.Add(nopeuta_vnakyman_varitysta);
		asetukset.Columns.Add(poistettu_kaksi_suluissa);
		asetukset.Columns.Add(poistettu_sulut_vnakyma);
		asetukset.Columns.Add(muokkaa_rivin_korkeutta_vaakanakymassa);
		asetukset.Columns.Add(palvelut_pikavarauksessa);

		asetukset.Columns.Add(pikaviestin);
		asetukset.Columns.Add(muistio);
		asetukset.Columns.Add(viestin_viive);
		asetukset.Columns.Add(viestin_nimi);
		asetukset.Columns.Add(nayta_pikaviestit);
		asetukset.Columns.Add(sulje_hakulomake_varausta_avattaessa);
		asetukset.Columns.Add(nayta_ikonipalkki);
		asetukset.Columns.Add(sulje_hakulomake_asiakasta_avattaessa);
        asetukset.Columns.Add(piilota_tekija_toissa);
        asetukset.Columns.Add(laskun_maksuaika);
        asetukset.Columns.Add(varausnakyma_poistetut);
        asetukset.Columns.Add(asiakaslomake_uusi_nakyma);
        asetukset.Columns.Add(nayta_laskulla_0alv);
        asetukset.Columns.Add(laskun_teksti_0alv);
        asetukset.Columns.Add(nayta_solujen_lisavarit);
        asetukset.Columns.Add(tarkasta_admin_oikeudet);
        asetukset.Columns.Add(nayta_taukojen_lisatiedot);
        asetukset.Columns.Add(sulje_asiakaskortit_uutta_avattaessa);
        asetukset.Columns.Add(asiakaskortin_muutokset_varauslomakkeelta);
        asetukset.Columns.Add(salli_ajanvaraus_kaksoisklikkauksella);
        // etahallinta_yhteys and etahallinta_portti are added side by side; the flag and the port
        // are saved and loaded independently of each other.
        asetukset.Columns.Add(etahallinta_yhteys);
        asetukset.Columns.Add(etahallinta_portti);
        asetukset.Columns.Add(laskun_tulostuksen_fonttikoko);
        asetukset.Columns.Add(nayta_help_painike);
        asetukset.Columns.Add(update_hae_beta_versiot);
        asetukset.Columns.Add(maksuhuomautus_viesti);

        // The mail columns are added in the order they were declared, but as with every group,
        // only the name links a column to its field.
        asetukset.Columns.Add(mail_palvelin);
        asetukset.Columns.Add(mail_portti);
        asetukset.Columns.Add(mail_kayttaja);
        asetukset.Columns.Add(mail_salasana);
        asetukset.Columns.Add(mail_lahettaja);
        asetukset.Columns.Add(mail_hakemisto);

        // Five Boolean form columns. Load reads them back by name, in its own order.
        asetukset.Columns.Add(lomake_palvelut_kehittynyt);
        asetukset.Columns.Add(lomake_asiakashaku_kehittynyt);
        asetukset.Columns.Add(lomake_varaushaku_kehittynyt);
        asetukset.Columns.Add(lomake_tilastot_kehittynyt);
        asetukset.Columns.Add(lomake_kayntihaku_kehittynyt);

        // Access-right flags follow: 23 columns, from turv_muutokset_ajanvaraus to
        // turv_tyontekijan_katselu_asiakaskortisto.
        asetukset.Columns.Add(turv_muutokset_ajanvaraus);
        asetukset.Columns.Add(turv_muutokset_asetukset);
        asetukset.Columns.Add(turv_muutokset_asiakaskortisto);
        asetukset.Columns.Add(turv_muutokset_laskutus);
        asetukset.Columns.Add(turv_poista_tekija);
        asetukset.Columns.Add(turv_poista_toimipiste);
        asetukset.Columns.Add(turv_kryptaa_tietokanta);
        asetukset.Columns.Add(turv_tyovuorot);
        asetukset.Columns.Add(turv_tyovuorot_lom);
        asetukset.Columns.Add(turv_asiakas_valilehdet);
        asetukset.Columns.Add(turv_tyontekijan_kirjautuminen);
        asetukset.Columns.Add(turv_katselu_ajanvaraus);
        asetukset.Columns.Add(turv_katselu_asiakaskortisto);
        asetukset.Columns.Add(turv_tyontekijan_muutokset_ajanvaraus);
        asetukset.Columns.Add(turv_tyontekijan_muutokset_asiakaskortisto);
        asetukset.Columns.Add(turv_tyontekijan_muutokset_laskutus);
        asetukset.Columns.Add(turv_tyontekijan_poista_tekija);
        asetukset.Columns.Add(turv_tyontekijan_poista_toimipiste);
        asetukset.Columns.Add(turv_tyontekijan_tyovuorot);
        asetukset.Columns.Add(turv_tyontekijan_tyovuorot_lom);
        asetukset.Columns.Add(turv_tyontekijan_asiakas_valilehdet);
        asetukset.Columns.Add(turv_tyontekijan_katselu_ajanvaraus);
        asetukset.Columns.Add(turv_tyontekijan_katselu_asiakaskortisto);

        // Company text columns, nine in all.
        asetukset.Columns.Add(yrityksen_nimi);
        asetukset.Columns.Add(yrityksen_osoite);
        asetukset.Columns.Add(yrityksen_pnumero);
        asetukset.Columns.Add(yrityksen_ppaikka);
        asetukset.Columns.Add(yrityksen_puhelin);
        asetukset.Columns.Add(yrityksen_fax);
        asetukset.Columns.Add(yrityksen_www);
        asetukset.Columns.Add(yrityksen_email);
        asetukset.Columns.Add(yrityksen_ytunnus);

        // The account columns are grouped by kind rather than by account: all four banks, then all
        // four numbers, then all four bic values.
        asetukset.Columns.Add(tili1_pankki);
        asetukset.Columns.Add(tili2_pankki);
        asetukset.Columns.Add(tili3_pankki);
        asetukset.Columns.Add(tili4_pankki);

        asetukset.Columns.Add(tili1_numero);
        asetukset.Columns.Add(tili2_numero);
        asetukset.Columns.Add(tili3_numero);
        asetukset.Columns.Add(tili4_numero);

        asetukset.Columns.Add(tili1_bic);
        asetukset.Columns.Add(tili2_bic);
        asetukset.Columns.Add(tili3_bic);
        asetukset.Columns.Add(tili4_bic);


        // Värit
        asetukset.Columns.Add(tausta_varaus);
        // Together with tausta_varaus just above, these are the twenty background columns; each
        // holds a ToArgb integer.
        asetukset.Columns.Add(tausta_nettivaraus);
        asetukset.Columns.Add(tausta_ei_saapunut);
        asetukset.Columns.Add(tausta_tauko);
        asetukset.Columns.Add(tausta_ruokatauko);
        asetukset.Columns.Add(tausta_poissaolo);
        asetukset.Columns.Add(tausta_tyoryhma);
        asetukset.Columns.Add(tausta_kiinni);
        asetukset.Columns.Add(tausta_tausta);
        asetukset.Columns.Add(tausta_tyhja);
        asetukset.Columns.Add(tausta_valinta);
        asetukset.Columns.Add(tausta_reunat);
        asetukset.Columns.Add(tausta_lasku);
        asetukset.Columns.Add(tausta_maksettu);
        asetukset.Columns.Add(tausta_muokattava1);
        asetukset.Columns.Add(tausta_muokattava2);
        asetukset.Columns.Add(tausta_kaynti);
        asetukset.Columns.Add(tausta_vapaa1);
        asetukset.Columns.Add(tausta_vapaa2);
        asetukset.Columns.Add(tausta_vapaa3);

        // Sixteen text color columns, each also holding a ToArgb integer.
        asetukset.Columns.Add(teksti_varaus);
        asetukset.Columns.Add(teksti_nettivaraus);
        asetukset.Columns.Add(teksti_ei_saapunut);
        asetukset.Columns.Add(teksti_tauko);
        asetukset.Columns.Add(teksti_ruokatauko);
        asetukset.Columns.Add(teksti_poissaolo);
        asetukset.Columns.Add(teksti_tyoryhma);
        asetukset.Columns.Add(teksti_valinta);
        asetukset.Columns.Add(teksti_lasku);
        asetukset.Columns.Add(teksti_maksettu);
        asetukset.Columns.Add(teksti_muokattava1);
        asetukset.Columns.Add(teksti_muokattava2);
        asetukset.Columns.Add(teksti_kaynti);
        asetukset.Columns.Add(teksti_vapaa1);
        asetukset.Columns.Add(teksti_vapaa2);
        asetukset.Columns.Add(teksti_vapaa3);

        // The vapaa texts come before their _kaytossa flags here, although Load reads the flags
        // first; order plays no part in either direction.
        asetukset.Columns.Add(vapaa1_on);
        asetukset.Columns.Add(vapaa2_on);
        asetukset.Columns.Add(vapaa3_on);

        asetukset.Columns.Add(vapaa1_ei);
        asetukset.Columns.Add(vapaa2_ei);
        asetukset.Columns.Add(vapaa3_ei);

        asetukset.Columns.Add(vapaa1_kaytossa);
        asetukset.Columns.Add(vapaa2_kaytossa);
        asetukset.Columns.Add(vapaa3_kaytossa);

        // Bank columns. pankki_kaytossa is the only one this class uses as an index; the others
        // are stored strings and numbers.
        asetukset.Columns.Add(pankki_kaytossa);
        asetukset.Columns.Add(pankki_client_cert_serial);
        asetukset.Columns.Add(pankki_server_cert_serial);
        asetukset.Columns.Add(pankki_asiakasnumero);
        asetukset.Columns.Add(pankki_aineistoryhma);
        asetukset.Columns.Add(pankki_portti);
        asetukset.Columns.Add(pankki_debug);


        // voimassaolo, omavastuu and korvausprosentti are the last three columns added, so they
        // end the column list of every saved row.
        asetukset.Columns.Add(voimassaolo);
        asetukset.Columns.Add(omavastuu);
        asetukset.Columns.Add(korvausprosentti);

        /////////////////////////////
        // Rivin arvot
        /////////////////////////////
        DataRow asetus_rivi = asetukset.NewRow();

        // The fields are read through the Settings. prefix because the local DataColumn variables
        // above share their names and hide them. Without the prefix, these names would mean the
        // columns, not the settings.
        asetus_rivi["serveri"] = Settings.serveri;
        asetus_rivi["kanta"] = Settings.kanta;
        asetus_rivi["tunnus"] = Settings.tunnus;
        asetus_rivi["salasana"] = Settings.salasana;
        asetus_rivi["k_tunnus"] = Settings.k_tunnus;
        asetus_rivi["k_salasana"] = Settings.k_salasana;
        // suojaustaso is an int, so it goes into its Int32 column unchanged.
        asetus_rivi["suojaustaso"] = Settings.suojaustaso;
        asetus_rivi["varausyksikko"] = Settings.varausyksikko;
        asetus_rivi["pikavaraus"] = Settings.pikavaraus;
        // The field vaaka goes into the column named vaakataso, the key that Load reads back.
        asetus_rivi["vaakataso"] = Settings.vaaka;
        asetus_rivi["viikkonakyma"] = Settings.viikkonakyma;
        // kieli is saved here, and it is the value Load later passes to
        // Translator.CurrentLanguage.
        asetus_rivi["kieli"] = Settings.kieli;
        asetus_rivi["solunleveys"] = Settings.solunleveys;
        asetus_rivi["paivitykset"] = Settings.paivitykset;
        asetus_rivi["tuote_alv"] = Settings.tuote_alv;
        asetus_rivi["palvelu_alv"] = Settings.palvelu_alv;

        {
            // The inner braces only keep converter's scope to this one assignment. Load parses the
            // resulting text with the same kind of converter.
            System.ComponentModel.TypeConverter converter =
                System.ComponentModel.TypeDescriptor.GetConverter(typeof(System.Drawing.Font));

            // ConvertToString renders the font as text, with its family and size, formatting
            // numbers with the current culture. Load depends on reading it back under the same
            // culture.
            asetus_rivi["varausfontti"] = converter.ConvertToString(Settings.varausfontti);
        }



        // From here to the end, each assignment copies one field. The assignments need not follow
        // the order of the Columns.Add calls, because the indexer finds each column by name.
        asetus_rivi["korosta_nykyhetki"] = Settings.korosta_nykyhetki;
        asetus_rivi["salli_tyoryhmaton_varaus"] = Settings.salli_tyoryhmaton_varaus;
        asetus_rivi["tietokanta_saie"] = Settings.tietokanta_saie;
        asetus_rivi["tietokanta_saie_viive"] = Settings.tietokanta_saie_viive;
        // nimien_naytto and nimien_haku are ints with default 0, written unchanged into their
        // Int32 columns.
        asetus_rivi["nimien_naytto"] = Settings.nimien_naytto;
        asetus_rivi["nimien_haku"] = Settings.nimien_haku;
        asetus_rivi["nayta_varauksen_lisatiedot"] = Settings.nayta_varauksen_lisatiedot;
        asetus_rivi["nayta_htunnus"] = Settings.nayta_htunnus;
		asetus_rivi["tyovuorolistojen_kesto"] = Settings.tyovuorolistojen_kesto;
		// The float is boxed and stored in a Double column, which converts it; the worked values
		// at the column definition apply here.
		asetus_rivi["viivastyskorko"] = Settings.viivastyskorko;
		asetus_rivi["varausnakyman_paivitys"] = Settings.varausnakyman_paivitys;
		asetus_rivi["varausnakyman_paivitys_viive"] = Settings.varausnakyman_paivitys_viive;
		asetus_rivi["tyontekijoiden_jarjestys"] = Settings.tyontekijoiden_jarjestys;
		asetus_rivi["nayta_tekijan_tyoryhma"] = Settings.nayta_tekijan_tyoryhma;
		asetus_rivi["salli_pikavuorot"] = Settings.salli_pikavuorot;
		asetus_rivi["solunkorkeus"] = Settings.solunkorkeus;
		asetus_rivi["nopeuta_vnakyman_varitysta"] = Settings.nopeuta_vnakyman_varitysta;
		asetus_rivi["poistettu_kaksi_suluissa"] = Settings.poistettu_kaksi_suluissa;
		asetus_rivi["poistettu_sulut_vnakyma"] = Settings.poistettu_sulut_vnakyma;
		asetus_rivi["muokkaa_rivin_korkeutta_vaakanakymassa"] = Settings.muokkaa_rivin_korkeutta_vaakanakymassa;
		asetus_rivi["palvelut_pikavarauksessa"] = Settings.palvelut_pikavarauksessa;

		asetus_rivi["pikaviestin"] = Settings.pikaviestin;
		asetus_rivi["muistio"] = Settings.muistio;
		// viestin_nimi and viestin_viive are assigned in the reverse of their column order. That
		// does no harm, since every lookup is by name.
		asetus_rivi["viestin_nimi"] = Settings.viestin_nimi;
		asetus_rivi["viestin_viive"] = Settings.viestin_viive;
		asetus_rivi["nayta_pikaviestit"] = Settings.nayta_pikaviestit;
		asetus_rivi["sulje_hakulomake_varausta_avattaessa"] = Settings.sulje_hakulomake_varausta_avattaessa;
		asetus_rivi["nayta_ikonipalkki"] = Settings.nayta_ikonipalkki;
		asetus_rivi["sulje_hakulomake_asiakasta_avattaessa"] = Settings.sulje_hakulomake_asiakasta_avattaessa;
        asetus_rivi["piilota_tekija_toissa"] = Settings.piilota_tekija_toissa;
        // laskun_maksuaika is written as it stands, with the default 14 if nothing changed it.
        asetus_rivi["laskun_maksuaika"] = Settings.laskun_maksuaika;
        asetus_rivi["varausnakyma_poistetut"] = Settings.varausnakyma_poistetut;
        // This writes whatever asiakaslomake_uusi_nakyma holds now, including a true forced by
        // lisenssistaRiippuvatOletusarvot, so a forced value ends up in the file.
        asetus_rivi["asiakaslomake_uusi_nakyma"] = Settings.asiakaslomake_uusi_nakyma;
        asetus_rivi["varita_varaus_valikko"] = Settings.varita_varaus_valikko;
        asetus_rivi["nayta_laskulla_0alv"] = Settings.nayta_laskulla_0alv;
        asetus_rivi["laskun_teksti_0alv"] = Settings.laskun_teksti_0alv;
        asetus_rivi["nayta_solujen_lisavarit"] = Settings.nayta_solujen_lisavarit;
        asetus_rivi["tarkasta_admin_oikeudet"] = Settings.tarkasta_admin_oikeudet;
        asetus_rivi["nayta_taukojen_lisatiedot"] = Settings.nayta_taukojen_lisatiedot;
        asetus_rivi["sulje_asiakaskortit_uutta_avattaessa"] = Settings.sulje_asiakaskortit_uutta_avattaessa;
        asetus_rivi["asiakaskortin_muutokset_varauslomakkeelta"] = Settings.asiakaskortin_muutokset_varauslomakkeelta;
        asetus_rivi["salli_ajanvaraus_kaksoisklikkauksella"] = Settings.salli_ajanvaraus_kaksoisklikkauksella;
        asetus_rivi["etahallinta_yhteys"] = Settings.etahallinta_yhteys;
        // etahallinta_portti is written as any int; nothing here keeps it within the range ports
        // can take.
        asetus_rivi["etahallinta_portti"] = Settings.etahallinta_portti;
        asetus_rivi["laskun_tulostuksen_fonttikoko"] = Settings.laskun_tulostuksen_fonttikoko;
        asetus_rivi["nayta_help_painike"] = Settings.nayta_help_painike;
        asetus_rivi["update_hae_beta_versiot"] = Settings.update_hae_beta_versiot;
        asetus_rivi["maksuhuomautus_viesti"] = Settings.maksuhuomautus_viesti;

        asetus_rivi["mail_palvelin"] = Settings.mail_palvelin;
        asetus_rivi["mail_portti"] = Settings.mail_portti;
        asetus_rivi["mail_kayttaja"] = Settings.mail_kayttaja;
        asetus_rivi["mail_salasana"] = Settings.mail_salasana;
        asetus_rivi["mail_lahettaja"] = Settings.mail_lahettaja;
        asetus_rivi["mail_hakemisto"] = Settings.mail_hakemisto;

        // nayta_muokattava1 through poissaolot_paivanakymassa are assigned here, although their
        // columns were added much earlier. A column with no assignment would keep the DBNull that
        // NewRow puts in every cell.
        asetus_rivi["nayta_muokattava1"] = Settings.nayta_muokattava1;
        asetus_rivi["nayta_muokattava2"] = Settings.nayta_muokattava2;
        asetus_rivi["muokattava1"] = Settings.muokattava1;
        asetus_rivi["muokattava2"] = Settings.muokattava2;
        asetus_rivi["poissaolot_paivanakymassa"] = Settings.poissaolot_paivanakymassa;

        // The five form flags are copied in the same order they were added.
        asetus_rivi["lomake_palvelut_kehittynyt"] = Settings.lomake_palvelut_kehittynyt;
        asetus_rivi["lomake_asiakashaku_kehittynyt"] = Settings.lomake_asiakashaku_kehittynyt;
        asetus_rivi["lomake_varaushaku_kehittynyt"] = Settings.lomake_varaushaku_kehittynyt;
        asetus_rivi["lomake_tilastot_kehittynyt"] = Settings.lomake_tilastot_kehittynyt;
        asetus_rivi["lomake_kayntihaku_kehittynyt"] = Settings.lomake_kayntihaku_kehittynyt;

        // Access-right flags are copied one to one. Their defaults differ: most general flags
        // start true and every turv_tyontekijan_ flag starts false. The file keeps whatever mix is
        // current.
        asetus_rivi["turv_muutokset_ajanvaraus"] = Settings.turv_muutokset_ajanvaraus;
        asetus_rivi["turv_muutokset_asetukset"] = Settings.turv_muutokset_asetukset;
        asetus_rivi["turv_muutokset_asiakaskortisto"] = Settings.turv_muutokset_asiakaskortisto;
        asetus_rivi["turv_muutokset_laskutus"] = Settings.turv_muutokset_laskutus;
        asetus_rivi["turv_poista_tekija"] = Settings.turv_poista_tekija;
        asetus_rivi["turv_poista_toimipiste"] = Settings.turv_poista_toimipiste;
        asetus_rivi["turv_kryptaa_tietokanta"] = Settings.turv_kryptaa_tietokanta;
        asetus_rivi["turv_tyovuorot"] = Settings.turv_tyovuorot;
        asetus_rivi["turv_tyovuorot_lom"] = Settings.turv_tyovuorot_lom;
        asetus_rivi["turv_asiakas_valilehdet"] = Settings.turv_asiakas_valilehdet;
        asetus_rivi["turv_tyontekijan_kirjautuminen"] = Settings.turv_tyontekijan_kirjautuminen;
        asetus_rivi["turv_katselu_ajanvaraus"] = Settings.turv_katselu_ajanvaraus;
        asetus_rivi["turv_katselu_asiakaskortisto"] = Settings.turv_katselu_asiakaskortisto;
        asetus_rivi["turv_tyontekijan_muutokset_ajanvaraus"] = Settings.turv_tyontekijan_muutokset_ajanvaraus;
        asetus_rivi["turv_tyontekijan_muutokset_asiakaskortisto"] = Settings.turv_tyontekijan_muutokset_asiakaskortisto;
        asetus_rivi["turv_tyontekijan_muutokset_laskutus"] = Settings.turv_tyontekijan_muutokset_laskutus;
        asetus_rivi["turv_tyontekijan_poista_tekija"] = Settings.turv_tyontekijan_poista_tekija;
        asetus_rivi["turv_tyontekijan_poista_toimipiste"] = Settings.turv_tyontekijan_poista_toimipiste;
        asetus_rivi["turv_tyontekijan_tyovuorot"] = Settings.turv_tyontekijan_tyovuorot;
        asetus_rivi["turv_tyontekijan_tyovuorot_lom"] = Settings.turv_tyontekijan_tyovuorot_lom;
        asetus_rivi["turv_tyontekijan_asiakas_valilehdet"] = Settings.turv_tyontekijan_asiakas_valilehdet;
        asetus_rivi["turv_tyontekijan_katselu_ajanvaraus"] = Settings.turv_tyontekijan_katselu_ajanvaraus;
        asetus_rivi["turv_tyontekijan_katselu_asiakaskortisto"] = Settings.turv_tyontekijan_katselu_asiakaskortisto;

        // Company strings are copied as they are. On the way back, Convert.ToString turns a DBNull
        // cell into an empty string.
        asetus_rivi["yrityksen_nimi"] = Settings.yrityksen_nimi;
        asetus_rivi["yrityksen_osoite"] = Settings.yrityksen_osoite;
        asetus_rivi["yrityksen_pnumero"] = Settings.yrityksen_pnumero;
        asetus_rivi["yrityksen_ppaikka"] = Settings.yrityksen_ppaikka;
        asetus_rivi["yrityksen_puhelin"] = Settings.yrityksen_puhelin;
        asetus_rivi["yrityksen_fax"] = Settings.yrityksen_fax;
        asetus_rivi["yrityksen_www"] = Settings.yrityksen_www;
        asetus_rivi["yrityksen_email"] = Settings.yrityksen_email;
        asetus_rivi["yrityksen_ytunnus"] = Settings.yrityksen_ytunnus;

        // All four bank names come first, then the numbers and bic codes below, matching how the
        // columns are grouped.
        asetus_rivi["tili1_pankki"] = Settings.tili1_pankki;
        asetus_rivi["tili2_pankki"] = Settings.tili2_pankki;
        asetus_rivi["tili3_pankki"] = Settings.tili3_pankki;
        asetus_rivi["tili4_pankki"] = Settings.tili4_pankki;

        asetus_rivi["tili1_numero"] = Settings.tili1_numero;
        asetus_rivi["tili2_numero"] = Settings.tili2_numero;
        asetus_rivi["tili3_numero"] = Settings.tili3_numero;
        asetus_rivi["tili4_numero"] = Settings.tili4_numero;

        asetus_rivi["tili1_bic"] = Settings.tili1_bic;
        asetus_rivi["tili2_bic"] = Settings.tili2_bic;
        asetus_rivi["tili3_bic"] = Settings.tili3_bic;
        asetus_rivi["tili4_bic"] = Settings.tili4_bic;

        // Värit
        asetus_rivi["tausta_varaus"] = Settings.tausta_varaus.ToArgb();
        // ToArgb packs alpha, red, green and blue into one int; Color.White gives 0xFFFFFFFF,
        // which as an Int32 is -1. A named or system color loses its identity here, so after Save
        // and Load it becomes a plain ARGB value.
        asetus_rivi["tausta_nettivaraus"] = Settings.tausta_nettivaraus.ToArgb();
        asetus_rivi["tausta_ei_saapunut"] = Settings.tausta_ei_saapunut.ToArgb();
        asetus_rivi["tausta_tauko"] = Settings.tausta_tauko.ToArgb();
        asetus_rivi["tausta_ruokatauko"] = Settings.tausta_ruokatauko.ToArgb();
        asetus_rivi["tausta_poissaolo"] = Settings.tausta_poissaolo.ToArgb();
        asetus_rivi["tausta_tyoryhma"] = Settings.tausta_tyoryhma.ToArgb();
        asetus_rivi["tausta_kiinni"] = Settings.tausta_kiinni.ToArgb();
        asetus_rivi["tausta_tausta"] = Settings.tausta_tausta.ToArgb();
        asetus_rivi["tausta_tyhja"] = Settings.tausta_tyhja.ToArgb();
        asetus_rivi["tausta_valinta"] = Settings.tausta_valinta.ToArgb();
        asetus_rivi["tausta_reunat"] = Settings.tausta_reunat.ToArgb();
        asetus_rivi["tausta_lasku"] = Settings.tausta_lasku.ToArgb();
        asetus_rivi["tausta_maksettu"] = Settings.tausta_maksettu.ToArgb();
        asetus_rivi["tausta_muokattava1"] = Settings.tausta_muokattava1.ToArgb();
        asetus_rivi["tausta_muokattava2"] = Settings.tausta_muokattava2.ToArgb();
        asetus_rivi["tausta_kaynti"] = Settings.tausta_kaynti.ToArgb();
        asetus_rivi["tausta_vapaa1"] = Settings.tausta_vapaa1.ToArgb();
        asetus_rivi["tausta_vapaa2"] = Settings.tausta_vapaa2.ToArgb();
        asetus_rivi["tausta_vapaa3"] = Settings.tausta_vapaa3.ToArgb();

        // Text colors use the same packing: Color.Black becomes 0xFF000000, stored as -16777216.
        asetus_rivi["teksti_varaus"] = Settings.teksti_varaus.ToArgb();
        asetus_rivi["teksti_nettivaraus"] = Settings.teksti_nettivaraus.ToArgb();
        asetus_rivi["teksti_ei_saapunut"] = Settings.teksti_ei_saapunut.ToArgb();
        asetus_rivi["teksti_tauko"] = Settings.teksti_tauko.ToArgb();
        asetus_rivi["teksti_ruokatauko"] = Settings.teksti_ruokatauko.ToArgb();
        asetus_rivi["teksti_poissaolo"] = Settings.teksti_poissaolo.ToArgb();
        asetus_rivi["teksti_tyoryhma"] = Settings.teksti_tyoryhma.ToArgb();
        asetus_rivi["teksti_valinta"] = Settings.teksti_valinta.ToArgb();
        asetus_rivi["teksti_lasku"] = Settings.teksti_lasku.ToArgb();
        asetus_rivi["teksti_maksettu"] = Settings.teksti_maksettu.ToArgb();
        asetus_rivi["teksti_muokattava1"] = Settings.teksti_muokattava1.ToArgb();
        asetus_rivi["teksti_muokattava2"] = Settings.teksti_muokattava2.ToArgb();
        asetus_rivi["teksti_kaynti"] = Settings.teksti_kaynti.ToArgb();
        asetus_rivi["teksti_vapaa1"] = Settings.teksti_vapaa1.ToArgb();
        asetus_rivi["teksti_vapaa2"] = Settings.teksti_vapaa2.ToArgb();
        asetus_rivi["teksti_vapaa3"] = Settings.teksti_vapaa3.ToArgb();

        // The vapaa texts are written as plain strings, whatever the _kaytossa flags further down
        // hold.
        asetus_rivi["vapaa1_on"] = Settings.vapaa1_on;
        asetus_rivi["vapaa2_on"] = Settings.vapaa2_on;
        asetus_rivi["vapaa3_on"] = Settings.vapaa3_on;

        asetus_rivi["vapaa1_ei"] = Settings.vapaa1_ei;
        asetus_rivi["vapaa2_ei"] = Settings.vapaa2_ei;
        asetus_rivi["vapaa3_ei"] = Settings.vapaa3_ei;

        asetus_rivi["vapaa1_kaytossa"] = Settings.vapaa1_kaytossa;
        asetus_rivi["vapaa2_kaytossa"] = Settings.vapaa2_kaytossa;
        asetus_rivi["vapaa3_kaytossa"] = Settings.vapaa3_kaytossa;

        // pankki_kaytossa is saved as it stands. A value that is not a valid Pankit index is still
        // written and loaded, and it matters only when KaytossaOlevanPankinURL is read.
        asetus_rivi["pankki_kaytossa"] = Settings.pankki_kaytossa;
        asetus_rivi["pankki_client_cert_serial"] = Settings.pankki_client_cert_serial;
        asetus_rivi["pankki_server_cert_serial"] = Settings.pankki_server_cert_serial;
        asetus_rivi["pankki_asiakasnumero"] = Settings.pankki_asiakasnumero;
        asetus_rivi["pankki_aineistoryhma"] = Settings.pankki_aineistoryhma;
        asetus_rivi["pankki_portti"] = Settings.pankki_portti;
        asetus_rivi["pankki_debug"] = Settings.pankki_debug;

        // The decimal fields go into Decimal columns unchanged.
        asetus_rivi["voimassaolo"] = Settings.voimassaolo;
        asetus_rivi["omavastuu"] = Settings.omavastuu;
        asetus_rivi["korvausprosentti"] = Settings.korvausprosentti;

        // NewRow only creates a row shaped like the table; Rows.Add makes it part of the table.
        // The table then holds exactly this one row, which Load reads as Rows[0].
        asetukset.Rows.Add(asetus_rivi);

        // The caller, Save, puts this table into a new DataSet; the class keeps no reference to
        // it.
        return asetukset;
    }

    #region muuttajat

    /// <summary>
    /// The properties in this region wrap the fields below. Assigning one changes the shared value
    /// for the whole process at once but does not touch the file; only Save writes it.
    /// </summary>
    public static string Viestin_nimi { get { return viestin_nimi; } set { viestin_nimi = value; } }
    public static int Viestin_viive { get { return viestin_viive; } set { viestin_viive = value; } }
    public static bool Pikaviestin { get { return pikaviestin; } set { pikaviestin = value; } }
    public static bool Muistio { get { return muistio; } set { muistio = value; } }
    public static bool Nayta_pikaviestit { get { return nayta_pikaviestit; } set { nayta_pikaviestit = value; } }
    public static bool Sulje_hakulomake_varausta_avattaessa { get { return sulje_hakulomake_varausta_avattaessa; } set { sulje_hakulomake_varausta_avattaessa = value; } }
    public static bool Sulje_hakulomake_asiakasta_avattaessa { get { return sulje_hakulomake_asiakasta_avattaessa; } set { sulje_hakulomake_asiakasta_avattaessa = value; } }
    public static bool Nayta_ikonipalkki { get { return nayta_ikonipalkki; } set { nayta_ikonipalkki = value; } }
    public static bool Piilota_tekija_toissa { get { return piilota_tekija_toissa; } set { piilota_tekija_toissa = value; } }
    public static bool Varausnakyma_poistetut { get { return varausnakyma_poistetut; } set { varausnakyma_poistetut = value; } }
    public static int Laskun_maksuaika { get { return laskun_maksuaika; } set { laskun_maksuaika = value; } }
    public static bool Asiakaslomake_uusi_nakyma { get { return asiakaslomake_uusi_nakyma; } set { asiakaslomake_uusi_nakyma = value; } }
    public static bool Nayta_laskulla_0alv { get { return nayta_laskulla_0alv; } set { nayta_laskulla_0alv = value; } }
    public static string Laskun_teksti_0alv { get { return laskun_teksti_0alv; } set { laskun_teksti_0alv = value; } }
    public static bool Nayta_solujen_lisavarit { get { return nayta_solujen_lisavarit; } set { nayta_solujen_lisavarit = value; } }
    public static bool Tarkasta_admin_oikeudet { get { return tarkasta_admin_oikeudet; } set { tarkasta_admin_oikeudet = value; } }
    public static bool Nayta_taukojen_lisatiedot { get { return nayta_taukojen_lisatiedot; } set { nayta_taukojen_lisatiedot = value; } }
    public static bool Sulje_asiakaskortit_uutta_avattaessa { get { return sulje_asiakaskortit_uutta_avattaessa; } set { sulje_asiakaskortit_uutta_avattaessa = value; } }
    public static bool Asiakaskortin_muutokset_varauslomakkeelta { get { return asiakaskortin_muutokset_varauslomakkeelta; } set { asiakaskortin_muutokset_varauslomakkeelta = value; } }
    public static bool Salli_ajanvaraus_kaksoisklikkauksella { get { return salli_ajanvaraus_kaksoisklikkauksella; } set { salli_ajanvaraus_kaksoisklikkauksella = value; } }
    public static bool Etahallinta_yhteys { get { return etahallinta_yhteys; } set { etahallinta_yhteys = value; } }
    public static int Etahallinta_portti { get { return etahallinta_portti; } set { etahallinta_portti = value; } }
    public static int Laskun_tulostuksen_fonttikoko { get { return laskun_tulostuksen_fonttikoko; } set { laskun_tulostuksen_fonttikoko = value; } }
    public static bool Nayta_help_painike { get { return nayta_help_painike; } set { nayta_help_painike = value; } }
    public static bool Update_hae_beta_versiot { get { return update_hae_beta_versiot; } set { update_hae_beta_versiot = value; } }
    public static string Maksuhuomautus_viesti { get { return maksuhuomautus_viesti; } set { maksuhuomautus_viesti = value; } }


    /// <summary>
    /// These four feed GetConnectionString directly, and Server and Database also decide what
    /// IsWebBookingDatabase returns.
    /// </summary>
    public static string Server { get { return serveri; } set { serveri = value; } }
    public static string Database { get { return kanta; } set { kanta = value; } }
    public static string UserId { get { return tunnus; } set { tunnus = value; } }
    public static string Password { get { return salasana; } set { salasana = value; } }
    /// <summary>
    /// AltUserId and AltPassword wrap k_tunnus and k_salasana. These start non-empty and are saved
    /// and loaded like the rest, but they take no part in GetConnectionString.
    /// </summary>
    public static string AltUserId { get { return k_tunnus; } set { k_tunnus = value; } }
    public static string AltPassword { get { return k_salasana; } set { k_salasana = value; } }
    /// <summary>
    /// Any int is stored here without checking; nothing in this class compares the value with the
    /// LicenseSeats constants.
    /// </summary>
    public static int SecurityLevel { get { return suojaustaso; } set { suojaustaso = value; } }
    /// <summary>
    /// BookingUnit wraps varausyksikko, default 15; zero or negative values are accepted as given.
    /// </summary>
    public static int BookingUnit { get { return varausyksikko; } set { varausyksikko = value; } }
    /// <summary>
    /// Voimassaolo, Omavastuu and Korvausprosentti are the last three columns in the file, with
    /// defaults of 12, 13.46 and 0.75.
    /// </summary>
    public static int Voimassaolo { get { return voimassaolo; } set { voimassaolo = value; } }
    public static decimal Omavastuu { get { return omavastuu; } set { omavastuu = value; } }
    public static decimal Korvausprosentti { get { return korvausprosentti; } set { korvausprosentti = value; } }
    public static bool QuickBooking { get { return pikavaraus; } set { pikavaraus = value; } }
    public static bool ShowBookingDetails { get { return nayta_varauksen_lisatiedot; } set { nayta_varauksen_lisatiedot = value; } }
    public static bool Palvelut_pikavarauksessa { get { return palvelut_pikavarauksessa; } set { palvelut_pikavarauksessa = value; } }
    public static bool ShowAbsencesInDayView { get { return poissaolot_paivanakymassa; } set { poissaolot_paivanakymassa = value; } }
    public static bool Nopeuta_vnakyman_varitysta { get { return nopeuta_vnakyman_varitysta; } set { nopeuta_vnakyman_varitysta = value; } }
    /// <summary>
    /// Load assigns vaaka directly and so bypasses this setter. Restoring a file therefore never
    /// calls NakymaVaihtuu; only assignments made through LandscapeView do.
    /// </summary>
    public static bool LandscapeView
    {
        get { return vaaka; }
        set
        {
            // The call happens before the field is assigned, so the callee still sees the old
            // orientation. It is skipped when the value is unchanged or AppContext.Instance is null, for
            // example while settings load before that object exists.
            if (vaaka != value && AppContext.Instance != null) AppContext.Instance.NakymaVaihtuu();
            vaaka = value;
        }
    }
    /// <summary>
    /// WeekView and LandscapeView use separate fields, so both can be true at once. Each setter
    /// reacts only to its own change, and changing both means two separate calls.
    /// </summary>
    public static bool WeekView
    {
        get { return viikkonakyma; }
        set
        {
            // Same order as LandscapeView: the call runs while the field still holds the old
            // value, and only when the value really changes and AppContext.Instance is not null.
            if (viikkonakyma != value && AppContext.Instance != null) AppContext.Instance.NakymaVaihtuu();
            viikkonakyma = value;
        }
    }
    /// <summary>
    /// Language changes kieli only. Translator.CurrentLanguage is assigned from kieli at the end of
    /// Load, not by this setter.
    /// </summary>
    public static int Language { get { return kieli; } set { kieli = value; } }
    /// <summary>
    /// CellWidth and CellHeight default to 100 and 22 and accept any int.
    /// </summary>
    public static int CellWidth { get { return solunleveys; } set { solunleveys = value; } }
    public static int CellHeight { get { return solunkorkeus; } set { solunkorkeus = value; } }
    public static bool CheckUpdates { get { return paivitykset; } set { paivitykset = value; } }
    /// <summary>
    /// ProductVat and ServiceVat are ints, so a value with a fractional part cannot be held; both
    /// default to 23.
    /// </summary>
    public static int ProductVat { get { return tuote_alv; } set { tuote_alv = value; } }
    public static int ServiceVat { get { return palvelu_alv; } set { palvelu_alv = value; } }
    public static bool HighlightNow { get { return korosta_nykyhetki; } set { korosta_nykyhetki = value; } }
    public static bool Muokkaa_rivin_korkeutta_vaakanakymassa { get { return muokkaa_rivin_korkeutta_vaakanakymassa; } set { muokkaa_rivin_korkeutta_vaakanakymassa = value; } }
    public static int NameDisplayMode { get { return nimien_naytto; } set { nimien_naytto = value; } }
    public static int NameSearchMode { get { return nimien_haku; } set { nimien_haku = value; } }
    /// <summary>
    /// BookingFont hands every caller the one shared Font instance. A Font's properties cannot be
    /// changed after creation, so a different font means assigning a new Font here.
    /// </summary>
    public static System.Drawing.Font BookingFont { get { return varausfontti; } set { varausfontti = value; } }
    public static bool AllowUngroupedBooking { get { return salli_tyoryhmaton_varaus; } set { salli_tyoryhmaton_varaus = value; } }
    /// <summary>
    /// DatabaseThread and DatabaseThreadDelay store a flag and a number, default false and 30; this
    /// class does nothing else with them.
    /// </summary>
    public static bool DatabaseThread { get { return tietokanta_saie; } set { tietokanta_saie = value; } }
    public static int DatabaseThreadDelay { get { return tietokanta_saie_viive; } set { tietokanta_saie_viive = value; } }
    public static bool ShowHId { get { return nayta_htunnus; } set { nayta_htunnus = value; } }
    public static bool Poistettu_kaksi_suluissa { get { return poistettu_kaksi_suluissa; } set { poistettu_kaksi_suluissa = value; } }
    public static bool Poistettu_sulut_vnakyma { get { return poistettu_sulut_vnakyma; } set { poistettu_sulut_vnakyma = value; } }
    public static int ShiftListDuration { get { return tyovuorolistojen_kesto; } set { tyovuorolistojen_kesto = value; } }
    /// <summary>
    /// LatePaymentRate is a float that is saved as a double and narrowed back on load, as shown at
    /// its column definition.
    /// </summary>
    public static float LatePaymentRate { get { return viivastyskorko; } set { viivastyskorko = value; } }
    public static bool ColorBookingMenu { get { return varita_varaus_valikko; } set { varita_varaus_valikko = value; } }
    public static bool ServicesFormAdvanced { get { return lomake_palvelut_kehittynyt; } set { lomake_palvelut_kehittynyt = value; } }
    public static bool CustomerSearchFormAdvanced { get { return lomake_asiakashaku_kehittynyt; } set { lomake_asiakashaku_kehittynyt = value; } }
    public static bool Lomake_varaushaku_kehittynyt { get { return lomake_varaushaku_kehittynyt; } set { lomake_varaushaku_kehittynyt = value; } }
    public static bool Lomake_tilastot_kehittynyt { get { return lomake_tilastot_kehittynyt; } set { lomake_tilastot_kehittynyt = value; } }
    public static bool Lomake_kayntihaku_kehittynyt { get { return lomake_kayntihaku_kehittynyt; } set { lomake_kayntihaku_kehittynyt = value; } }
    public static bool BookingViewRefresh { get { return varausnakyman_paivitys; } set { varausnakyman_paivitys = value; } }
    /// <summary>
    /// BookingViewRefreshDelay defaults to 60, and like every int setting here it is not
    /// range-checked.
    /// </summary>
    public static int BookingViewRefreshDelay { get { return varausnakyman_paivitys_viive; } set { varausnakyman_paivitys_viive = value; } }
    public static int StaffOrder { get { return tyontekijoiden_jarjestys; } set { tyontekijoiden_jarjestys = value; } }
    public static bool ShowStaffGroup { get { return nayta_tekijan_tyoryhma; } set { nayta_tekijan_tyoryhma = value; } }
    public static bool AllowQuickShifts { get { return salli_pikavuorot; } set { salli_pikavuorot = value; } }

    /// <summary>
    /// Some general turv_ flags have English property names here, while the rest and the
    /// turv_tyontekijan_ flags below keep Finnish property names. All of them are plain wrappers.
    /// </summary>
    public static bool SecurityChangeBooking { get { return turv_muutokset_ajanvaraus; } set { turv_muutokset_ajanvaraus = value; } }
    public static bool SecurityChangeSettings { get { return turv_muutokset_asetukset; } set { turv_muutokset_asetukset = value; } }
    public static bool SecurityChangeCustomerCards { get { return turv_muutokset_asiakaskortisto; } set { turv_muutokset_asiakaskortisto = value; } }
    public static bool SecurityChangeBilling { get { return turv_muutokset_laskutus; } set { turv_muutokset_laskutus = value; } }
    public static bool SecurityDeleteStaff { get { return turv_poista_tekija; } set { turv_poista_tekija = value; } }
    public static bool SecurityDeleteSite { get { return turv_poista_toimipiste; } set { turv_poista_toimipiste = value; } }
    public static bool SecurityEncryptDatabase { get { return turv_kryptaa_tietokanta; } set { turv_kryptaa_tietokanta = value; } }
    public static bool Turv_tyovuorot { get { return turv_tyovuorot; } set { turv_tyovuorot = value; } }
    public static bool Turv_tyovuorot_lom { get { return turv_tyovuorot_lom; } set { turv_tyovuorot_lom = value; } }
    public static bool Turv_asiakas_valilehdet { get { return turv_asiakas_valilehdet; } set { turv_asiakas_valilehdet = value; } }
    public static bool Turv_tyontekijan_kirjautuminen { get { return turv_tyontekijan_kirjautuminen; } set { turv_tyontekijan_kirjautuminen = value; } }
    public static bool Turv_katselu_ajanvaraus { get { return turv_katselu_ajanvaraus; } set { turv_katselu_ajanvaraus = value; } }
    public static bool Turv_katselu_asiakaskortisto { get { return turv_katselu_asiakaskortisto; } set { turv_katselu_asiakaskortisto = value; } }
    public static bool Turv_tyontekijan_muutokset_ajanvaraus { get { return turv_tyontekijan_muutokset_ajanvaraus; } set { turv_tyontekijan_muutokset_ajanvaraus = value; } }
    public static bool Turv_tyontekijan_muutokset_asiakaskortisto { get { return turv_tyontekijan_muutokset_asiakaskortisto; } set { turv_tyontekijan_muutokset_asiakaskortisto = value; } }
    public static bool Turv_tyontekijan_muutokset_laskutus { get { return turv_tyontekijan_muutokset_laskutus; } set { turv_tyontekijan_muutokset_laskutus = value; } }
    public static bool Turv_tyontekijan_poista_tekija { get { return turv_tyontekijan_poista_tekija; } set { turv_tyontekijan_poista_tekija = value; } }
    public static bool Turv_tyontekijan_poista_toimipiste { get { return turv_tyontekijan_poista_toimipiste; } set { turv_tyontekijan_poista_toimipiste = value; } }
    public static bool Turv_tyontekijan_tyovuorot { get { return turv_tyontekijan_tyovuorot; } set { turv_tyontekijan_tyovuorot = value; } }
    public static bool Turv_tyontekijan_tyovuorot_lom { get { return turv_tyontekijan_tyovuorot_lom; } set { turv_tyontekijan_tyovuorot_lom = value; } }
    public static bool Turv_tyontekijan_asiakas_valilehdet { get { return turv_tyontekijan_asiakas_valilehdet; } set { turv_tyontekijan_asiakas_valilehdet = value; } }
    public static bool Turv_tyontekijan_katselu_ajanvaraus { get { return turv_tyontekijan_katselu_ajanvaraus; } set { turv_tyontekijan_katselu_ajanvaraus = value; } }
    public static bool Turv_tyontekijan_katselu_asiakaskortisto { get { return turv_tyontekijan_katselu_asiakaskortisto; } set { turv_tyontekijan_katselu_asiakaskortisto = value; } }
    /// <summary>
    /// ShowEditable1 and ShowEditable2 default to true and false, and Editable1 and Editable2 hold
    /// the matching labels. Flags and labels are stored separately, so a label is kept even while
    /// its flag is off.
    /// </summary>
    public static bool ShowEditable1 { get { return nayta_muokattava1; } set { nayta_muokattava1 = value; } }
    public static bool ShowEditable2 { get { return nayta_muokattava2; } set { nayta_muokattava2 = value; } }
    public static string Editable1 { get { return muokattava1; } set { muokattava1 = value; } }
    public static string Editable2 { get { return muokattava2; } set { muokattava2 = value; } }
    /// <summary>
    /// The company properties are plain string wrappers with no validation.
    /// </summary>
    public static string CompanyName { get { return yrityksen_nimi; } set { yrityksen_nimi = value; } }
    public static string CompanyAddress { get { return yrityksen_osoite; } set { yrityksen_osoite = value; } }
    public static string CompanyPostCode { get { return yrityksen_pnumero; } set { yrityksen_pnumero = value; } }
    public static string CompanyPostPlace { get { return yrityksen_ppaikka; } set { yrityksen_ppaikka = value; } }
    public static string CompanyPhone { get { return yrityksen_puhelin; } set { yrityksen_puhelin = value; } }
    public static string CompanyFax { get { return yrityksen_fax; } set { yrityksen_fax = value; } }
    public static string CompanyWeb { get { return yrityksen_www; } set { yrityksen_www = value; } }
    public static string CompanyEmail { get { return yrityksen_email; } set { yrityksen_email = value; } }
    public static string CompanyBusinessId { get { return yrityksen_ytunnus; } set { yrityksen_ytunnus = value; } }
    /// <summary>
    /// Only the first three accounts have English property names; the fourth account and all bic
    /// values use Tili names. All twelve wrap string fields of the same kind.
    /// </summary>
    public static string Account1Bank { get { return tili1_pankki; } set { tili1_pankki = value; } }
    public static string Account2Bank { get { return tili2_pankki; } set { tili2_pankki = value; } }
    public static string Account3Bank { get { return tili3_pankki; } set { tili3_pankki = value; } }
    public static string Tili4_pankki { get { return tili4_pankki; } set { tili4_pankki = value; } }

    public static string Account1Number { get { return tili1_numero; } set { tili1_numero = value; } }
    public static string Account2Number { get { return tili2_numero; } set { tili2_numero = value; } }
    public static string Account3Number { get { return tili3_numero; } set { tili3_numero = value; } }
    public static string Tili4_numero { get { return tili4_numero; } set { tili4_numero = value; } }

    public static string Tili1_bic { get { return tili1_bic; } set { tili1_bic = value; } }
    public static string Tili2_bic { get { return tili2_bic; } set { tili2_bic = value; } }
    public static string Tili3_bic { get { return tili3_bic; } set { tili3_bic = value; } }
    public static string Tili4_bic { get { return tili4_bic; } set { tili4_bic = value; } }

    /// <summary>
    /// The vapaa texts and flags are plain wrappers; setting a text does not change its _kaytossa
    /// flag.
    /// </summary>
    public static string Vapaa1_on { get { return vapaa1_on; } set { vapaa1_on = value; } }
    public static string Vapaa2_on { get { return vapaa2_on; } set { vapaa2_on = value; } }
    public static string Vapaa3_on { get { return vapaa3_on; } set { vapaa3_on = value; } }

    public static string Vapaa1_ei { get { return vapaa1_ei; } set { vapaa1_ei = value; } }
    public static string Vapaa2_ei { get { return vapaa2_ei; } set { vapaa2_ei = value; } }
    public static string Vapaa3_ei { get { return vapaa3_ei; } set { vapaa3_ei = value; } }

    public static bool Vapaa1_kaytossa { get { return vapaa1_kaytossa; } set { vapaa1_kaytossa = value; } }
    public static bool Vapaa2_kaytossa { get { return vapaa2_kaytossa; } set { vapaa2_kaytossa = value; } }
    public static bool Vapaa3_kaytossa { get { return vapaa3_kaytossa; } set { vapaa3_kaytossa = value; } }


    /// <summary>
    /// The color setters accept any Color, including named and system colors, but Save stores only
    /// the ARGB number, so the name is not kept.
    /// </summary>
    public static Color BookingBackColor { get { return tausta_varaus; } set { tausta_varaus = value; } }
    public static Color WebBookingBackColor { get { return tausta_nettivaraus; } set { tausta_nettivaraus = value; } }
    public static Color BackColorNotArrived { get { return tausta_ei_saapunut; } set { tausta_ei_saapunut = value; } }
    public static Color BackColorBreak { get { return tausta_tauko; } set { tausta_tauko = value; } }
    public static Color BackColorLunchBreak { get { return tausta_ruokatauko; } set { tausta_ruokatauko = value; } }
    public static Color BackColorAbsence { get { return tausta_poissaolo; } set { tausta_poissaolo = value; } }
    public static Color BackColorStaffGroup { get { return tausta_tyoryhma; } set { tausta_tyoryhma = value; } }
    public static Color BackColorClosed { get { return tausta_kiinni; } set { tausta_kiinni = value; } }
    public static Color BackColorBackground { get { return tausta_tausta; } set { tausta_tausta = value; } }
    public static Color BackColorEmpty { get { return tausta_tyhja; } set { tausta_tyhja = value; } }
    public static Color BackColorSelection { get { return tausta_valinta; } set { tausta_valinta = value; } }
    public static Color BackColorBorders { get { return tausta_reunat; } set { tausta_reunat = value; } }
    public static Color BackColorInvoice { get { return tausta_lasku; } set { tausta_lasku = value; } }
    public static Color BackColorPaid { get { return tausta_maksettu; } set { tausta_maksettu = value; } }
    public static Color BackColorEditable1 { get { return tausta_muokattava1; } set { tausta_muokattava1 = value; } }
    public static Color BackColorEditable2 { get { return tausta_muokattava2; } set { tausta_muokattava2 = value; } }
    public static Color BackColorVisit { get { return tausta_kaynti; } set { tausta_kaynti = value; } }
    public static Color Tausta_vapaa1 { get { return tausta_vapaa1; } set { tausta_vapaa1 = value; } }
    public static Color Tausta_vapaa2 { get { return tausta_vapaa2; } set { tausta_vapaa2 = value; } }
    public static Color Tausta_vapaa3 { get { return tausta_vapaa3; } set { tausta_vapaa3 = value; } }

    /// <summary>
    /// Text color setters behave like the background ones: the color stays as set until Save
    /// reduces it to its ARGB number.
    /// </summary>
    public static Color TextBooking { get { return teksti_varaus; } set { teksti_varaus = value; } }
    public static Color TextWebBooking { get { return teksti_nettivaraus; } set { teksti_nettivaraus = value; } }
    public static Color TextNotArrived { get { return teksti_ei_saapunut; } set { teksti_ei_saapunut = value; } }
    public static Color TextBreak { get { return teksti_tauko; } set { teksti_tauko = value; } }
    public static Color TextLunchBreak { get { return teksti_ruokatauko; } set { teksti_ruokatauko = value; } }
    public static Color TextAbsence { get { return teksti_poissaolo; } set { teksti_poissaolo = value; } }
    public static Color TextStaffGroup { get { return teksti_tyoryhma; } set { teksti_tyoryhma = value; } }
    public static Color TextSelection { get { return teksti_valinta; } set { teksti_valinta = value; } }
    public static Color TextInvoice { get { return teksti_lasku; } set { teksti_lasku = value; } }
    public static Color TextPaid { get { return teksti_maksettu; } set { teksti_maksettu = value; } }
    public static Color TextEditable1 { get { return teksti_muokattava1; } set { teksti_muokattava1 = value; } }
    public static Color TextEditable2 { get { return teksti_muokattava2; } set { teksti_muokattava2 = value; } }
    public static Color TextVisit { get { return teksti_kaynti; } set { teksti_kaynti = value; } }
    public static Color Teksti_vapaa1 { get { return teksti_vapaa1; } set { teksti_vapaa1 = value; } }
    public static Color Teksti_vapaa2 { get { return teksti_vapaa2; } set { teksti_vapaa2 = value; } }
    public static Color Teksti_vapaa3 { get { return teksti_vapaa3; } set { teksti_vapaa3 = value; } }

    /// <summary>
    /// Pankki_kaytossa is an unchecked int that KaytossaOlevanPankinURL uses as an array index.
    /// With the single entry in Pankit, only 0 can be read without an exception.
    /// </summary>
    public static int Pankki_kaytossa { get { return pankki_kaytossa; } set { pankki_kaytossa = value; } }
    public static string Pankki_client_cert_serial { get { return pankki_client_cert_serial; } set { pankki_client_cert_serial = value; } }
    public static string Pankki_server_cert_serial { get { return pankki_server_cert_serial; } set { pankki_server_cert_serial = value; } }
    public static string Pankki_asiakasnumero { get { return pankki_asiakasnumero; } set { pankki_asiakasnumero = value; } }
    public static string Pankki_aineistoryhma { get { return pankki_aineistoryhma; } set { pankki_aineistoryhma = value; } }
    public static int Pankki_portti { get { return pankki_portti; } set { pankki_portti = value; } }
    public static bool Pankki_debug { get { return pankki_debug; } set { pankki_debug = value; } }

    // Mail
    public static string Mail_palvelin { get { return mail_palvelin; } set { mail_palvelin = value; } }
    /// <summary>
    /// Mail_portti defaults to 587, and the other mail values start as empty strings.
    /// </summary>
    public static int Mail_portti { get { return mail_portti; } set { mail_portti = value; } }
    public static string Mail_kayttaja { get { return mail_kayttaja; } set { mail_kayttaja = value; } }
    public static string Mail_salasana { get { return mail_salasana; } set { mail_salasana = value; } }
    public static string Mail_lahettaja { get { return mail_lahettaja; } set { mail_lahettaja = value; } }
    public static string Mail_hakemisto { get { return mail_hakemisto; } set { mail_hakemisto = value; } }
    #endregion

    #region Muuttujat
    //Kaikki oletus-asetukset

    static string serveri = "";
    /// <summary>
    /// Initial values of every setting. They stay in effect when Load finds no file or when a
    /// column is missing, and Save writes them unchanged if nothing replaced them. The initialisers
    /// run once, in the order written, when the class is first used.
    /// </summary>
    static string kanta = "";
    static string tunnus = "";
    static string salasana = "";
    static string k_tunnus = "brivavik";
    static string k_salasana = "1234";
    /// <summary>
    /// suojaustaso starts at 0, below both LicenseSeats values.
    /// </summary>
    static int suojaustaso = 0;
    /// <summary>
    /// varausyksikko starts at 15 and is saved as an Int32 like the other int settings.
    /// </summary>
    static int varausyksikko = 15;
    static bool pikavaraus = true;
    static bool vaaka = false;
    static bool viikkonakyma = false;
    /// <summary>
    /// kieli starts at 0. Load passes whatever value kieli ends up with to
    /// Translator.CurrentLanguage.
    /// </summary>
    static int kieli = 0;
    static int solunleveys = 100;
    static int solunkorkeus = 22;
    static bool paivitykset = true;
    /// <summary>
    /// tuote_alv and palvelu_alv both start at 23.
    /// </summary>
    static int tuote_alv = 23;
    static int palvelu_alv = 23;
    static bool korosta_nykyhetki = true;
    static bool salli_tyoryhmaton_varaus = true;
    static bool tietokanta_saie = false;
    /// <summary>
    /// tietokanta_saie_viive starts at 30, while tietokanta_saie starts false.
    /// </summary>
    static int tietokanta_saie_viive = 30;
    static int nimien_naytto = 0;
    static int nimien_haku = 0;
    static bool nayta_varauksen_lisatiedot = false;
    static bool poissaolot_paivanakymassa = true;
    static bool nayta_htunnus = false;
    static int tyovuorolistojen_kesto = 1;
    /// <summary>
    /// viivastyskorko is declared float and initialised from the integer literal 15, which converts
    /// implicitly to 15f.
    /// </summary>
    static float viivastyskorko = 15;
    static bool varita_varaus_valikko = false;
    static bool varausnakyman_paivitys = false;
    /// <summary>
    /// varausnakyman_paivitys_viive starts at 60, while varausnakyman_paivitys starts false.
    /// </summary>
    static int varausnakyman_paivitys_viive = 60;
    static int tyontekijoiden_jarjestys = 1;
    static bool nayta_tekijan_tyoryhma = false;
    static bool salli_pikavuorot = true;
    static bool nopeuta_vnakyman_varitysta = false;
    static bool poistettu_kaksi_suluissa = true;
    static bool poistettu_sulut_vnakyma = false;
    static bool muokkaa_rivin_korkeutta_vaakanakymassa = false;
    static bool palvelut_pikavarauksessa = true;
	static bool sulje_hakulomake_varausta_avattaessa = false;
	static bool nayta_ikonipalkki = true;
	static bool sulje_hakulomake_asiakasta_avattaessa = false;
    static bool piilota_tekija_toissa = false;
    static int laskun_maksuaika = 14;
    static bool varausnakyma_poistetut = false;
    static bool asiakaslomake_uusi_nakyma = false;
    /// <summary>
    /// Evaluated once, during type initialisation, from LicenseForm.BusinessType as it is at that
    /// moment: 4 gives true and any other value gives false. A later change to BusinessType does
    /// not update this field; only Load or the property does.
    /// </summary>
    static bool nayta_laskulla_0alv = LicenseForm.BusinessType == 4 ? true : false;
    /// <summary>
    /// Default text for laskun_teksti_0alv. Load replaces it whenever the column exists, even when
    /// the stored value is empty.
    /// </summary>
    static string laskun_teksti_0alv = "ALV 0% (AVL 34-36§)";
    static bool nayta_solujen_lisavarit = true;
    static bool tarkasta_admin_oikeudet = true;
    static bool nayta_taukojen_lisatiedot = true;
    static bool sulje_asiakaskortit_uutta_avattaessa = false;
    static bool asiakaskortin_muutokset_varauslomakkeelta = true;
    static bool salli_ajanvaraus_kaksoisklikkauksella = true;
    /// <summary>
    /// laskun_tulostuksen_fonttikoko starts at 10 and is stored as an Int32.
    /// </summary>
    static int laskun_tulostuksen_fonttikoko = 10;
    static bool nayta_help_painike = true;
    static bool update_hae_beta_versiot = false;
    /// <summary>
    /// Default text for maksuhuomautus_viesti. It is replaced by the stored text whenever the
    /// column exists.
    /// </summary>
    static string maksuhuomautus_viesti = "Tämä lasku on reskontramme mukaan maksamatta. Pyydämme maksamaan sen välittömästi. Epäselvissä tilanteissa pyydämme ottamaan yhteyttä maksuhuomautukselta löytyviin yhteystietoihin.";
    static bool etahallinta_yhteys = false;
    /// <summary>
    /// etahallinta_portti starts at 4040, while etahallinta_yhteys starts false.
    /// </summary>
    static int etahallinta_portti = 4040;
    static bool pikaviestin = false;
    static bool muistio = false;
    static bool nayta_pikaviestit = false;
    static string viestin_nimi = "Nimimerkki";
    /// <summary>
    /// viestin_viive starts at 1, and viestin_nimi above it has its own default text.
    /// </summary>
    static int viestin_viive = 1;

    static string mail_palvelin = "";
    /// <summary>
    /// mail_portti starts at 587, and every other mail field starts empty.
    /// </summary>
    static int mail_portti = 587;
    static string mail_kayttaja = "";
    static string mail_salasana = "";
    static string mail_lahettaja = "";
    static string mail_hakemisto = "";

    // Muutettavat lomakkeet
    static bool lomake_palvelut_kehittynyt = false;
    static bool lomake_asiakashaku_kehittynyt = false;
    static bool lomake_varaushaku_kehittynyt = false;
    static bool lomake_tilastot_kehittynyt = false;
    static bool lomake_kayntihaku_kehittynyt = false;

    // Käyttöoikeudet
    static bool turv_muutokset_ajanvaraus = true;
    /// <summary>
    /// turv_muutokset_asetukset and turv_poista_toimipiste are the only general access flags that
    /// start false.
    /// </summary>
    static bool turv_muutokset_asetukset = false;
    static bool turv_muutokset_asiakaskortisto = true;
    static bool turv_muutokset_laskutus = true;
    static bool turv_poista_tekija = true;
    static bool turv_poista_toimipiste = false;
    static bool turv_tyovuorot = true;
    static bool turv_tyovuorot_lom = true;
    static bool turv_asiakas_valilehdet = true;
    static bool turv_katselu_ajanvaraus = true;
    static bool turv_katselu_asiakaskortisto = true;
    /// <summary>
    /// Every turv_tyontekijan_ flag starts false, including turv_tyontekijan_kirjautuminen further
    /// down.
    /// </summary>
    static bool turv_tyontekijan_muutokset_ajanvaraus = false;
    static bool turv_tyontekijan_muutokset_asiakaskortisto = false;
    static bool turv_tyontekijan_muutokset_laskutus = false;
    static bool turv_tyontekijan_poista_tekija = false;
    static bool turv_tyontekijan_poista_toimipiste = false;
    static bool turv_tyontekijan_tyovuorot = false;
    static bool turv_tyontekijan_tyovuorot_lom = false;
    static bool turv_tyontekijan_asiakas_valilehdet = false;
    static bool turv_tyontekijan_katselu_ajanvaraus = false;
    static bool turv_tyontekijan_katselu_asiakaskortisto = false;
    /// <summary>
    /// turv_kryptaa_tietokanta starts true.
    /// </summary>
    static bool turv_kryptaa_tietokanta = true;
    static bool turv_tyontekijan_kirjautuminen = false;

    /// <summary>
    /// All company and account strings start empty.
    /// </summary>
    static string yrityksen_nimi = "";
    static string yrityksen_osoite = "";
    static string yrityksen_pnumero = "";
    static string yrityksen_ppaikka = "";
    static string yrityksen_puhelin = "";
    static string yrityksen_fax = "";
    static string yrityksen_www = "";
    static string yrityksen_email = "";
    static string yrityksen_ytunnus = "";

    static string tili1_pankki = "";
    static string tili2_pankki = "";
    static string tili3_pankki = "";
    static string tili4_pankki = "";

    static string tili1_numero = "";
    static string tili2_numero = "";
    static string tili3_numero = "";
    static string tili4_numero = "";  

    static string tili1_bic = "";
    static string tili2_bic = "";
    static string tili3_bic = "";
    static string tili4_bic = "";

    /// <summary>
    /// Most background defaults are named colors. tausta_kiinni, tausta_tausta, tausta_valinta and
    /// tausta_reunat use SystemColors instead, and stay system colors only until a Save and Load
    /// turns them into fixed ARGB values.
    /// </summary>
    static Color tausta_varaus = Color.White;
    static Color tausta_nettivaraus = Color.White;
    static Color tausta_ei_saapunut = Color.White;
    static Color tausta_tauko = Color.Lavender;
    static Color tausta_ruokatauko = Color.LightGreen;
    static Color tausta_poissaolo = Color.Red;
    static Color tausta_tyoryhma = Color.Red;
    static Color tausta_kiinni = SystemColors.AppWorkspace;
    static Color tausta_tausta = SystemColors.AppWorkspace;
    static Color tausta_tyhja = Color.White;
    static Color tausta_valinta = SystemColors.Highlight;
    static Color tausta_reunat = SystemColors.ControlDark;
    static Color tausta_lasku = Color.White;
    static Color tausta_maksettu = Color.White;
    static Color tausta_muokattava1 = Color.Cornsilk;
    static Color tausta_muokattava2 = Color.Tan;
    /// <summary>
    /// FromArgb with three arguments sets alpha to 255, so this color's ToArgb is 0xFFFFF0B4,
    /// stored as -3916.
    /// </summary>
    static Color tausta_kaynti = Color.FromArgb(255, 240, 180);
    static Color tausta_vapaa1 = Color.FromArgb(153, 217, 234);
    static Color tausta_vapaa2 = Color.FromArgb(166, 165, 190);
    static Color tausta_vapaa3 = Color.FromArgb(116, 149, 0);

    /// <summary>
    /// Text defaults are black except DarkGray for TextWebBooking, Gray for TextNotArrived and
    /// SystemColors.HighlightText for TextSelection.
    /// </summary>
    static Color teksti_varaus = Color.Black;
    static Color teksti_nettivaraus = Color.DarkGray;
    static Color teksti_ei_saapunut = Color.Gray;
    static Color teksti_tauko = Color.Black;
    static Color teksti_ruokatauko = Color.Black;
    static Color teksti_poissaolo = Color.Black;
    static Color teksti_tyoryhma = Color.Black;
    static Color teksti_valinta = SystemColors.HighlightText;
    static Color teksti_lasku = Color.Black;
    static Color teksti_maksettu = Color.Black;
    static Color teksti_muokattava1 = Color.Black;
    static Color teksti_muokattava2 = Color.Black;
    static Color teksti_kaynti = Color.Black;
    static Color teksti_vapaa1 = Color.Black;
    static Color teksti_vapaa2 = Color.Black;
    static Color teksti_vapaa3 = Color.Black;

    /// <summary>
    /// The default Font is created during type initialisation, and this one instance is shared by
    /// every reader of BookingFont until another Font is assigned.
    /// </summary>
    static Font varausfontti = new Font("Sans Serif", 8.25f);

    /// <summary>
    /// nayta_muokattava1 starts true and nayta_muokattava2 starts false.
    /// </summary>
    static bool nayta_muokattava1 = true;
    static bool nayta_muokattava2 = false;

    /// <summary>
    /// Default labels for the two editable values. They are ordinary strings and are saved even
    /// while their show flag is false.
    /// </summary>
    static string muokattava1 = "Ei vuorossa";
    static string muokattava2 = "Varalla";

    /// <summary>
    /// All three vapaa slots start with their _kaytossa flag false.
    /// </summary>
    static bool vapaa1_kaytossa = false;
    static bool vapaa2_kaytossa = false;
    static bool vapaa3_kaytossa = false;

    /// <summary>
    /// Default texts for the vapaa slots, saved and restored like any other string.
    /// </summary>
    static string vapaa1_on = "Vahvistamaton recall-varaus";
    static string vapaa1_ei = "Poista recall varauksen merkintä";

    static string vapaa2_on = "Asiakas on ilmottautunut vastaanotossa";
    static string vapaa2_ei = "Asiakas ei ole ilmottaunut vastaanotossa";

    static string vapaa3_on = "Asiakas vastaanottaa palvelua";
    static string vapaa3_ei = "Asiakas ei vastaanota palvelua";

    /// <summary>
    /// Pankit is a public jagged array; each inner array holds two strings, and index 1 is the one
    /// KaytossaOlevanPankinURL returns. It has one entry, so 0 is the only valid outer index.
    /// Because the array is public and mutable, any code can replace its elements, and the property
    /// reads whatever is there at call time.
    /// </summary>
    public static string[][] Pankit = new string[][] {
		new string[] { "Nordea", "https://filetransfer.nordea.com/services/CorporateFileService" }
	            };

    /// <summary>
    /// pankki_kaytossa starts at 0, the only index Pankit has.
    /// </summary>
    static int pankki_kaytossa = 0;
    static string pankki_client_cert_serial = "";
    static string pankki_server_cert_serial = "";
    static string pankki_asiakasnumero = "";
    static string pankki_aineistoryhma = "";
    /// <summary>
    /// pankki_portti starts at 8888 and is saved as an Int32.
    /// </summary>
    static int pankki_portti = 8888;
    static bool pankki_debug = false;

    /// <summary>
    /// Defaults for voimassaolo, omavastuu and korvausprosentti. The m suffix makes the last two
    /// exact decimal literals.
    /// </summary>
    static int voimassaolo = 12;
    static decimal omavastuu = 13.46m;
    static decimal korvausprosentti = 0.75m;

    /// <summary>
    /// xml_kayttaja and xml_salasana feed XMLEncryptor in both Save and Load. They are not columns
    /// of the settings table, so the file cannot change them, and both methods build their
    /// encryptor from this same pair.
    /// </summary>
    static string xml_kayttaja = "XML_USER_PLACEHOLDER";
    static string xml_salasana = "XML_PASSWORD_PLACEHOLDER";


    /// <summary>
    /// Example: with pankki_kaytossa at 0 this returns Pankit[0][1], the second string of the only
    /// entry. A value of 1 or -1 throws IndexOutOfRangeException on the outer index. Nothing is
    /// cached, so each read uses the current index and array contents.
    /// </summary>
    public static string KaytossaOlevanPankinURL { get { return Pankit[pankki_kaytossa][1]; } }
    #endregion
}
