' Shared settings for the export program: a display header, registry subkey paths and product name
' constants, module-wide switches for save permissions and for HPR4-compatible rounding and
' vectors, plus a calculation cut-off date and an SQL authentication mode that other code fills
' in.
Imports System
Module Baustein
    Friend header As String = "HPR6 Export"

    Friend globBaustein As Integer = 2

    '============================
    'Layout der neuen HPR5.reg
    '================================
    Friend Const productID As String = "HPRB"
    Friend Const productShortName As String = "HPRB"
    Friend Const regCompanyKey As String = "QUALELIO Information GmbH"
    Friend Const productLongName As String = "HPR6 Export"
    Friend Const currentUserSubKey As String = "Software\Qualelio Information GmbH\HPR5Export\Application"
    ''' <summary>
    ''' The all-user path starts with the .DEFAULT profile, so it is relative to the users hive,
    ''' while the other two keys are relative to the current-user or local-machine root.
    ''' </summary>
    Friend Const allUserSubKey As String = ".DEFAULT\Software\Qualelio Information GmbH\HPR5Export\Application"
    Friend Const allLocalMachineKey As String = "Software\Qualelio Information GmbH\HPR5Export\Application"
    'schalter PrüfkatalogBestand 
    Friend berechtigungSpeichern As Boolean = True
    Friend berechtigungEakteSpeichern As Boolean = True
    'Kompatibel zu hpr4
    Friend kompatibelZuHpr4Runden As Boolean = False
    Friend kompatibelZuHpr4Vektor As Boolean = False

    Friend rgBerechnungsStichTag As DateTime
    Friend sqlAuthMode As String

End Module
