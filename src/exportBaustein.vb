' Holds module-level state shared across the program: the main form, the Syspar table, the export
' path, stichtag, lookup tables, the connection string and the sort field. It also provides
' helpers to open a SQL Server or Access database, both of which set hpr5Conn and dtSysPar, to
' compute a pension start date, and to build the version text from the licence tier. ausbauStufe
' must run before getReleaseExportBST, because the latter reads stufe.
Imports SyraVan.CSV
Imports ClsLicence


Module exportBaustein
    Friend globFrmBestand As frmBestand
    Friend dtSysPar As DataTable
    Friend expoPath As String
    Friend stichtag As String
    Friend maxHPRVersion As String
    Friend username As String
    Friend pwd As String
    Friend server As String
    ''' <summary>
    ''' VB array bounds are inclusive, so (2, 125, 96, 7) holds 3×126×97×8 Int16 values.
    ''' </summary>
    Friend heubtab2005(2, 125, 96, 7) As Int16
    Friend heubtab1998(2, 96, 7) As Int16
    Friend demotab1998(2, 96, 7) As Int16
    Friend othertab(2, 96, 7) As Int16
    Friend connStr As String = ""
    Friend globSortField As String = ""

    ''' <summary>
    ''' On success hpr5Conn is replaced and DATA_MDB is cleared. If the Syspar query fails, hpr5Conn
    ''' has already been reassigned even though False is returned.
    ''' </summary>
    Friend Function openSQLDB() As Boolean
        Dim mds As clsMultiDS
        Try
            hpr5Conn = sqlServer.getSQLConn(connStr)
            mds = New clsMultiDS("Select * from Syspar", "Syspar", hpr5Conn)
            dtSysPar = mds.DataTable("Syspar")
            DATA_MDB = ""
            openSQLDB = True
        Catch ex As Exception
            MsgBox("Fehler in Zeile 61: " & ex.Message, MsgBoxStyle.Information, header)
            openSQLDB = False
        End Try

    End Function

    ''' <summary>
    ''' hpr5Conn is only replaced after both queries succeed, so a failure leaves the previous
    ''' connection in place.
    ''' </summary>
    Friend Function openAccessDB(ByVal DATA_MDBPath As String) As Boolean
        Dim mds As clsMultiDS
        Dim conn As clsConn
        Try
            conn = HPRDB.getAccessConn(DATA_MDBPath)
            mds = New clsMultiDS("Select * from Syspar", "Syspar", conn)
            dtSysPar = mds.DataTable("Syspar")
            mds.Add("Select id,mitglied,orgeinheit from mandant order by mitglied", "mandant")
            hpr5Conn = conn
            DATA_MDB = DATA_MDBPath
            openAccessDB = True
        Catch ex As Exception
            MsgBox("Fehler in Zeile 90: " & ex.Message, MsgBoxStyle.Information, header)
            openAccessDB = False
        End Try
    End Function

    ''' <summary>
    ''' The fraction of renteAb becomes days at 365 per year. With renteAb 65 and a birth on the
    ''' 15th of a month, the result is the 1st of the month after the 65th birthday; a birth on the
    ''' 1st gives the birthday itself.
    ''' </summary>
    Friend Function getRentenEintrittsDatum(ByVal renteAb As Single, ByVal gebDat As Date) As Date
        Dim renteAbJahre As Single
        Dim renteAbTage As Single

        renteAbJahre = Fix(renteAb)
        renteAbTage = (renteAb - renteAbJahre) * 365

        getRentenEintrittsDatum = DateAdd(DateInterval.Year, renteAbJahre, gebDat)
        If renteAbTage > 0 Then
            getRentenEintrittsDatum = DateAdd(DateInterval.Day, renteAbTage, getRentenEintrittsDatum)
        End If
        If gebDat.Day <> 1 Then
            getRentenEintrittsDatum = DateAdd(DateInterval.Month, 1, getRentenEintrittsDatum)
            getRentenEintrittsDatum = DateSerial(getRentenEintrittsDatum.Year, getRentenEintrittsDatum.Month, 1)
        End If
    End Function

    Friend Enum aufteilen
        allePersonen = 0
        konstant = 1
        nachNamen = 2
        testen = 3
    End Enum

    ''' <summary>
    ''' The minor part is always "0", for example Major.0.Build.Revision. The suffix is " -
    ''' DEMOVERSION" for a demo licence, otherwise stufe, and there is none while stufe is empty.
    ''' </summary>
    Public Function getReleaseExportBST() As String
        Dim localMaxHPRVersion As String = "0"
        Dim localVersion As System.Version

        localVersion = My.Application.Info.Version
        If stufe.Length = 0 Then
            Return localVersion.Major & "." & localMaxHPRVersion & "." & localVersion.Build & "." & localVersion.Revision
        Else
            If isDemoLizenz Then
                Return localVersion.Major & "." & localMaxHPRVersion & "." & localVersion.Build & "." & localVersion.Revision & " - DEMOVERSION"
            Else
                Return localVersion.Major & "." & localMaxHPRVersion & "." & localVersion.Build & "." & localVersion.Revision & " - " & stufe
            End If
        End If
    End Function

    ''' <summary>
    ''' The beamtenversion flag takes precedence over enterprise, both for stufe and for
    ''' glob_standard and glob_beamt.
    ''' </summary>
    Friend Sub ausbauStufe(ByVal LicenceClass As lizenz)
        If LicenceClass.PropertiesAsBool(lizenz.e_Property.beamtenversion) Then
            stufe = "Kommunal"
        ElseIf LicenceClass.PropertiesAsBool(lizenz.e_Property.enterprise) Then
            stufe = "Professional"
        Else
            stufe = "Standard"
        End If

        'Kompatibilität sicherstellen
        If LicenceClass.PropertiesAsBool(lizenz.e_Property.beamtenversion) Then
            glob_standard = False
            glob_beamt = True
        ElseIf LicenceClass.PropertiesAsBool(lizenz.e_Property.enterprise) Then
            glob_standard = False
            glob_beamt = False
        Else
            glob_standard = True
            glob_beamt = False
        End If
    End Sub

End Module
