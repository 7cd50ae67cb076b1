/*
 * Shows and edits a branch's weekly opening hours, with a start and an end drop-down and a closed
 * tick box for each of the seven days. The constructor sets the texts and then calls
 * hoidaKaikkiLuvut, which builds one list of times from the slot length and selects the stored
 * hours. haeArvot reads the controls back into a new Aukiolo, or returns null when an open day is
 * incomplete or does not end after it starts. A closed day is stored with both times set to
 * AppConstants.FarFutureStartDate. The tick box handlers keep a closed day's boxes disabled and
 * empty, and hoidaKaikkiLuvut relies on them firing when it ticks a box.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using asiakashallinta;

public class AukioloTab : UserControl
{
    private static log4net.ILog log = log4net.LogManager.GetLogger(typeof(AukioloTab));
    private AukioloPresenter paakontrolleri;
    private int toimipiste_id;
    /// <summary>
    /// Record found by the last hoidaKaikkiLuvut call, or null when the branch had none. haeArvot
    /// copies its Aukiolo_id into the record it builds.
    /// </summary>
    private Aukiolo vanha;

    private IContainer components;
    private Label label_maanantai;
    private Label label1;
    private Label label2;
    private Label label3;
    private Label label4;
    private ComboBox boxi_ma_alkaa;
    private ComboBox boxi_ma_loppuu;
    private Label label5;
    private CheckBox check_ma;
    private Label label_tiistai;
    private ComboBox boxi_ti_alkaa;
    private ComboBox boxi_ti_loppuu;
    private Label label6;
    private CheckBox check_ti;
    private Label label_keskiviikko;
    private ComboBox boxi_ke_alkaa;
    private ComboBox boxi_ke_loppuu;
    private Label label8;
    private CheckBox check_ke;
    private Label label_torstai;
    private ComboBox boxi_to_alkaa;
    private ComboBox boxi_to_loppuu;
    private Label label10;
    private CheckBox check_to;
    private Label label_perjantai;
    private ComboBox boxi_pe_alkaa;
    private ComboBox boxi_pe_loppuu;
    private Label label12;
    private CheckBox check_pe;
    private Label label_lauantai;
    private ComboBox boxi_la_alkaa;
    private ComboBox boxi_la_loppuu;
    private Label label14;
    private CheckBox check_la;
    private Label label_sunnuntai;
    private ComboBox boxi_su_alkaa;
    private ComboBox boxi_su_loppuu;
    private Label label16;
    private CheckBox check_su;
    private GroupBox groupBox1;
    
    /// <summary>
    /// The order matters: InitializeComponent creates the controls that paivitaTekstit fills, and
    /// both fields must be set before hoidaKaikkiLuvut, because it looks up hours by toimipiste_id.
    /// </summary>
    public AukioloTab(int toimipiste_id, AukioloPresenter paakontrolleri)
    {
        InitializeComponent();
        
        // rajapinnan tekstit omille paikoilleen
        paivitaTekstit();
        
        this.paakontrolleri = paakontrolleri;
		this.toimipiste_id = toimipiste_id;
        
        hoidaKaikkiLuvut();
    }
    
    /// <summary>
    /// Replaces the underscore placeholder texts from InitializeComponent with translated texts.
    /// The "-" separator labels are left as they are.
    /// </summary>
    private void paivitaTekstit() {
        label1.Text = Translator.Translate("Aukiolonakyma", "label_alkaen");
       label3.Text = Translator.Translate("Aukiolonakyma", "label_paattyen");
       label4.Text = Translator.Translate("Aukiolonakyma", "label_ei_auki");
       label_maanantai.Text = Translator.Translate("Yleiset", "maanantai");
       label_tiistai.Text = Translator.Translate("Yleiset", "tiistai");
       label_keskiviikko.Text = Translator.Translate("Yleiset", "keskiviikko");
       label_torstai.Text = Translator.Translate("Yleiset", "torstai");
       label_perjantai.Text = Translator.Translate("Yleiset", "perjantai");
       label_lauantai.Text = Translator.Translate("Yleiset", "lauantai");
       label_sunnuntai.Text = Translator.Translate("Yleiset", "sunnuntai");
    }

    /// <summary>
    /// Fills all fourteen boxes from the same time list and selects the saved hours for
    /// toimipiste_id. The ticks and the items of an earlier call are cleared first, so a call
    /// after a save shows what is stored now.
    /// </summary>
    public void hoidaKaikkiLuvut()
    {
        // Unticking a ticked day fires its handler, which enables that day's boxes again. A day
        // that was closed before but is open in the stored data therefore ends up editable.
        foreach (CheckBox c in new CheckBox[] { check_ma, check_ti, check_ke, check_to, check_pe, check_la, check_su })
            c.Checked = false;
        // Without this, AddRange and Add below would add a second copy of the times to boxes
        // filled by an earlier call.
        foreach (ComboBox b in new ComboBox[] { boxi_ma_alkaa, boxi_ma_loppuu, boxi_ti_alkaa, boxi_ti_loppuu, boxi_ke_alkaa, boxi_ke_loppuu,
            boxi_to_alkaa, boxi_to_loppuu, boxi_pe_alkaa, boxi_pe_loppuu, boxi_la_alkaa, boxi_la_loppuu, boxi_su_alkaa, boxi_su_loppuu })
            b.Items.Clear();
        TimeSpan kolmekytviisi = BranchHours.GetSlotLength();
        // The two dates are exactly one day apart. Only their time of day is shown.
        DateTime alkupPvmMouheli = new DateTime(1, 1, 1, 0, 0, 0);
        DateTime loppuPvmMouheli = new DateTime(1, 1, 2, 0, 0, 0);
        List<string> aikalista = new List<string>();
        string lisattava = "";
		// The loop includes both ends. For example, a 30-minute slot gives 49 entries: "00:00",
		// "00:30", … "23:30", "24:00". The slot length must be positive for the loop to reach the
		// end date. The "24:00" entry appears only when the slot length divides a day evenly.
		while (alkupPvmMouheli.CompareTo(loppuPvmMouheli) <= 0)
        {
            lisattava = alkupPvmMouheli.ToString("HH:mm");
            // The step that reaches the next day would format as "00:00". It is written as "24:00"
            // so that an end of day differs from a start at midnight.
            if (alkupPvmMouheli.Day == 2) {
                lisattava = "24:00";

            }

            aikalista.Add(lisattava);
            alkupPvmMouheli = alkupPvmMouheli.Add(kolmekytviisi);
        }

        
        // The data is prepared with true before the branch lookup. A null result is treated below
        // as having no stored hours.
        BranchHours.muodostaTiedot(true);
        Aukiolo vanha_uusi = BranchHours.NaytaKelloaToimipaikkaan(toimipiste_id);

        vanha = vanha_uusi;
        // With no stored hours, every box gets the full list with nothing selected and no day
        // ticked. haeArvot returns null until each day has either both times chosen or a tick.
        if (vanha == null)
        {
            String[] s_aikalista = aikalista.ToArray();
            boxi_ma_alkaa.Items.AddRange(s_aikalista);
            boxi_ma_loppuu.Items.AddRange(s_aikalista);
            boxi_ti_alkaa.Items.AddRange(s_aikalista);
            boxi_ti_loppuu.Items.AddRange(s_aikalista);
            boxi_ke_alkaa.Items.AddRange(s_aikalista);
            boxi_ke_loppuu.Items.AddRange(s_aikalista);
            boxi_to_alkaa.Items.AddRange(s_aikalista);
            boxi_to_loppuu.Items.AddRange(s_aikalista);
            boxi_pe_alkaa.Items.AddRange(s_aikalista);
            boxi_pe_loppuu.Items.AddRange(s_aikalista);
            boxi_la_alkaa.Items.AddRange(s_aikalista);
            boxi_la_loppuu.Items.AddRange(s_aikalista);
            boxi_su_alkaa.Items.AddRange(s_aikalista);
            boxi_su_loppuu.Items.AddRange(s_aikalista);
            return;
        }
        // An index stays -1 when a stored time is not in the list, for example 08:15 with
        // 30-minute slots, and that box is left empty. These two variables are reused for every
        // day.
        int indeksi_ma_alkaa = -1; // kenttä ei auki
        int indeksi_ma_loppuu = -1;
        
        
        {
            String aika_string_alkaa = vanha_uusi.Ma_alkaa.ToString("HH:mm");
            String aika_string_loppuu = vanha_uusi.Ma_loppuu.ToString("HH:mm");
            // A stored time of 23:59:59 would format as "23:59", which is not in the list. It is
            // turned into "24:00" so that it matches the last entry.
            if (vanha_uusi.Ma_alkaa.Hour == 23 && vanha_uusi.Ma_alkaa.Minute == 59 && vanha_uusi.Ma_alkaa.Second == 59)
            {
                aika_string_alkaa = "24:00";
            }
            if (vanha_uusi.Ma_loppuu.Hour == 23 && vanha_uusi.Ma_loppuu.Minute == 59 && vanha_uusi.Ma_loppuu.Second == 59)
            {
                aika_string_loppuu = "24:00";
            }
            
            // One pass both fills the two boxes and finds the index of each stored time.
            for (int i = 0; i < aikalista.Count; i++)
            {
                boxi_ma_alkaa.Items.Add(aikalista[i]);
                boxi_ma_loppuu.Items.Add(aikalista[i]);
                if (aika_string_alkaa == aikalista[i])
                {
                    indeksi_ma_alkaa = i;

                }
                if (aika_string_loppuu == aikalista[i])
                {
                    indeksi_ma_loppuu = i;
                }

            }
            boxi_ma_alkaa.SelectedIndex = indeksi_ma_alkaa;
            boxi_ma_loppuu.SelectedIndex = indeksi_ma_loppuu;
        }
        // The closed marker. Ticking fires Check_maCheckedChanged, which disables both boxes and
        // clears the selection made just above.
        if (vanha_uusi.Ma_alkaa.Date == AppConstants.FarFutureStartDate)
        {
            // asetetaa vain tyhjiin
            
            check_ma.Checked=(true);
        }
		
        // The indexes are reset before each day. Otherwise Tuesday would inherit Monday's index
        // whenever its own stored time is not in the list.
        indeksi_ma_alkaa = -1; // kenttä ei auki
        indeksi_ma_loppuu = -1;
        
        {
            // Tuesday follows the same steps as Monday, with its own boxes and fields.
            String aika_string_alkaa = vanha_uusi.Ti_alkaa.ToString("HH:mm");
            String aika_string_loppuu = vanha_uusi.Ti_loppuu.ToString("HH:mm");
            if (vanha_uusi.Ti_alkaa.Hour == 23 && vanha_uusi.Ti_alkaa.Minute == 59 && vanha_uusi.Ti_alkaa.Second == 59)
            {
                aika_string_alkaa = "24:00";
            }
            if (vanha_uusi.Ti_loppuu.Hour == 23 && vanha_uusi.Ti_loppuu.Minute == 59 && vanha_uusi.Ti_loppuu.Second == 59)
            {
                aika_string_loppuu = "24:00";
            }
            
            for (int i = 0; i < aikalista.Count; i++)
            {
                boxi_ti_alkaa.Items.Add(aikalista[i]);
                boxi_ti_loppuu.Items.Add(aikalista[i]);
                if (aika_string_alkaa == aikalista[i])
                {
                    indeksi_ma_alkaa = i;

                }
                if (aika_string_loppuu == aikalista[i])
                {
                    indeksi_ma_loppuu = i;
                }

            }
            boxi_ti_alkaa.SelectedIndex = indeksi_ma_alkaa;
            boxi_ti_loppuu.SelectedIndex = indeksi_ma_loppuu;
        }
        // Ticking here clears the Tuesday selection through Check_tiCheckedChanged.
        if (vanha_uusi.Ti_alkaa.Date == AppConstants.FarFutureStartDate)
        {
            // asetetaa vain tyhjiin
            
            check_ti.Checked=(true);
        }
		
        
        indeksi_ma_alkaa = -1; // kenttä ei auki
        indeksi_ma_loppuu = -1;
        
        {
            // Wednesday follows the same steps, still using the indexes named after Monday.
            String aika_string_alkaa = vanha_uusi.Ke_alkaa.ToString("HH:mm");
            String aika_string_loppuu = vanha_uusi.Ke_loppuu.ToString("HH:mm");
            if (vanha_uusi.Ke_alkaa.Hour == 23 && vanha_uusi.Ke_alkaa.Minute == 59 && vanha_uusi.Ke_alkaa.Second == 59)
            {
                aika_string_alkaa = "24:00";
            }
            if (vanha_uusi.Ke_loppuu.Hour == 23 && vanha_uusi.Ke_loppuu.Minute == 59 && vanha_uusi.Ke_loppuu.Second == 59)
            {
                aika_string_loppuu = "24:00";
            }
            
            for (int i = 0; i < aikalista.Count; i++)
            {
                boxi_ke_alkaa.Items.Add(aikalista[i]);
                boxi_ke_loppuu.Items.Add(aikalista[i]);
                if (aika_string_alkaa == aikalista[i])
                {
                    indeksi_ma_alkaa = i;

                }
                if (aika_string_loppuu == aikalista[i])
                {
                    indeksi_ma_loppuu = i;
                }

            }
            boxi_ke_alkaa.SelectedIndex = indeksi_ma_alkaa;
            boxi_ke_loppuu.SelectedIndex = indeksi_ma_loppuu;
        }
        // A closed Wednesday is ticked, and its handler then empties the boxes.
        if (vanha_uusi.Ke_alkaa.Date == AppConstants.FarFutureStartDate)
        {
            // asetetaa vain tyhjiin
            
            check_ke.Checked=(true);
        }
		
        indeksi_ma_alkaa = -1; // kenttä ei auki
        indeksi_ma_loppuu = -1;
        
        {
            // Thursday follows the same steps.
            String aika_string_alkaa = vanha_uusi.To_alkaa.ToString("HH:mm");
            String aika_string_loppuu = vanha_uusi.To_loppuu.ToString("HH:mm");
            if (vanha_uusi.To_alkaa.Hour == 23 && vanha_uusi.To_alkaa.Minute == 59 && vanha_uusi.To_alkaa.Second == 59)
            {
                aika_string_alkaa = "24:00";
            }
            if (vanha_uusi.To_loppuu.Hour == 23 && vanha_uusi.To_loppuu.Minute == 59 && vanha_uusi.To_loppuu.Second == 59)
            {
                aika_string_loppuu = "24:00";
            }
            
            for (int i = 0; i < aikalista.Count; i++)
            {
                boxi_to_alkaa.Items.Add(aikalista[i]);
                boxi_to_loppuu.Items.Add(aikalista[i]);
                if (aika_string_alkaa == aikalista[i])
                {
                    indeksi_ma_alkaa = i;

                }
                if (aika_string_loppuu == aikalista[i])
                {
                    indeksi_ma_loppuu = i;
                }

            }
            boxi_to_alkaa.SelectedIndex = indeksi_ma_alkaa;
            boxi_to_loppuu.SelectedIndex = indeksi_ma_loppuu;
        }
        // A closed Thursday is ticked, and Check_toCheckedChanged clears its selection.
        if (vanha_uusi.To_alkaa.Date == AppConstants.FarFutureStartDate)
        {
            // asetetaa vain tyhjiin
            
            check_to.Checked=(true);
        }
		
        
        indeksi_ma_alkaa = -1; // kenttä ei auki
        indeksi_ma_loppuu = -1;
        
        {
            // Friday follows the same steps.
            String aika_string_alkaa = vanha_uusi.Pe_alkaa.ToString("HH:mm");
            String aika_string_loppuu = vanha_uusi.Pe_loppuu.ToString("HH:mm");
            if (vanha_uusi.Pe_alkaa.Hour == 23 && vanha_uusi.Pe_alkaa.Minute == 59 && vanha_uusi.Pe_alkaa.Second == 59)
            {
                aika_string_alkaa = "24:00";
            }
            if (vanha_uusi.Pe_loppuu.Hour == 23 && vanha_uusi.Pe_loppuu.Minute == 59 && vanha_uusi.Pe_loppuu.Second == 59)
            {
                aika_string_loppuu = "24:00";
            }
            
            for (int i = 0; i < aikalista.Count; i++)
            {
                boxi_pe_alkaa.Items.Add(aikalista[i]);
                boxi_pe_loppuu.Items.Add(aikalista[i]);
                if (aika_string_alkaa == aikalista[i])
                {
                    indeksi_ma_alkaa = i;

                }
                if (aika_string_loppuu == aikalista[i])
                {
                    indeksi_ma_loppuu = i;
                }

            }
            boxi_pe_alkaa.SelectedIndex = indeksi_ma_alkaa;
            boxi_pe_loppuu.SelectedIndex = indeksi_ma_loppuu;
        }
        // A closed Friday is ticked, and its handler disables and empties the boxes.
        if (vanha_uusi.Pe_alkaa.Date == AppConstants.FarFutureStartDate)
        {
            // asetetaa vain tyhjiin
            
            check_pe.Checked=(true);
        }
		
        
        indeksi_ma_alkaa = -1; // kenttä ei auki
        indeksi_ma_loppuu = -1;
        
        {
            // Saturday follows the same steps.
            String aika_string_alkaa = vanha_uusi.La_alkaa.ToString("HH:mm");
            String aika_string_loppuu = vanha_uusi.La_loppuu.ToString("HH:mm");
            if (vanha_uusi.La_alkaa.Hour == 23 && vanha_uusi.La_alkaa.Minute == 59 && vanha_uusi.La_alkaa.Second == 59)
            {
                aika_string_alkaa = "24:00";
            }
            if (vanha_uusi.La_loppuu.Hour == 23 && vanha_uusi.La_loppuu.Minute == 59 && vanha_uusi.La_loppuu.Second == 59)
            {
                aika_string_loppuu = "24:00";
            }
            
            for (int i = 0; i < aikalista.Count; i++)
            {
                boxi_la_alkaa.Items.Add(aikalista[i]);
                boxi_la_loppuu.Items.Add(aikalista[i]);
                if (aika_string_alkaa == aikalista[i])
                {
                    indeksi_ma_alkaa = i;

                }
                if (aika_string_loppuu == aikalista[i])
                {
                    indeksi_ma_loppuu = i;
                }

            }
            boxi_la_alkaa.SelectedIndex = indeksi_ma_alkaa;
            boxi_la_loppuu.SelectedIndex = indeksi_ma_loppuu;
        }
        // A closed Saturday is ticked through the same handler mechanism.
        if (vanha_uusi.La_alkaa.Date == AppConstants.FarFutureStartDate)
        {
            // asetetaa vain tyhjiin
            
            check_la.Checked=(true);
        }
		
        
        indeksi_ma_alkaa = -1; // kenttä ei auki
        indeksi_ma_loppuu = -1;
        
        {
            // Sunday follows the same steps. It is the last day, so its indexes are not reset
            // afterwards.
            String aika_string_alkaa = vanha_uusi.Su_alkaa.ToString("HH:mm");
            String aika_string_loppuu = vanha_uusi.Su_loppuu.ToString("HH:mm");
            if (vanha_uusi.Su_alkaa.Hour == 23 && vanha_uusi.Su_alkaa.Minute == 59 && vanha_uusi.Su_alkaa.Second == 59)
            {
                aika_string_alkaa = "24:00";
            }
            if (vanha_uusi.Su_loppuu.Hour == 23 && vanha_uusi.Su_loppuu.Minute == 59 && vanha_uusi.Su_loppuu.Second == 59)
            {
                aika_string_loppuu = "24:00";
            }
            
            for (int i = 0; i < aikalista.Count; i++)
            {
                boxi_su_alkaa.Items.Add(aikalista[i]);
                boxi_su_loppuu.Items.Add(aikalista[i]);
                if (aika_string_alkaa == aikalista[i])
                {
                    indeksi_ma_alkaa = i;

                }
                if (aika_string_loppuu == aikalista[i])
                {
                    indeksi_ma_loppuu = i;
                }

            }
            boxi_su_alkaa.SelectedIndex = indeksi_ma_alkaa;
            boxi_su_loppuu.SelectedIndex = indeksi_ma_loppuu;
        }
        // A closed Sunday is ticked, and Check_suCheckedChanged clears its boxes.
        if (vanha_uusi.Su_alkaa.Date == AppConstants.FarFutureStartDate)
        {
            // asetetaa vain tyhjiin
            
            check_su.Checked=(true);
        }
    }
    
    /// <summary>
    /// Builds a new Aukiolo from the controls, checking the days from Monday to Sunday. It returns
    /// null at the first open day that lacks a time or does not end after it starts, and the result
    /// does not say which day failed. It reads only the controls and vanha, so it reflects what the
    /// user sees at the moment of the call.
    /// </summary>
    public Aukiolo haeArvot()
    {
        Aukiolo mauno = new Aukiolo();
        mauno.Toimipiste_id = this.toimipiste_id;


        // When hours were loaded, the new record carries their id. When none were loaded,
        // Aukiolo_id is left unset.
        if (vanha != null)
        {
            mauno.Aukiolo_id = this.vanha.Aukiolo_id;
        }

        // A ticked day gets the closed marker for both times, whatever the boxes hold.
        // hoidaKaikkiLuvut recognises that marker by its date when loading.
        if (check_ma.Checked)
        {
            mauno.Ma_alkaa = AppConstants.FarFutureStartDate;
            mauno.Ma_loppuu = AppConstants.FarFutureStartDate;
        }
		else
		{
			// The boxes use DropDownList style, so an index is either -1 or points to a listed
			// item. Either box being empty makes the whole result null.
			if (boxi_ma_alkaa.SelectedIndex == -1 || boxi_ma_loppuu.SelectedIndex == -1)
			{
                return null;
			}
            // Both the start and the end strings go through ParseEndTime.
            mauno.Ma_alkaa = AppUtilities.ParseEndTime(boxi_ma_alkaa.Items[boxi_ma_alkaa.SelectedIndex] as String);
            mauno.Ma_loppuu = AppUtilities.ParseEndTime(boxi_ma_loppuu.Items[boxi_ma_loppuu.SelectedIndex] as String);
            // The end must be strictly later than the start. For example, 08:00–08:00 or
            // 17:00–09:00 returns null, so opening hours cannot run past midnight.
            if (mauno.Ma_loppuu.CompareTo(mauno.Ma_alkaa) <= 0)
            {
                return null;
            }
		}
        // Tuesday follows the same rules as Monday.
        if (check_ti.Checked)
        {
            mauno.Ti_alkaa = AppConstants.FarFutureStartDate;
            mauno.Ti_loppuu = AppConstants.FarFutureStartDate;
        }
		else
		{
			if (boxi_ti_alkaa.SelectedIndex == -1 || boxi_ti_loppuu.SelectedIndex == -1)
			{
                return null;
			}
            mauno.Ti_alkaa = AppUtilities.ParseEndTime(boxi_ti_alkaa.Items[boxi_ti_alkaa.SelectedIndex] as String);
            mauno.Ti_loppuu = AppUtilities.ParseEndTime(boxi_ti_loppuu.Items[boxi_ti_loppuu.SelectedIndex] as String);
            if (mauno.Ti_loppuu.CompareTo(mauno.Ti_alkaa) <= 0)
            {
                return null;
            }
		}
        // Wednesday follows the same rules.
        if (check_ke.Checked)
        {
            mauno.Ke_alkaa = AppConstants.FarFutureStartDate;
            mauno.Ke_loppuu = AppConstants.FarFutureStartDate;
        }
		else
		{
			if (boxi_ke_alkaa.SelectedIndex == -1 || boxi_ke_loppuu.SelectedIndex == -1)
			{
                return null;
			}
            mauno.Ke_alkaa = AppUtilities.ParseEndTime(boxi_ke_alkaa.Items[boxi_ke_alkaa.SelectedIndex] as String);
            mauno.Ke_loppuu = AppUtilities.ParseEndTime(boxi_ke_loppuu.Items[boxi_ke_loppuu.SelectedIndex] as String);
            if (mauno.Ke_loppuu.CompareTo(mauno.Ke_alkaa) <= 0)
            {
                return null;
            }
		}
        // Thursday follows the same rules.
        if (check_to.Checked)
        {
            mauno.To_alkaa = AppConstants.FarFutureStartDate;
            mauno.To_loppuu = AppConstants.FarFutureStartDate;
        }                
		else
		{
			if (boxi_to_alkaa.SelectedIndex == -1 || boxi_to_loppuu.SelectedIndex == -1)
			{
                return null;
			}
            mauno.To_alkaa = AppUtilities.ParseEndTime(boxi_to_alkaa.Items[boxi_to_alkaa.SelectedIndex] as String);
            mauno.To_loppuu = AppUtilities.ParseEndTime(boxi_to_loppuu.Items[boxi_to_loppuu.SelectedIndex] as String);
            if (mauno.To_loppuu.CompareTo(mauno.To_alkaa) <= 0)
            {
                return null;
            }
		}
        // Friday follows the same rules.
        if (check_pe.Checked)
        {
            mauno.Pe_alkaa = AppConstants.FarFutureStartDate;
            mauno.Pe_loppuu = AppConstants.FarFutureStartDate;
        }                
		else
		{
			if (boxi_pe_alkaa.SelectedIndex == -1 || boxi_pe_loppuu.SelectedIndex == -1)
			{
                return null;
			}
            mauno.Pe_alkaa = AppUtilities.ParseEndTime(boxi_pe_alkaa.Items[boxi_pe_alkaa.SelectedIndex] as String);
            mauno.Pe_loppuu = AppUtilities.ParseEndTime(boxi_pe_loppuu.Items[boxi_pe_loppuu.SelectedIndex] as String);
            if (mauno.Pe_loppuu.CompareTo(mauno.Pe_alkaa) <= 0)
            {
                return null;
            }
		}
        // Saturday follows the same rules.
        if (check_la.Checked)
        {
            mauno.La_alkaa = AppConstants.FarFutureStartDate;
            mauno.La_loppuu = AppConstants.FarFutureStartDate;
        }                
		else
		{
			if (boxi_la_alkaa.SelectedIndex == -1 || boxi_la_loppuu.SelectedIndex == -1)
			{
                return null;
			}
            mauno.La_alkaa = AppUtilities.ParseEndTime(boxi_la_alkaa.Items[boxi_la_alkaa.SelectedIndex] as String);
            mauno.La_loppuu = AppUtilities.ParseEndTime(boxi_la_loppuu.Items[boxi_la_loppuu.SelectedIndex] as String);
            if (mauno.La_loppuu.CompareTo(mauno.La_alkaa) <= 0)
            {
                return null;
            }
		}
        // Sunday follows the same rules.
        if (check_su.Checked)
        {
            mauno.Su_alkaa = AppConstants.FarFutureStartDate;
            mauno.Su_loppuu = AppConstants.FarFutureStartDate;
        }                
		else
		{
			if (boxi_su_alkaa.SelectedIndex == -1 || boxi_su_loppuu.SelectedIndex == -1)
			{
                return null;
			}
            mauno.Su_alkaa = AppUtilities.ParseEndTime(boxi_su_alkaa.Items[boxi_su_alkaa.SelectedIndex] as String);
            mauno.Su_loppuu = AppUtilities.ParseEndTime(boxi_su_loppuu.Items[boxi_su_loppuu.SelectedIndex] as String);
            if (mauno.Su_loppuu.CompareTo(mauno.Su_alkaa) <= 0)
            {
                return null;
            }
		}

        // This is reached only when all seven days are either ticked or have a valid pair of
        // times.
        return mauno;
    }

    /// <summary>
    /// Wired to check_ma.CheckedChanged in InitializeComponent. It also fires when hoidaKaikkiLuvut
    /// changes Checked in code, not only when the user clicks.
    /// </summary>
    void Check_maCheckedChanged(object sender, EventArgs e)
    {
        if (check_ma.Checked)
        {
            boxi_ma_alkaa.Enabled = false;
            boxi_ma_loppuu.Enabled = false;
            // The selection is cleared so that a closed day carries no times, including times just
            // selected by hoidaKaikkiLuvut.
            boxi_ma_alkaa.SelectedIndex = -1;
            boxi_ma_loppuu.SelectedIndex = -1;
            
        }
        else
        {
            // The boxes are enabled again but stay empty. The user must choose both times again,
            // or haeArvot returns null.
            boxi_ma_alkaa.Enabled = true;
            boxi_ma_loppuu.Enabled = true;
        }            
    }
    
    /// <summary>
    /// Same behaviour as the Monday handler, for the Tuesday controls.
    /// </summary>
    void Check_tiCheckedChanged(object sender, EventArgs e)
    {
        if (check_ti.Checked)
        {
            boxi_ti_alkaa.Enabled = false;
            boxi_ti_loppuu.Enabled = false;
            boxi_ti_alkaa.SelectedIndex = -1;
            boxi_ti_loppuu.SelectedIndex = -1;
            
        }
        else
        {
            boxi_ti_alkaa.Enabled = true;
            boxi_ti_loppuu.Enabled = true;
        }
        
    }
    
    /// <summary>
    /// Same behaviour as the Monday handler, for the Wednesday controls.
    /// </summary>
    void Check_keCheckedChanged(object sender, EventArgs e)
    {
        if (check_ke.Checked)
        {
            boxi_ke_alkaa.Enabled = false;
            boxi_ke_loppuu.Enabled = false;
            boxi_ke_alkaa.SelectedIndex = -1;
            boxi_ke_loppuu.SelectedIndex = -1;
            
        }
        else
        {
            boxi_ke_alkaa.Enabled = true;
            boxi_ke_loppuu.Enabled = true;
        }
        
    }
    
    /// <summary>
    /// Same behaviour as the Monday handler, for the Thursday controls.
    /// </summary>
    void Check_toCheckedChanged(object sender, EventArgs e)
    {
        if (check_to.Checked)
        {
            boxi_to_alkaa.Enabled = false;
            boxi_to_loppuu.Enabled = false;
            boxi_to_alkaa.SelectedIndex = -1;
            boxi_to_loppuu.SelectedIndex = -1;
            
        }
        else
        {
            boxi_to_alkaa.Enabled = true;
            boxi_to_loppuu.Enabled = true;
        }
        
    }
    
    /// <summary>
    /// Same behaviour as the Monday handler, for the Friday controls.
    /// </summary>
    void Check_peCheckedChanged(object sender, EventArgs e)
    {
        if (check_pe.Checked)
        {
            boxi_pe_alkaa.Enabled = false;
            boxi_pe_loppuu.Enabled = false;
            boxi_pe_alkaa.SelectedIndex = -1;
            boxi_pe_loppuu.SelectedIndex = -1;
            
        }
        else
        {
            boxi_pe_alkaa.Enabled = true;
            boxi_pe_loppuu.Enabled = true;
        }
        
    }
    
    /// <summary>
    /// Same behaviour as the Monday handler, for the Saturday controls.
    /// </summary>
    void Check_laCheckedChanged(object sender, EventArgs e)
    {
        if (check_la.Checked)
        {
            boxi_la_alkaa.Enabled = false;
            boxi_la_loppuu.Enabled = false;
            boxi_la_alkaa.SelectedIndex = -1;
            boxi_la_loppuu.SelectedIndex = -1;
            
        }
        else
        {
            boxi_la_alkaa.Enabled = true;
            boxi_la_loppuu.Enabled = true;
        }
        
    }
    
    /// <summary>
    /// Same behaviour as the Monday handler, for the Sunday controls.
    /// </summary>
    void Check_suCheckedChanged(object sender, EventArgs e)
    {
        if (check_su.Checked)
        {
            boxi_su_alkaa.Enabled = false;
            boxi_su_loppuu.Enabled = false;
            boxi_su_alkaa.SelectedIndex = -1;
            boxi_su_loppuu.SelectedIndex = -1;
            
        }
        else
        {
            boxi_su_alkaa.Enabled = true;
            boxi_su_loppuu.Enabled = true;
        }
        
    }

    /// <summary>
    /// Disposes the components container when it exists, then lets the base control dispose its
    /// child controls.
    /// </summary>
    protected override void Dispose(bool disposing)
    {
        if (disposing && components != null)
        {
            components.Dispose();
        }
        base.Dispose(disposing);
    }

    /// <summary>
    /// Creates and lays out the controls and hooks each tick box to its handler. Every time box
    /// uses DropDownList style, so only listed times can be chosen, which haeArvot relies on when
    /// it reads Items by SelectedIndex.
    /// </summary>
    private void InitializeComponent()
    {
        this.groupBox1 = new GroupBox();
        this.check_su = new CheckBox();
        this.label16 = new Label();
        this.boxi_su_loppuu = new ComboBox();
        this.boxi_su_alkaa = new ComboBox();
        this.label_sunnuntai = new Label();
        this.check_la = new CheckBox();
        this.label14 = new Label();
        this.boxi_la_loppuu = new ComboBox();
        this.boxi_la_alkaa = new ComboBox();
        this.label_lauantai = new Label();
        this.check_pe = new CheckBox();
        this.label12 = new Label();
        this.boxi_pe_loppuu = new ComboBox();
        this.boxi_pe_alkaa = new ComboBox();
        this.label_perjantai = new Label();
        this.check_to = new CheckBox();
        this.label10 = new Label();
        this.boxi_to_loppuu = new ComboBox();
        this.boxi_to_alkaa = new ComboBox();
        this.label_torstai = new Label();
        this.check_ke = new CheckBox();
        this.label8 = new Label();
        this.boxi_ke_loppuu = new ComboBox();
        this.boxi_ke_alkaa = new ComboBox();
        this.label_keskiviikko = new Label();
        this.check_ti = new CheckBox();
        this.label6 = new Label();
        this.boxi_ti_loppuu = new ComboBox();
        this.boxi_ti_alkaa = new ComboBox();
        this.label_tiistai = new Label();
        this.check_ma = new CheckBox();
        this.label5 = new Label();
        this.boxi_ma_loppuu = new ComboBox();
        this.boxi_ma_alkaa = new ComboBox();
        this.label4 = new Label();
        this.label3 = new Label();
        this.label2 = new Label();
        this.label1 = new Label();
        this.label_maanantai = new Label();
        this.groupBox1.SuspendLayout();
        this.SuspendLayout();
        // 
        // groupBox1
        // 
        this.groupBox1.BackColor = Color.Lavender;
        this.groupBox1.Controls.Add(this.check_su);
        this.groupBox1.Controls.Add(this.label16);
        this.groupBox1.Controls.Add(this.boxi_su_loppuu);
        this.groupBox1.Controls.Add(this.boxi_su_alkaa);
        this.groupBox1.Controls.Add(this.label_sunnuntai);
        this.groupBox1.Controls.Add(this.check_la);
        this.groupBox1.Controls.Add(this.label14);
        this.groupBox1.Controls.Add(this.boxi_la_loppuu);
        this.groupBox1.Controls.Add(this.boxi_la_alkaa);
        this.groupBox1.Controls.Add(this.label_lauantai);
        this.groupBox1.Controls.Add(this.check_pe);
        this.groupBox1.Controls.Add(this.label12);
        this.groupBox1.Controls.Add(this.boxi_pe_loppuu);
        this.groupBox1.Controls.Add(this.boxi_pe_alkaa);
        this.groupBox1.Controls.Add(this.label_perjantai);
        this.groupBox1.Controls.Add(this.check_to);
        this.groupBox1.Controls.Add(this.label10);
        this.groupBox1.Controls.Add(this.boxi_to_loppuu);
        this.groupBox1.Controls.Add(this.boxi_to_alkaa);
        this.groupBox1.Controls.Add(this.label_torstai);
        this.groupBox1.Controls.Add(this.check_ke);
        this.groupBox1.Controls.Add(this.label8);
        this.groupBox1.Controls.Add(this.boxi_ke_loppuu);
        this.groupBox1.Controls.Add(this.boxi_ke_alkaa);
        this.groupBox1.Controls.Add(this.label_keskiviikko);
        this.groupBox1.Controls.Add(this.check_ti);
        this.groupBox1.Controls.Add(this.label6);
        this.groupBox1.Controls.Add(this.boxi_ti_loppuu);
        this.groupBox1.Controls.Add(this.boxi_ti_alkaa);
        this.groupBox1.Controls.Add(this.label_tiistai);
        this.groupBox1.Controls.Add(this.check_ma);
        this.groupBox1.Controls.Add(this.label5);
        this.groupBox1.Controls.Add(this.boxi_ma_loppuu);
        this.groupBox1.Controls.Add(this.boxi_ma_alkaa);
        this.groupBox1.Controls.Add(this.label4);
        this.groupBox1.Controls.Add(this.label3);
        this.groupBox1.Controls.Add(this.label2);
        this.groupBox1.Controls.Add(this.label1);
        this.groupBox1.Controls.Add(this.label_maanantai);
        this.groupBox1.Dock = DockStyle.Fill;
        this.groupBox1.Location = new Point(0, 0);
        this.groupBox1.Name = "groupBox1";
        this.groupBox1.Size = new Size(380, 397);
        this.groupBox1.TabIndex = 0;
        this.groupBox1.TabStop = false;
        // 
        // check_su
        // 
        this.check_su.Location = new Point(326, 342);
        this.check_su.Name = "check_su";
        this.check_su.Size = new Size(23, 24);
        this.check_su.TabIndex = 66;
        this.check_su.UseVisualStyleBackColor = true;
        this.check_su.CheckedChanged += new EventHandler(this.Check_suCheckedChanged);
        // 
        // label16
        // 
        this.label16.Font = new Font("Tahoma", 8.25F, FontStyle.Bold);
        this.label16.ForeColor = SystemColors.ControlText;
        this.label16.ImeMode = ImeMode.NoControl;
        this.label16.Location = new Point(152, 348);
        this.label16.Name = "label16";
        this.label16.Size = new Size(19, 17);
        this.label16.TabIndex = 65;
        this.label16.Text = "-";
        // 
        // boxi_su_loppuu
        // 
        this.boxi_su_loppuu.DropDownStyle = ComboBoxStyle.DropDownList;
        this.boxi_su_loppuu.FormattingEnabled = true;
        this.boxi_su_loppuu.Location = new Point(196, 344);
        this.boxi_su_loppuu.Name = "boxi_su_loppuu";
        this.boxi_su_loppuu.Size = new Size(93, 21);
        this.boxi_su_loppuu.TabIndex = 64;
        // 
        // boxi_su_alkaa
        // 
        this.boxi_su_alkaa.DropDownStyle = ComboBoxStyle.DropDownList;
        this.boxi_su_alkaa.FormattingEnabled = true;
        this.boxi_su_alkaa.Location = new Point(30, 344);
        this.boxi_su_alkaa.Name = "boxi_su_alkaa";
        this.boxi_su_alkaa.Size = new Size(93, 21);
        this.boxi_su_alkaa.TabIndex = 63;
        // 
        // label_sunnuntai
        // 
        this.label_sunnuntai.Font = new Font("Tahoma", 8.25F, FontStyle.Bold);
        this.label_sunnuntai.ForeColor = SystemColors.ControlText;
        this.label_sunnuntai.ImeMode = ImeMode.NoControl;
        this.label_sunnuntai.Location = new Point(30, 324);
        this.label_sunnuntai.Name = "label_sunnuntai";
        this.label_sunnuntai.Size = new Size(90, 17);
        this.label_sunnuntai.TabIndex = 62;
        this.label_sunnuntai.Text = "_Sunnuntai";
        // 
        // check_la
        // 
        this.check_la.Location = new Point(326, 298);
        this.check_la.Name = "check_la";
        this.check_la.Size = new Size(23, 24);
        this.check_la.TabIndex = 61;
        this.check_la.UseVisualStyleBackColor = true;
        this.check_la.CheckedChanged += new EventHandler(this.Check_laCheckedChanged);
        // 
        // label14
        // 
        this.label14.Font = new Font("Tahoma", 8.25F, FontStyle.Bold);
        this.label14.ForeColor = SystemColors.ControlText;
        this.label14.ImeMode = ImeMode.NoControl;
        this.label14.Location = new Point(152, 304);
        this.label14.Name = "label14";
        this.label14.Size = new Size(19, 17);
        this.label14.TabIndex = 60;
        this.label14.Text = "-";
        // 
        // boxi_la_loppuu
        // 
        this.boxi_la_loppuu.DropDownStyle = ComboBoxStyle.DropDownList;
        this.boxi_la_loppuu.FormattingEnabled = true;
        this.boxi_la_loppuu.Location = new Point(196, 300);
        this.boxi_la_loppuu.Name = "boxi_la_loppuu";
        this.boxi_la_loppuu.Size = new Size(93, 21);
        this.boxi_la_loppuu.TabIndex = 59;
        // 
        // boxi_la_alkaa
        // 
        this.boxi_la_alkaa.DropDownStyle = ComboBoxStyle.DropDownList;
        this.boxi_la_alkaa.FormattingEnabled = true;
        this.boxi_la_alkaa.Location = new Point(30, 300);
        this.boxi_la_alkaa.Name = "boxi_la_alkaa";
        this.boxi_la_alkaa.Size = new Size(93, 21);
        this.boxi_la_alkaa.TabIndex = 58;
        // 
        // label_lauantai
        // 
        this.label_lauantai.Font = new Font("Tahoma", 8.25F, FontStyle.Bold);
        this.label_lauantai.ForeColor = SystemColors.ControlText;
        this.label_lauantai.ImeMode = ImeMode.NoControl;
        this.label_lauantai.Location = new Point(30, 280);
        this.label_lauantai.Name = "label_lauantai";
        this.label_lauantai.Size = new Size(90, 17);
        this.label_lauantai.TabIndex = 57;
        this.label_lauantai.Text = "_Lauantai";
        // 
        // check_pe
        // 
        this.check_pe.Location = new Point(326, 254);
        this.check_pe.Name = "check_pe";
        this.check_pe.Size = new Size(23, 24);
        this.check_pe.TabIndex = 56;
        this.check_pe.UseVisualStyleBackColor = true;
        this.check_pe.CheckedChanged += new EventHandler(this.Check_peCheckedChanged);
        // 
        // label12
        // 
        this.label12.Font = new Font("Tahoma", 8.25F, FontStyle.Bold);
        this.label12.ForeColor = SystemColors.ControlText;
        this.label12.ImeMode = ImeMode.NoControl;
        this.label12.Location = new Point(152, 260);
        this.label12.Name = "label12";
        this.label12.Size = new Size(19, 17);
        this.label12.TabIndex = 55;
        this.label12.Text = "-";
        // 
        // boxi_pe_loppuu
        // 
        this.boxi_pe_loppuu.DropDownStyle = ComboBoxStyle.DropDownList;
        this.boxi_pe_loppuu.FormattingEnabled = true;
        this.boxi_pe_loppuu.Location = new Point(196, 256);
        this.boxi_pe_loppuu.Name = "boxi_pe_loppuu";
        this.boxi_pe_loppuu.Size = new Size(93, 21);
        this.boxi_pe_loppuu.TabIndex = 54;
        // 
        // boxi_pe_alkaa
        // 
        this.boxi_pe_alkaa.DropDownStyle = ComboBoxStyle.DropDownList;
        this.boxi_pe_alkaa.FormattingEnabled = true;
        this.boxi_pe_alkaa.Location = new Point(30, 256);
        this.boxi_pe_alkaa.Name = "boxi_pe_alkaa";
        this.boxi_pe_alkaa.Size = new Size(93, 21);
        this.boxi_pe_alkaa.TabIndex = 53;
        // 
        // label_perjantai
        // 
        this.label_perjantai.Font = new Font("Tahoma", 8.25F, FontStyle.Bold);
        this.label_perjantai.ForeColor = SystemColors.ControlText;
        this.label_perjantai.ImeMode = ImeMode.NoControl;
        this.label_perjantai.Location = new Point(30, 236);
        this.label_perjantai.Name = "label_perjantai";
        this.label_perjantai.Size = new Size(90, 17);
        this.label_perjantai.TabIndex = 52;
        this.label_perjantai.Text = "_Perjantai";
        // 
        // check_to
        // 
        this.check_to.Location = new Point(326, 210);
        this.check_to.Name = "check_to";
        this.check_to.Size = new Size(23, 24);
        this.check_to.TabIndex = 51;
        this.check_to.UseVisualStyleBackColor = true;
        this.check_to.CheckedChanged += new EventHandler(this.Check_toCheckedChanged);
        // 
        // label10
        // 
        this.label10.Font = new Font("Tahoma", 8.25F, FontStyle.Bold);
        this.label10.ForeColor = SystemColors.ControlText;
        this.label10.ImeMode = ImeMode.NoControl;
        this.label10.Location = new Point(152, 216);
        this.label10.Name = "label10";
        this.label10.Size = new Size(19, 17);
        this.label10.TabIndex = 50;
        this.label10.Text = "-";
        // 
        // boxi_to_loppuu
        // 
        this.boxi_to_loppuu.DropDownStyle = ComboBoxStyle.DropDownList;
        this.boxi_to_loppuu.FormattingEnabled = true;
        this.boxi_to_loppuu.Location = new Point(196, 212);
        this.boxi_to_loppuu.Name = "boxi_to_loppuu";
        this.boxi_to_loppuu.Size = new Size(93, 21);
        this.boxi_to_loppuu.TabIndex = 49;
        // 
        // boxi_to_alkaa
        // 
        this.boxi_to_alkaa.DropDownStyle = ComboBoxStyle.DropDownList;
        this.boxi_to_alkaa.FormattingEnabled = true;
        this.boxi_to_alkaa.Location = new Point(30, 212);
        this.boxi_to_alkaa.Name = "boxi_to_alkaa";
        this.boxi_to_alkaa.Size = new Size(93, 21);
        this.boxi_to_alkaa.TabIndex = 48;
        // 
        // label_torstai
        // 
        this.label_torstai.Font = new Font("Tahoma", 8.25F, FontStyle.Bold);
        this.label_torstai.ForeColor = SystemColors.ControlText;
        this.label_torstai.ImeMode = ImeMode.NoControl;
        this.label_torstai.Location = new Point(30, 192);
        this.label_torstai.Name = "label_torstai";
        this.label_torstai.Size = new Size(90, 17);
        this.label_torstai.TabIndex = 47;
        this.label_torstai.Text = "_Torstai";
        // 
        // check_ke
        // 
        this.check_ke.Location = new Point(326, 166);
        this.check_ke.Name = "check_ke";
        this.check_ke.Size = new Size(23, 24);
        this.check_ke.TabIndex = 46;
        this.check_ke.UseVisualStyleBackColor = true;
        this.check_ke.CheckedChanged += new EventHandler(this.Check_keCheckedChanged);
        // 
        // label8
        // 
        this.label8.Font = new Font("Tahoma", 8.25F, FontStyle.Bold);
        this.label8.ForeColor = SystemColors.ControlText;
        this.label8.ImeMode = ImeMode.NoControl;
        this.label8.Location = new Point(152, 172);
        this.label8.Name = "label8";
        this.label8.Size = new Size(19, 17);
        this.label8.TabIndex = 45;
        this.label8.Text = "-";
        // 
        // boxi_ke_loppuu
        // 
        this.boxi_ke_loppuu.DropDownStyle = ComboBoxStyle.DropDownList;
        this.boxi_ke_loppuu.FormattingEnabled = true;
        this.boxi_ke_loppuu.Location = new Point(196, 168);
        this.boxi_ke_loppuu.Name = "boxi_ke_loppuu";
        this.boxi_ke_loppuu.Size = new Size(93, 21);
        this.boxi_ke_loppuu.TabIndex = 44;
        // 
        // boxi_ke_alkaa
        // 
        this.boxi_ke_alkaa.DropDownStyle = ComboBoxStyle.DropDownList;
        this.boxi_ke_alkaa.FormattingEnabled = true;
        this.boxi_ke_alkaa.Location = new Point(30, 168);
        this.boxi_ke_alkaa.Name = "boxi_ke_alkaa";
        this.boxi_ke_alkaa.Size = new Size(93, 21);
        this.boxi_ke_alkaa.TabIndex = 43;
        // 
        // label_keskiviikko
        // 
        this.label_keskiviikko.Font = new Font("Tahoma", 8.25F, FontStyle.Bold);
        this.label_keskiviikko.ForeColor = SystemColors.ControlText;
        this.label_keskiviikko.ImeMode = ImeMode.NoControl;
        this.label_keskiviikko.Location = new Point(30, 148);
        this.label_keskiviikko.Name = "label_keskiviikko";
        this.label_keskiviikko.Size = new Size(90, 17);
        this.label_keskiviikko.TabIndex = 42;
        this.label_keskiviikko.Text = "_Keskiviikko";
        // 
        // check_ti
        // 
        this.check_ti.Location = new Point(326, 122);
        this.check_ti.Name = "check_ti";
        this.check_ti.Size = new Size(23, 24);
        this.check_ti.TabIndex = 41;
        this.check_ti.UseVisualStyleBackColor = true;
        this.check_ti.CheckedChanged += new EventHandler(this.Check_tiCheckedChanged);
        // 
        // label6
        // 
        this.label6.Font = new Font("Tahoma", 8.25F, FontStyle.Bold);
        this.label6.ForeColor = SystemColors.ControlText;
        this.label6.ImeMode = ImeMode.NoControl;
        this.label6.Location = new Point(152, 128);
        this.label6.Name = "label6";
        this.label6.Size = new Size(19, 17);
        this.label6.TabIndex = 40;
        this.label6.Text = "-";
        // 
        // boxi_ti_loppuu
        // 
        this.boxi_ti_loppuu.DropDownStyle = ComboBoxStyle.DropDownList;
        this.boxi_ti_loppuu.FormattingEnabled = true;
        this.boxi_ti_loppuu.Location = new Point(196, 124);
        this.boxi_ti_loppuu.Name = "boxi_ti_loppuu";
        this.boxi_ti_loppuu.Size = new Size(93, 21);
        this.boxi_ti_loppuu.TabIndex = 39;
        // 
        // boxi_ti_alkaa
        // 
        this.boxi_ti_alkaa.DropDownStyle = ComboBoxStyle.DropDownList;
        this.boxi_ti_alkaa.FormattingEnabled = true;
        this.boxi_ti_alkaa.Location = new Point(30, 124);
        this.boxi_ti_alkaa.Name = "boxi_ti_alkaa";
        this.boxi_ti_alkaa.Size = new Size(93, 21);
        this.boxi_ti_alkaa.TabIndex = 38;
        // 
        // label_tiistai
        // 
        this.label_tiistai.Font = new Font("Tahoma", 8.25F, FontStyle.Bold);
        this.label_tiistai.ForeColor = SystemColors.ControlText;
        this.label_tiistai.ImeMode = ImeMode.NoControl;
        this.label_tiistai.Location = new Point(30, 104);
        this.label_tiistai.Name = "label_tiistai";
        this.label_tiistai.Size = new Size(90, 17);
        this.label_tiistai.TabIndex = 37;
        this.label_tiistai.Text = "_Tiistai";
        // 
        // check_ma
        // 
        this.check_ma.Location = new Point(326, 78);
        this.check_ma.Name = "check_ma";
        this.check_ma.Size = new Size(23, 24);
        this.check_ma.TabIndex = 36;
        this.check_ma.UseVisualStyleBackColor = true;
        this.check_ma.CheckedChanged += new EventHandler(this.Check_maCheckedChanged);
        // 
        // label5
        // 
        this.label5.Font = new Font("Tahoma", 8.25F, FontStyle.Bold);
        this.label5.ForeColor = SystemColors.ControlText;
        this.label5.ImeMode = ImeMode.NoControl;
        this.label5.Location = new Point(152, 84);
        this.label5.Name = "label5";
        this.label5.Size = new Size(19, 17);
        this.label5.TabIndex = 35;
        this.label5.Text = "-";
        // 
        // boxi_ma_loppuu
        // 
        this.boxi_ma_loppuu.DropDownStyle = ComboBoxStyle.DropDownList;
        this.boxi_ma_loppuu.FormattingEnabled = true;
        this.boxi_ma_loppuu.Location = new Point(196, 80);
        this.boxi_ma_loppuu.Name = "boxi_ma_loppuu";
        this.boxi_ma_loppuu.Size = new Size(93, 21);
        this.boxi_ma_loppuu.TabIndex = 34;
        // 
        // boxi_ma_alkaa
        // 
        this.boxi_ma_alkaa.DropDownStyle = ComboBoxStyle.DropDownList;
        this.boxi_ma_alkaa.FormattingEnabled = true;
        this.boxi_ma_alkaa.Location = new Point(30, 80);
        this.boxi_ma_alkaa.Name = "boxi_ma_alkaa";
        this.boxi_ma_alkaa.Size = new Size(93, 21);
        this.boxi_ma_alkaa.TabIndex = 33;
        // 
        // label4
        // 
        this.label4.Font = new Font("Tahoma", 8.25F, FontStyle.Bold);
        this.label4.ForeColor = Color.Red;
        this.label4.ImeMode = ImeMode.NoControl;
        this.label4.Location = new Point(292, 31);
        this.label4.Name = "label4";
        this.label4.Size = new Size(82, 17);
        this.label4.TabIndex = 8;
        this.label4.Text = "_Ei auki";
        this.label4.TextAlign = ContentAlignment.TopCenter;
        // 
        // label3
        // 
        this.label3.Font = new Font("Tahoma", 8.25F, FontStyle.Bold);
        this.label3.ForeColor = Color.Red;
        this.label3.ImeMode = ImeMode.NoControl;
        this.label3.Location = new Point(193, 31);
        this.label3.Name = "label3";
        this.label3.Size = new Size(69, 17);
        this.label3.TabIndex = 7;
        this.label3.Text = "_Paattyen";
        // 
        // label2
        // 
        this.label2.Font = new Font("Tahoma", 8.25F, FontStyle.Bold);
        this.label2.ForeColor = Color.Red;
        this.label2.ImeMode = ImeMode.NoControl;
        this.label2.Location = new Point(149, 31);
        this.label2.Name = "label2";
        this.label2.Size = new Size(19, 17);
        this.label2.TabIndex = 6;
        this.label2.Text = "-";
        // 
        // label1
        // 
        this.label1.Font = new Font("Tahoma", 8.25F, FontStyle.Bold);
        this.label1.ForeColor = Color.Red;
        this.label1.ImeMode = ImeMode.NoControl;
        this.label1.Location = new Point(30, 31);
        this.label1.Name = "label1";
        this.label1.Size = new Size(76, 17);
        this.label1.TabIndex = 5;
        this.label1.Text = "_Alkaen";
        // 
        // label_maanantai
        // 
        this.label_maanantai.Font = new Font("Tahoma", 8.25F, FontStyle.Bold);
        this.label_maanantai.ForeColor = SystemColors.ControlText;
        this.label_maanantai.ImeMode = ImeMode.NoControl;
        this.label_maanantai.Location = new Point(30, 60);
        this.label_maanantai.Name = "label_maanantai";
        this.label_maanantai.Size = new Size(90, 17);
        this.label_maanantai.TabIndex = 4;
        this.label_maanantai.Text = "_Maanantai";
        // 
        // AukioloTab
        // 
        this.AutoScaleDimensions = new SizeF(6F, 13F);
        this.AutoScaleMode = AutoScaleMode.Font;
        this.Controls.Add(this.groupBox1);
        this.Name = "Aukiolonakyma";
        this.Size = new Size(380, 397);
        this.groupBox1.ResumeLayout(false);
        this.ResumeLayout(false);
    }
}
