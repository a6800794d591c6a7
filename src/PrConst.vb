''' <summary>
''' Holds the application's shared constants, default values, display texts and global switches, and
''' its init routine fills the lookup arrays and run-time settings that cannot be constants. Most
''' members are Const strings, and their text is copied into every place that uses them. init must
''' run before bufHPRVersion, bundesLand, bundesLandOst, Tab_LBS, Tab_BSG or monText are read,
''' because until then they hold Nothing. init also pairs provider kinds from providerFactory with
''' file endings on HPRDB.provider, so database access depends on it having run.
''' </summary>
Module PrConst

    Friend is64Bit As Boolean
    '12.2021 - Planungsindividuell --> RT2018G
    Friend Const RT2018G = "Heubeck2018G" 'als Beispiel
    '04.2021 - DAV2004R raus
    Friend Const RT2005G = "Heubeck2005G" 'als Beispiel
    Friend Const RT1998 = "Heubeck1998"    'als Beispiel
    '12.2022: wieder rein
    Friend Const dav2004R = "DAV 2004 R" ' als Beispiel 
    Friend Const RTDemo = "Demorichttafel"
    ''' <summary>
    ''' Filled by init with the formatted application version, and Nothing before init has run.
    ''' </summary>
    Friend bufHPRVersion As String

    ''' <summary>
    ''' These switches are Const, so code that branches on them is fixed when the program is built,
    ''' and changing one needs a rebuild rather than a setting.
    ''' </summary>
    Friend Const beteiligungsfaktorAlsLebenserwartung As Boolean = False
    Friend Const korrekturPUC_Invalidenanteil As Boolean = True
    Friend Const Korrektur_trend_exaktesAlter As Boolean = True
    Friend Const keinMNTelEhemAktiveVektor As Boolean = True
    Friend Const keinMNTelEhemAktiveRG As Boolean = False

    Friend Const isHpr5 As Boolean = False

    'Options-Link
    Friend Const dateKeys As String = "1234567890." & Chr(8) & Chr(22) & Chr(3) & "vcx"
    ''' <summary>
    ''' The allowed-key sets differ only in their leading characters: dateKeys permits digits and
    ''' '.', decimalKeys adds ',', numericKeys permits digits only, and negativDecimalKeys also
    ''' permits '-'. All four end with the same three control characters and the letters v, c and x.
    ''' </summary>
    Friend Const decimalKeys As String = "1234567890,." & Chr(8) & Chr(22) & Chr(3) & "vcx"
    Friend Const numericKeys As String = "1234567890" & Chr(8) & Chr(22) & Chr(3) & "vcx"
    Friend Const negativDecimalKeys As String = "-1234567890,." & Chr(8) & Chr(22) & Chr(3) & "vcx"

    'Defaults
    Friend defaultRichttafel As String
    Friend Const defRenteAb As Integer = 65
    Friend Const defRenteFWBAb = "G"
    Friend Const defWaisenEndAlter As Integer = 27
    ''' <summary>
    ''' These interest rates are stored as text with a comma as the decimal separator ("5,5" rather
    ''' than 5.5). Turning them into numbers therefore depends on a culture that reads the comma as
    ''' the decimal point, which matches decimalKeys allowing ','.
    ''' </summary>
    Friend Const EStGRechnungsZinsVers As String = "6"
    Friend Const EStGRechnungsZinsBH As String = "5,5"
    Friend Const EStGRechnungsZinsATZ As String = "5,5"
    Friend Const defRechnungsZinsJubi As String = "5,5"
    Friend Const defBilmon As Integer = 12

    Friend Const defAnrSVProzent As Integer = 100
    Friend Const defSVAnrechEUR As Integer = 9999
    Friend Const defRenend As Integer = 115

    Friend Const defAnzZahlungen As Integer = 13
    Friend Const defHrWert As Integer = 60

    Friend Const defEmailAdresse As String = "support@vendor.example"
    Friend def_RUFaktor As String
    ''' <summary>
    ''' defaultabfrage hat auch keine Bedeutung mehr.
    ''' </summary>
    Friend Function defProjektSpez() As String
        ' The function is declared As String, so the Integer literals are converted on return. The
        ' caller receives "32" when customer equals the single name tested and "0" for any other
        ' value, including an unassigned customer, which compares as an empty string.
        Select Case customer
            Case "LANNEREN"
                Return 32
            Case Else
                Return 0
        End Select
    End Function

    Friend Const defAnzahlTeilwertZeilen As String = "5"
    ' nur ansetzbar für Rentner(innen), wenn keine Vf jünger 41 Jahre 
    Friend Const defBeihilfeTarif = "Beispieltarif"

    ''' <summary>
    ''' These are short vector keys; the combined keys further down are exact concatenations, for
    ''' example vekAr &amp; vekSg gives "ArSg".
    ''' </summary>
    Friend Const vekAr As String = "Ar"
    Friend Const vekArh As String = "Arh"
    Friend Const vekIr As String = "Ir"
    Friend Const vekIrh As String = "Irh"

    Friend Const vekHr As String = "Hr"
    Friend Const vekSg As String = "Sg"

    Friend Const vekArSg As String = "ArSg"
    Friend Const vekIrSg As String = "IrSg"

    ''' <summary>
    ''' The members take the implicit values 0, 1 and 2 in declaration order, so reordering them
    ''' changes the number each one stands for.
    ''' </summary>
    Friend Enum BesoldungsTabelle
        amStichtagGueltig
        höchsteBekannte
        konkret
    End Enum

    Friend Const vektorIndividuell As String = "Individuell"
    ''' <summary>
    ''' keineDynamikAlt and keineDynamik are different texts, so a comparison against only one of
    ''' them does not match the other.
    ''' </summary>
    Friend Const keineDynamikAlt As String = "Keine Dynamik"
    Friend Const keineDynamik As String = "Keine"
    Friend Const steigerungArtBetr As String = "Steigerung (Betrag)"
    Friend Const steigerungArtProz As String = "Steigerung (Prozent)"
    Friend Const steigerungArtZielWert As String = "Zielwert"
    Friend Const steigerungMNtelStartDat As String = "m/n-tel ab Startdatum"
    Friend Const steigerungMNtelZugang As String = "m/n-tel ab Eintritt"
    Friend Const steigerungMNtelZusage As String = "m/n-tel ab Zusage"
    Friend Const steigerungGehalt As String = "Gehaltsabhängig (Steigerung %)"
    Friend Const steigerungBeamtenRecht As String = "Beamtenrecht"
    Friend Const steigerungMNtelbis65 As String = "m/n-tel bis 65 + Steigerung %"
    Friend Const keineBegrenzung As String = "Keine Begrenzung"
    Friend Const begrenzungAnzahl As String = "(maximale) Anzahl Steigerungen"
    Friend Const begrenzungBetrag As String = "Begrenzung auf Höchstbetrag"

    Friend Const prGeschlM As String = "männlich"
    Friend Const prGeschlW As String = "weiblich"
    Friend Const prDvFSJ As String = "Freistellungsjahr"
    Friend Const prDvAkt As String = "Aktive(r)"
    Friend Const prDvEAkt As String = "ehem. Aktive(r)"
    Friend Const prDvRent As String = "Rentner(in)"
    ''' <summary>
    ''' Holds exactly the same text as prDvAltersgeldEmpf, so a string comparison cannot tell the
    ''' two constants apart.
    ''' </summary>
    Friend Const prdvAG As String = "Altersgeldempfänger"
    Friend Const prDvVersorgEmpf As String = "Versorgungsempfänger"

    Friend Const prDvDiensunf As String = "Dienstunfähig"
    Friend Const prDvWi As String = "Witwe(r)"
    Friend Const prDvWa As String = "Waise"
    Friend Const prDvWaiseLebenslang As String = "Waise (lebensl. Zahlung)"
    Friend Const prDvInvalide As String = "Invalide"
    Friend Const prDvBAZSachsen As String = "Beamte auf Zeit"
    Friend Const prDvAltersgeldEmpf As String = "Altersgeldempfänger"
    Friend Const prDvRAG As String = "ruhender Altersgeldempfänger"
    Friend Const prVrBea As String = "Beamtenversorgung"
    Friend Const prDvAW As String = "Witwenaltersgeld"
    Friend Const prDvAWA As String = "Waisenaltersgeld"
    Friend Const prDvAWB As String = "Waisenaltersgeld (lebensl.)"
    Friend Const prDvAI As String = "Invalidenaltersgeld"

    Friend Const prVrDyn As String = "Dynamik"
    Friend Const prVrKap As String = "Kapitalzusage"
    Friend Const prVrGehalt As String = "Gehaltsabhängig"

    Friend Const prFzUnb As String = "unbekannt"
    Friend Const prFzLed As String = "ledig"
    Friend Const prFzVerh As String = "verheiratet"
    Friend Const prFzverhB As String = "verh. beide im öff. Dienst"

    Friend Const prZulKeine As String = "keine"
    Friend Const prZulTech As String = "Technikerzulage"
    Friend Const prZulFeu As String = "Feuerwehrzulage"
    Friend Const prOZulFeu As String = "Feuerwehrbeamter ohne Feuerwehrzulage"
    Friend Const prZulHVB10000 As String = "HVB bis 10.000 Einw."
    Friend Const prZulHVB400000 As String = "HVB ab 400.000 Einw."
    Friend Const prZulRegionspraesident = "Regionspräsident(in)"

    Friend Const fbgEStG As String = "EStG"
    Friend Const fbgIndiv As String = "individuell"
    Friend Const fbgEintritt As String = "Eintritt"
    Friend Const fbgZusage As String = "Zusage"

    Friend Const rDynJEnde As String = "Jahresende"
    Friend Const rDynVerteil As String = "gleichmäßig"

    Friend Const agVoll As String = "voll"
    Friend Const agAnteil As String = "anteilig"
    Friend Const const_vtalter As String = "vt"
    Friend Const const_genauesalter As String = "genau"

    Friend Const zgEStG As String = "EStG"
    Friend Const zgMandantEStG As String = "EStG Zinssätze"
    Friend Const zgIndiv As String = "individuell"
    Friend Const zgRG As String = "(Rechengrundlagen)"

    Friend Const AlterGenau As String = "G"
    Friend Const AlterOption As String = "O"

    Friend Const nvAlt As String = "bis 2007:BMF IV A 6 - S 2176-1/03"
    Friend Const nvNeu As String = "ab  2007:BMF IV B 2 - S 2176/07/0003"

    ''' <summary>
    ''' Has the same text as nvAlt, so the default selects the first of the two texts.
    ''' </summary>
    Friend Const defNv As String = "bis 2007:BMF IV A 6 - S 2176-1/03"

    Friend Const jubiPauschal As String = "Pauschalwertverfahren"
    Friend Const jubiTWV As String = "Teilwertverfahren"
    Friend Const jubiVM As String = "Versicherungsmathematisch"
    ''' <summary>
    ''' Stays Nothing until init creates it, and is keyed by state name.
    ''' </summary>
    Friend bundesLandOst As Collection


    Friend Const vorlageHGBTeilWertVerfahrenSHOW As String = "HGB Teilwertverfahren"
    Friend Const vorlageESTGSHOW As String = "EStG Teilwertverfahren"
    Friend Const vorlageHGBBilmogSHOW As String = "HGB Anwartschaftsbarwertverfahren"

    Friend Const vorlageMODTwvSHOW As String = "HGB modifiziertes Teilwertverfahren nach Engbroks"
    Friend Const vorlagehgbPUCSHOW As String = "HGB Anwartschaftsbarwertverfahren (PUC)"
    Friend Const vorlageIFRSSHOW As String = "IFRS (IAS 19) Anwartschaftsbarwertverfahren"

    ''' <summary>
    ''' The numbers in these declarations are upper bounds, so the arrays have 8, 32, 13 and 18
    ''' elements. init fills every index from 0 to each bound.
    ''' </summary>
    Friend Tab_LBS(7) As String
    Friend Tab_BSG(31) As String
    Friend monText(12) As String
    Friend bundesLand(17) As String

    Friend Const m As Integer = 0
    Friend Const w As Integer = 1

    Friend Const RentenTrendVSDynamik As String = "Eine Rentendynamik bei der Person hat Vorrang zum Rententrend RG"
    Friend Const RentenTrendPlusDynamik As String = "Eine Rentendynamik bei der Person wird auf den Rententrend addiert"

    Friend Const mntelDegressivAbEin As String = "Kürzung nach degressivem m/n-tel"
    Friend Const mntelDegressivAbZusage As String = "Kürzung nach degressivem m/n-tel ab Zusage"
    Friend Const mntelTORLALIN As String = "m/n-tel TORLALIN"
    Friend Const mntelDegrTORLALIN As String = "degressives m/n-tel TORLALIN"
    Friend Const mntelAbEintritt As String = "Kürzung nach m/n-tel ab Eintritt"
    Friend Const mntelAbZusage As String = "Kürzung nach m/n-tel ab Zusage"
    Friend Const mntelProgressiv As String = "progressives m/n-tel"
    Friend Const mntelProgressivAbEin As String = "progressives m/n-tel ab Eintritt"
    Friend Const mntelCSCEintritt As String = "Dienstzeitaufwand (CSC) ab Eintritt"
    Friend Const mntelCSCZusage As String = "Dienstzeitaufwand (CSC) ab Zusage"
    Friend Const mntelKeinAberProgressiv As String = "Keine m/n-tel Kürzung (progressiv)"
    Friend Const mntelBeiVlNicht As String = "Keine m/n-tel Kürzung"
    Friend Const infoTag As String = "Berechnungsdetails"


    Friend Const prognoseStTagAlle As String = "alle angegebenen Erhöhungen werden ab dem Berechnungsstichtag verwendet"
    Friend Const prognoseBekanntAb As String = "jede angegebene Erhöhung wird erst ab dem jeweiligen 'bekannt ab' verwendet"
    Friend Const prognoseStTag As String = "jede angegebene Erhöhung wird erst ab dem angegebenen Stichtag verwendet"

    Friend Const besTabHoechstBekannt As String = "höchste bekannte Besoldungstabelle"
    Friend Const besTabHoechstBekanntALT As String = "höchste bekannte Erhöhung"
    Friend Const besTabAktuellGeltende As String = "zum Stichtag gültige"

    Friend Const namePlanung As String = "Planungsbaustein.exe"
    Friend Const nameExportbaustein As String = "SyraVan.exe"

    'Anpassung Ausfallrisiko       10.08.2010
    Friend Const flKeine As String = "Keine"
    Friend Const flHeubeck As String = "nach Heubeck"
    Friend Const flLinear As String = "Linear"

    'Anpassung Ausfallrisiko       10.08.2010

    'Downgrading
    Friend customer As String
    ''' <summary>
    ''' Evaluated once, when the module is first accessed, from the system clock. It gives 31
    ''' December of the year before the current one and does not move if the program keeps running
    ''' past a year end.
    ''' </summary>
    Friend defStichtag As Date = DateSerial(Now.Year - 1, 12, 31)
    Friend isSimulationBWTab As Boolean = False
    Friend isSimulationBWTabErweitern As Boolean = False


    ''' <summary>
    ''' Unlike the constants above, these flags are mutable variables with False as their starting
    ''' value, so they can be switched at run time.
    ''' </summary>
    Friend LANNERENVersion As Boolean = False
    Friend TORLALINVersion As Boolean = False
    Friend BRIVOFENVersion As Boolean = False
    Friend lanlalixVersion As Boolean = False
    Friend ZENLEZOVersion As Boolean = False
    Friend SelreLorVersion As Boolean = False
    Friend IxvizaVersion As Boolean = False
    Friend EVTAVIKVersion As Boolean = False
    Friend ZALTETIXVersion As Boolean = False
    Friend ValdaroVersion As Boolean = False
    Friend BSSleereUmsetzungslogik As Boolean = False
    Friend fehlerBeihIR As Boolean = False
    ''' <summary>
    ''' Starts as True, unlike the flags next to it.
    ''' </summary>
    Friend rentenDynFJ As Boolean = True
    Friend showRentnerEndalter As Boolean = False

    Friend Const minGRVJahre = 5

    Friend Const jubiAllgemeinImmer = "immer verwenden"
    Friend Const jubiAllgemeinVorgabe = "als Vorgabe"
    Friend Const jubiAllgemeinNie = "nicht verwenden"

    Friend Const mindestDienstZeit As Integer = 5

    Friend Const lblBerechnungsVariante As String = "Teilwertverfahren"

    ''' <summary>
    ''' Runs once at startup to build the version text, register the provider kinds and fill the
    ''' lookup arrays and the collection. The collection is filled from the array, so their order
    ''' inside the routine matters.
    ''' </summary>
    Friend Sub init()
        Try
            Dim ver As Version = My.Application.Info.Version

            If stufe.Length = 0 Then
                ' GlobalVars stufe would be set to empty in a magplus build
                bufHPRVersion = ver.Major & "." & "0" & "." & ver.Build & "." & ver.Revision
            ElseIf isDemoLizenz Then
                bufHPRVersion = ver.Major & "." & "0" & "." & ver.Build & "." & ver.Revision & "D"
            Else
                bufHPRVersion = ver.Major & "." & "0" & "." & ver.Build & "." & ver.Revision
            End If

            ver = Nothing

            ' Pairs the strings "mdb" and "hpr" with JET and "accdb" with OLEDB. In
            ' providerFactory both kinds produce the same OleDb classes.
            With HPRDB.provider
                .Add(providerFactory.AdoNetProvider.JET, "mdb")
                .Add(providerFactory.AdoNetProvider.JET, "hpr") '24.06.2024
                .Add(providerFactory.AdoNetProvider.OLEDB, "accdb")
            End With

            '' must init textual representation of Baden-Württemberg
            '' as it may be used to fill respective combobox
            bundesLand(0) = "Bund"
            bundesLand(1) = "Baden-Württemberg"
            bundesLand(2) = "Bayern"
            bundesLand(3) = "Berlin"
            bundesLand(4) = "Brandenburg"
            bundesLand(5) = "Bremen"
            bundesLand(6) = "Hamburg"
            bundesLand(7) = "Hessen"
            bundesLand(8) = "Mecklenburg-Vorpommern"
            bundesLand(9) = "Niedersachsen"
            bundesLand(10) = "Nordrhein-Westfalen"
            bundesLand(11) = "Rheinland-Pfalz"
            bundesLand(12) = "Saarland"
            bundesLand(13) = "Sachsen"
            ' Index 14 holds a single space instead of a state name, which keeps Sachsen-Anhalt at
            ' 15 and Thüringen at 17. Any code that picks states by index relies on these
            ' positions.
            bundesLand(14) = " "
            bundesLand(15) = "Sachsen-Anhalt"
            bundesLand(16) = "Schleswig-Holstein"
            bundesLand(17) = "Thüringen"

            ' The state names serve as keys and empty strings as values, so only membership by key
            ' carries meaning. Key lookups in a VB Collection ignore case. It reads indices 3, 4,
            ' 8, 13, 15 and 17 of bundesLand, so it must be filled after the array. Creating a new
            ' Collection on each call avoids a duplicate-key error if init runs again.
            bundesLandOst = New Collection
            bundesLandOst.Add("", bundesLand(3))
            bundesLandOst.Add("", bundesLand(4))
            bundesLandOst.Add("", bundesLand(8))
            bundesLandOst.Add("", bundesLand(13))
            bundesLandOst.Add("", bundesLand(15))
            bundesLandOst.Add("", bundesLand(17))


            ' Index 0 is the entry for values that cannot be classified, so valid codes start at
            ' 1.
            Tab_LBS(0) = "nicht einzuordnen"
            Tab_LBS(1) = "einfacher Dienst"
            Tab_LBS(2) = "mittlerer Dienst bis A09"
            Tab_LBS(3) = "gehobener Dienst ab A09"
            Tab_LBS(4) = "höherer Dienst"
            Tab_LBS(5) = "mittl. Dienst mit Amtszul. A09"
            Tab_LBS(6) = "geh. Dienst mit Amtszul. A13"
            Tab_LBS(7) = "geh. Dienst A09 mit Amtszul."

            ' Index 0 is a single space. Indices 1 to 16 are A01 to A16, 17 to 27 are B01 to B11,
            ' and 28 to 31 are C01 to C04. For example, index 9 is "A09" and index 17 is "B01".
            Tab_BSG(0) = " "
            Tab_BSG(1) = "A01"
            Tab_BSG(2) = "A02"
            Tab_BSG(3) = "A03"
            Tab_BSG(4) = "A04"
            Tab_BSG(5) = "A05"
            Tab_BSG(6) = "A06"
            Tab_BSG(7) = "A07"
            Tab_BSG(8) = "A08"
            Tab_BSG(9) = "A09"
            Tab_BSG(10) = "A10"
            Tab_BSG(11) = "A11"
            Tab_BSG(12) = "A12"
            Tab_BSG(13) = "A13"
            Tab_BSG(14) = "A14"
            Tab_BSG(15) = "A15"
            Tab_BSG(16) = "A16"
            Tab_BSG(17) = "B01"
            Tab_BSG(18) = "B02"
            Tab_BSG(19) = "B03"
            Tab_BSG(20) = "B04"
            Tab_BSG(21) = "B05"
            Tab_BSG(22) = "B06"
            Tab_BSG(23) = "B07"
            Tab_BSG(24) = "B08"
            Tab_BSG(25) = "B09"
            Tab_BSG(26) = "B10"
            Tab_BSG(27) = "B11"
            Tab_BSG(28) = "C01"
            Tab_BSG(29) = "C02"
            Tab_BSG(30) = "C03"
            Tab_BSG(31) = "C04"

            ' Index 0 is left empty so that month numbers 1 to 12 index directly, for example
            ' monText(3) gives "März".
            monText(0) = ""
            monText(1) = "Januar"
            monText(2) = "Februar"
            monText(3) = "März"
            monText(4) = "April"
            monText(5) = "Mai"
            monText(6) = "Juni"
            monText(7) = "Juli"
            monText(8) = "August"
            monText(9) = "September"
            monText(10) = "Oktober"
            monText(11) = "November"
            monText(12) = "Dezember"

        Catch ex As Exception
            ' Any exception shows the message and stack trace in a box and then returns normally.
            ' Every step after the failing one stays unset, and the caller gets no sign that setup
            ' stopped early.
            MsgBox("Fehler in Zeile 240: " & ex.Message & vbNewLine & ex.StackTrace, vbExclamation, header)
        End Try
    End Sub
End Module
