''' <summary>
''' Process-wide settings and licence flags, read across modules; each keeps its default until
''' something assigns it.
''' </summary>
Module GlobalVars
    ''' <summary>
    ''' These connections are Nothing until they are assigned.
    ''' </summary>
    Friend hpr5Conn As clsConn
    Friend hprhnConn As clsConn
    Friend hpr5db2Conn As clsConn
    ''' <summary>
    ''' This is the executable's folder, not the current directory that getProgramData and
    ''' copyIfNotExists use as the source for copying.
    ''' </summary>
    Friend applicationPath As String = My.Application.Info.DirectoryPath
    Friend crx_lib As String
    ''' <summary>
    ''' The report folder below crx_lib that ReportDesc lists.
    ''' </summary>
    Friend reportsDirName As String = "Reports"
    Friend data_lib As String
    Friend DATA_MDB As String
    Friend DATA_MDB_RTN As String
    Friend DATA_MDB_RT As String
    Friend globRT2005G As Boolean
    Friend globRT2018G As Boolean
    Friend globRT98Tafel As Boolean
    Friend quotBarwertverfahren As Boolean

    Friend isDemoLizenz As Boolean = False '*** Demo-Lizenz ***
    Friend stufe As String = "" '*** Lizenzstufe ***
    Friend licensString As String = "" '*** Lizenz-String ***
    Friend noOfLicences As Integer = 0 '*** Anzahl Nutzer ***

    Friend glob_BV As Boolean
    Friend option_gutachten As Boolean '*** will der Kunde das Gutachten als Option
    Friend option_eakte As Boolean '*** soll per Knopfdruck das E-Akte-Tool gestartet werden
    Friend glob_standard As Boolean
    Friend glob_beamt As Boolean
    Friend glob_beih As Boolean = False '*** Klartextliste inkl. Beihilfe ***
    Friend glob_atz As Boolean = False      '*** Aktivenübertragungsbaustein ***
    Friend glob_Kostenaufteilung As Boolean = False '*** Kostenaufteilung in der Vorbereitung ***
    Friend glob_bestandsHochrechnung As Boolean = False '*** Bestandshochrechnung in der Vorbereitung ***
    Friend glob_haslandesabo As Boolean = False
    Friend exportlizenzeingabecancelled As Boolean = False
    Friend glob_Jubilaeum As Boolean = False '*** Jubiläumsrückstellung
    Friend glob_JubilaeumAb As Boolean = False
    Friend glob_KEINE_Besoldung As Boolean = False
    Friend glob_ErfassungsClient As Boolean = False '*** Erfassungsclient
    Friend glob_NurAtz As Boolean = False
    Friend interimNurATZ As Boolean = False
    Friend glob_NurJubi As Boolean = False
    Friend glob_7jahreZins As Boolean = False
    Friend glob_Revision As Boolean = False
    Friend glob_prognose As Boolean = False
    Friend glob_Planungsbaustein As Boolean = False
    Friend glob_AltersVerschiebung As Boolean = False
    Friend glob_RTModify As Boolean = False '*** Rentendatum zur Optimierung der Rentenbarwerte
    Friend glob_SQLSERVER As Boolean = False '*** nur für den internen Gebrauch
    Friend glob_zinsvektor As Boolean = False
    Friend glob_DAV2004R As Boolean = False '*** DAV2004R-M bzw. DAV2004-P-M Berechnung
    Friend glob_ZeitRente As Boolean = False

    '*** Steuerung über hpr.ini ***
    Friend isDebugMode As Boolean = False
    ''' <summary>
    ''' Unlike the other flags, this one defaults to True.
    ''' </summary>
    Friend glob_break As Boolean = True
    ''' <summary>
    ''' ZV is a compile-time constant, so any branch that depends on it is fixed when the program is
    ''' built.
    ''' </summary>
    Friend Const ZV As Boolean = False

    '*** False in PROD / True in Entwicklungsumgebung
    Friend isEntwUmgebung As Boolean = False

    Friend glob_abogekuendigt As Boolean = False 'true - es gibt ein abo, das zum Jahreswechsel 2015/2016 gekündigt wird
    'false - das Abo wurde wieder verlängert oder es gibt gar keins

    Friend Const OPT_PERS_SORT As String = "PersSort"
    ''' <summary>
    ''' These constants hold option key names, not option values.
    ''' </summary>
    Friend Const OPT_BESCHRIFTUNG_MANDANT As String = "BeschriftungMandant"
    Friend Const OPT_ANZ_TEILWERTZAHLEN As String = "AnzTeilwertZeilen"

    Friend tzvariante As Integer = 2
End Module
