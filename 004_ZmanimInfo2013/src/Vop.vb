Option Strict On

''' <summary>
''' These are option names used as string keys; values are compared exactly as written.
''' </summary>
Public Class Vop
    ''' <summary>
    ''' Holds the option names as public string constants, so other code can name an option by
    ''' identifier instead of retyping its text. Because these are Const, their values are compiled
    ''' into any code that uses them. Changing a value therefore means recompiling that code, and it
    ''' also stops older saved or compared text from matching.
    ''' </summary>
    Private P As String = "٠١٢٣٤٥٦٧٨٩"

    ''' <summary>
    ''' Only a few identifiers here match their values. Most turn spaces into underscores or add a
    ''' prefix. For example, Begin_Kiddush_3 holds "Begin Kiddush 3", so you cannot work out a key
    ''' from its identifier.
    ''' </summary>
    Public Const CurrentTime As String = "CurrentTime"
    Public Const BarMitzvaAfter As String = "Bar Mitzva After"
    Public Const BarMitzvaBefore As String = "Bar Mitzva Before"
    ''' <summary>
    ''' The "c" at the start of these identifiers is not part of the value. cCivil holds "Civil" and
    ''' cTokachinsky holds "Tokachinsky".
    ''' </summary>
    Public Const cCivil As String = "Civil"
    ''' <summary>
    ''' "Hebrew" is also the value of N.CN_HebName.
    ''' </summary>
    Public Const cHebrew As String = "Hebrew"
    Public Const cLimudim As String = "Limudim"
    Public Const cTime As String = "Time"
    Public Const cAstronomy As String = "Astronomy"
    Public Const cTokachinsky As String = "Tokachinsky"
    ''' <summary>
    ''' Molad and Molad_0 share the same start, so a prefix test for "Molad" would match both. Only
    ''' an exact comparison tells them apart.
    ''' </summary>
    Public Const Molad As String = "Molad"
    Public Const Molad_0 As String = "Molad_0"
    Public Const Begin_Kiddush_3 As String = "Begin Kiddush 3"
    Public Const Begin_Kiddush_7 As String = "Begin Kiddush 7"
    Public Const End_Kiddush As String = "End Kiddush"
    Public Const End_Kiddush_15 As String = "End Kiddush 15"
    Public Const LevanaZmanim As String = "Levana Zmanim"
    Public Const Daf_Yerushalmi As String = "Daf Yerushalmi"
    Public Const Daf_Yomi_Bably As String = "Daf Yomi Bably"
    Public Const Daily_Mishna_Yomit As String = "Mishna Yomit"
    Public Const Rambam613 As String = "Rambam 613"
    Public Const Rambam_3_pereq As String = "Rambam 3 pereq"
    Public Const Rambam_daily_pereq As String = "Rambam daily pereq"
    ''' <summary>
    ''' As text in a Windows Forms control that uses mnemonics, "&amp;&amp;" shows as a single
    ''' "&amp;". As a key, the doubled form is what gets compared.
    ''' </summary>
    Public Const Day_a_Month As String = "Day && Month"
    ''' <summary>
    ''' Each ampersand is doubled on its own, so this three-part key has two "&amp;&amp;" pairs.
    ''' </summary>
    Public Const Day_a_Month_a_Year As String = "Day && Month && Year"
    Public Const Heb_Month_a_Year As String = "Heb Month && Year"
    ''' <summary>
    ''' Heb_Month and Month share the value "Month", so a lookup by value cannot tell them apart.
    ''' </summary>
    Public Const Heb_Month As String = "Month"
    Public Const Civil_Month_a_Year As String = "Civil Month && Year"
    Public Const Day_of_month As String = "Day of month"
    Public Const Day_of_week As String = "Day of week"
    Public Const Days_from_Hyear_start As String = "Days from Hyear start"
    Public Const Days_from_year_start As String = "Days from year start"
    Public Const Description As String = "Description"
    Public Const Description_Parasha As String = "Description && Parasha"
    Public Const NextParashaIfChag As String = "Next Parasha If Chag"
    ''' <summary>
    ''' The time formats combine a 12h or 24h clock with a rounding or precision choice. In this
    ''' list, only the closest-minute variants have a "Plus Sign" form.
    ''' </summary>
    Public Const h12h_Closest_minute As String = "12h Closest minute"
    Public Const h12h_Closest_minute_Plus_Sign As String = "12h Closest minute Plus Sign"
    Public Const h24h_Closest_minute_Plus_Sign As String = "24h Closest minute Plus Sign"
    Public Const h12h_Next_minute As String = "12h Next minute"
    ''' <summary>
    ''' "mintue" is part of the key, here and in h24h_Previous_mintue.
    ''' </summary>
    Public Const h12h_Previous_mintue As String = "12h Previous mintue"
    Public Const h12h_with_seconds As String = "12h with seconds"
    ''' <summary>
    ''' These keys contain non-ASCII fraction characters, so the file encoding must keep them
    ''' intact.
    ''' </summary>
    Public Const h12h1_4_1_2_3_4 As String = "12h ¼ ½ ¾"
    Public Const h24h1_4_1_2_3_4 As String = "24h ¼ ½ ¾"
    Public Const h24h_Closest_minute As String = "24h Closest minute"
    Public Const h24h_Next_minute As String = "24h Next minute"
    Public Const h24h_Previous_mintue As String = "24h Previous mintue"
    Public Const h24h_with_seconds As String = "24h with seconds"
    ''' <summary>
    ''' Here the 15/30/45 quarter marks are written as plain digits. This differs from the
    ''' fraction-character keys above.
    ''' </summary>
    Public Const h24h_15_30_45 As String = "24h 15 30 45"
    Public Const h12h_15_30_45 As String = "12h 15 30 45"
    Public Const FixedText As String = "Fixed Text"
    Public Const Kriat_Hatora As String = "Kriat Hatora"
    Public Const Month As String = "Month"
    Public Const Month_a_Day As String = "Month && Day"
    Public Const Month_a_Day_a_Year As String = "Month && Day && Year"
    Public Const Parasha As String = "Parasha"
    Public Const Personal As String = "Personal"
    Public Const RelativeHour As String = "Relative Hour"
    Public Const Sefirat_Haomer As String = "Sefirat Haomer"
    Public Const Tachanun As String = "Tachanun"
    Public Const Tachanun_Mincha As String = "Tachanun Mincha"
    Public Const PirkeAvot As String = "Pirke Avot"
    Public Const Halacha_Yomit As String = "Halacha Yomit"
    Public Const Halacha_Yomit_Weekly As String = "Halacha Yomit Weekly"
    Public Const Barech_Alenu As String = "Barech Alenu"
    Public Const Mashiv_Haruach As String = "Mashiv Haruach"
    Public Const Moon_Rising As String = "Moon Rising"
    Public Const Moon_Setting As String = "Moon Setting"
    Public Const Moon_Transit As String = "Moon Transit"
    Public Const Real_Tkufa As String = "Real Tkufa"
    ''' <summary>
    ''' From here, most values use underscores and no spaces. Letter case also differs, as in
    ''' "Tak_Alot" against "tak_Mg". An exact, case-sensitive comparison treats these as distinct,
    ''' so their case must be kept.
    ''' </summary>
    Public Const ChagOrChol As String = "ChagOrChol"
    Public Const Tak_Alot As String = "Tak_Alot"
    Public Const tak_Mg As String = "tak_Mg"
    Public Const tak_Motzae As String = "tak_Motzae"
    Public Const tak_Sof_KS As String = "tak_Sof_KS"
    Public Const tak_Sof_KS_GR As String = "tak_Sof_KS_GR"
    Public Const tak_Sof_TF_GR As String = "tak_Sof_TF_GR"
    Public Const tak_Sunrise As String = "tak_Sunrise"
    Public Const tak_Sunset As String = "tak_Sunset"
    ''' <summary>
    ''' The Weekly keys are separate values from the daily ones, "Daf Yomi Bably" and "Mishna
    ''' Yomit", so each needs its own check.
    ''' </summary>
    Public Const Weekly_Daf_Yomi As String = "Weekly Daf Yomi"
    Public Const Weekly_Mishna_Yomit As String = "Weekly Mishna Yomit"
    Public Const Weeks_numbers As String = "Weeks numbers"
    ''' <summary>
    ''' "Year" also appears inside several longer keys, such as "Day &amp;&amp; Month &amp;&amp;
    ''' Year". A substring test would match all of them, and only an exact comparison selects this
    ''' one.
    ''' </summary>
    Public Const Year As String = "Year"

End Class
