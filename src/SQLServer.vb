''' <summary>
''' Creates, seeds, lists, backs up, restores and drops SQL Server databases, adds logins and users,
''' and reads the licence from the registry to decide whether the SQL Server option is enabled.
''' doNewDatabase drives the main path: a login dialog, a check against master, CREATE DATABASE,
''' polling until the new database answers, running the table script batch by batch, then
''' checkSQLDatabase to copy seed rows from the Access file named in My.Settings.defaultNewSQLDB.
''' Most routines work on the shared hpr5Conn connection and close the connection they were given
''' once they finish. Failures are mostly shown in a message box and returned as Nothing, False or
''' an exception object rather than rethrown.
''' </summary>
Module sqlServer

    ''' <summary>
    ''' getRegValue picks the registry hive by comparing its subKey argument with these exact
    ''' strings, so changing one changes where it is read. This one is read under HKEY_CURRENT_USER.
    ''' </summary>
    Private Const currentUserSubKey As String = "Software\Qualelio Information GmbH\Pensionsrückstellung V.5\Application"
    ''' <summary>
    ''' Read under HKEY_USERS, so it reaches the .DEFAULT profile's copy; licenceString uses it when
    ''' the current user has no licence entry.
    ''' </summary>
    Private Const allUserSubKey As String = ".DEFAULT\Software\Qualelio Information GmbH\Pensionsrückstellung V.5\Application"

    Friend SQLBestand As Integer
    Friend SQLBestandName As String
    Private Const productIDHPR = "PR50"
    ''' <summary>
    ''' hasGlobSQLServer checks the SQL Server flag only for licences with this product ID.
    ''' </summary>
    Private Const productIDHPR55 = "PR55"

    ''' <summary>
    ''' Parses the licence string with lizenz. It returns True only when the product ID is PR55, the
    ''' trimmed string is longer than 18 characters and property flag 21 is set. Every other path
    ''' reaches End Function and yields False, the Boolean default. For example, a PR50 licence
    ''' returns False without the flag being read.
    ''' </summary>
    Friend Function hasGlobSQLServer() As Boolean
        Dim licString As String
        Dim licStr As New lizenz

        licString = licenceString.Trim
        licStr.extract_lizinfo(licString)

        If licStr.ProductID = productIDHPR55 Then
            ' Only licence strings longer than 18 characters have flag 21 read. Shorter PR55
            ' strings fall through to False.
            If licString.Trim.Length > 18 Then
                If licStr.PropertiesAsBool(21) Then
                    Return True
                Else
                    Return False
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Re-read from the registry on each Get. The first non-empty value wins, in this order: the
    ''' current user, the .DEFAULT user, then the machine-wide export key.
    ''' </summary>
    Private Property licenceString As String
        Get
            Dim regValue As String = getRegValue(currentUserSubKey, "Licence")
            ' getRegValue can return Nothing when the value is absent, because CStr(Nothing) is
            ' Nothing, so both Nothing and "" count as missing.
            If regValue Is Nothing OrElse regValue = "" Then
                regValue = getRegValue(allUserSubKey, "Licence")
                If regValue Is Nothing OrElse regValue = "" Then
                    regValue = getRegValue("Software\Qualelio Information GmbH\HPR5Export\Application", "Licence")
                End If
            End If
            Return regValue
        End Get
        Set(value As String)

        End Set
    End Property

    ''' <summary>
    ''' Maps the three known subkeys to their hives and returns "" for any other subkey or a missing
    ''' key. OpenSubKey is called with writable=True, so a key the process may read but not write
    ''' raises an exception. That exception is caught, shown as a message, and "" is returned.
    ''' </summary>
    Private Function getRegValue(subKey As String, key As String) As String
        Dim value As String = ""

        Try
            Dim regKey As Microsoft.Win32.RegistryKey
            If subKey = currentUserSubKey Then
                regKey = My.Computer.Registry.CurrentUser.OpenSubKey(subKey, True)
            Else
                If subKey = allUserSubKey Then
                    regKey = My.Computer.Registry.Users.OpenSubKey(subKey, True)

                Else
                    If subKey = "Software\Qualelio Information GmbH\HPR5Export\Application" Then
                        regKey = My.Computer.Registry.LocalMachine.OpenSubKey(subKey, True)

                    Else
                        Return ""
                    End If
                End If
            End If
            If regKey Is Nothing Then
                Return ""
            End If
            value = CStr(regKey.GetValue(key))
            regKey.Close()

        Catch ex As Exception
            MsgBox("Der Eintrag " + key + " kann nicht aus der Windows Registry gelesen werden", MsgBoxStyle.OkOnly, header)
        End Try
        Return value
    End Function

    Friend Function getDefaultSQLServerDef() As String
        Dim defFileName As String = "hpr.mdb"
        ' GetParent drops the last folder of the all-users application data path, and hpr.mdb is
        ' looked for in the folder above it.
        Dim defPath As String = System.IO.Directory.GetParent(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData).FullName + System.IO.Path.DirectorySeparatorChar
        If System.IO.File.Exists(defPath + defFileName) Then
            Return defPath + defFileName
        End If
        ' The fallback path under the program data folder is returned without checking that the
        ' file exists. doNewDatabase checks it before use.
        Return getProgramData() + "\Daten\hpr.mdb"
    End Function

    ''' <summary>
    ''' Returns an open-ready clsConn to the new database, or Nothing on cancel or any failure. Each
    ''' failure is reported in a message box first. The steps must run in order: the script and seed
    ''' file are checked, credentials are taken, existence is checked in master, the database is
    ''' created, the code waits for it to accept queries, the script is run, and seed data is
    ''' copied.
    ''' </summary>
    Friend Function doNewDatabase(server As String, db As String, authMode As String, userId As String) As clsConn
        Dim i As Integer
        Dim frmNewLogin As New frmLogin
        Dim newSQLConn As clsConn
        Dim servConn As clsConn
        Dim CheckDatabase As clsMultiDS


        Try
            ' Both input files are checked before the dialog opens, so the user is not asked for
            ' credentials when the database could not be set up.
            If Not System.IO.File.Exists(getProgramData() + "\HPRSQLServer.sql") Then
                MsgBox("Die Datendefinition 'HPRSQLServer.sql' ist nicht vorhanden", MsgBoxStyle.Information, header)
                Return Nothing
            End If
            ' The seed file path is filled in once and kept in settings. copyTable and
            ' copyBeihilfe read the same setting later.
            If My.Settings.defaultNewSQLDB = "" Then
                My.Settings.defaultNewSQLDB = getDefaultSQLServerDef()
            End If

            If Not System.IO.File.Exists(My.Settings.defaultNewSQLDB) Then
                MsgBox("Der Bestand für die Vorgaben '" + My.Settings.defaultNewSQLDB + "' ist nicht vorhanden", MsgBoxStyle.Information, header)
                Return Nothing
            End If

            frmNewLogin.init("", db, authMode, userId, "Anlegen")
            frmNewLogin.ShowDialog()
            If frmNewLogin.cancelAction Then
                Return Nothing
            End If
            newSQLConn = frmNewLogin.getConn
            If newSQLConn Is Nothing Then
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Fehler in Zeile 42: " + ex.Message, MsgBoxStyle.Exclamation, header)
            Return Nothing
        End Try

        Try
            ' A second login with the same credentials targets master, because the requested
            ' database does not exist yet and cannot be the initial catalog.
            Dim login As New clsLogin(newSQLConn.userid, newSQLConn.pw, newSQLConn.source, "master", newSQLConn.Provider, frmNewLogin.getAuthMode, False, False)
            servConn = login.GetConn
            servConn.Provider = newSQLConn.Provider
            servConn.SetConn(login.GetConnStr)
            ' Apostrophes are doubled for the literal. A name O'Neil becomes 'O''Neil'.
            CheckDatabase = New clsMultiDS("SELECT [name] FROM sysdatabases where name='" & newSQLConn.db.Replace("'", "''") & "'", "sysdatabases", servConn, False, Nothing, False)
            Dim ds As DataTable = CheckDatabase.DataTable("sysdatabases")
            If ds.Rows.Count > 0 Then
                MsgBox("Datenbank schon vorhanden", MsgBoxStyle.Information, header)
                Return Nothing
            End If


        Catch ex As Exception
            MsgBox("Fehler beim Connect: " + ex.Message)
            Return Nothing
        End Try

        globFrmBestand.screenwait(True, "Erstelle Datenbank")

        Dim retVal As Object
        ' Closing brackets are doubled inside the identifier, so a]b becomes [a]]b]. callSQL hands
        ' back the exception object instead of throwing, which is why its type name is checked.
        retVal = servConn.callSQL("CREATE DATABASE [" + newSQLConn.db.Replace("]", "]]") + "]", True, False)
        If TypeName(retVal) = "SqlException" Then
            MsgBox("Fehler beim Anlegen der Datenbank: " & retVal.message, MsgBoxStyle.Information, header)
            Return Nothing
        End If

        ' Polls every 100 ms until a query on the new database's connection succeeds. The loop
        ' gives up after the 100th failed attempt, about ten seconds in.
        i = 0
        globFrmBestand.screenwait(True, "Warte auf Datenbank")
        Do
            i += 1
            NativeMethods.Sleep(100)
            Try
                ' Reset before each attempt, so a failed construction leaves it Nothing and the
                ' loop continues.
                CheckDatabase = Nothing
                CheckDatabase = New clsMultiDS("SELECT SERVERPROPERTY('productversion') as productversion", "X", newSQLConn, False, Nothing, False)
            Catch ex As Exception
                If i = 100 Then
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, header)
                    Exit Do
                End If
            End Try
        Loop While CheckDatabase Is Nothing
        ' Still Nothing only when the loop ended through the 100-attempt exit.
        If CheckDatabase Is Nothing Then
            MsgBox("unbekannter Fehler", MsgBoxStyle.Exclamation, header)
            Return Nothing
        End If

        globFrmBestand.screenwait(True, "Tabellen werden erstellt")
        Dim sqlString As New System.Text.StringBuilder
        Dim line As String
        ' Read with the system's default ANSI code page. A line that is only GO, in any case and
        ' with surrounding spaces, ends a batch. The GO line itself is never sent. Lines after the
        ' last GO are not executed, so the script must end with GO.
        Using sr As New System.IO.StreamReader(getProgramData() + "\HPRSQLServer.sql", System.Text.Encoding.Default)
            Do While Not sr.EndOfStream
                line = sr.ReadLine
                If line.ToUpper.Trim = "GO" Then
                    retVal = newSQLConn.CallSQL(sqlString.ToString, True, True)
                    If TypeName(retVal) = "SqlException" Then
                        MsgBox("Fehler beim Einrichten der Datenbank: " & retVal.message, MsgBoxStyle.Critical, header)
                        Return Nothing
                    End If
                    sqlString = New System.Text.StringBuilder
                Else
                    sqlString.AppendLine(line)
                End If
            Loop
        End Using

        globFrmBestand.screenwait(True, "Tabellen werden gefüllt")
        Try
            ' Seed copying also closes newSQLConn in its Finally block, so the connection returned
            ' below has been closed.
            checkSQLDatabase(newSQLConn)
        Catch ex As Exception
            MsgBox("Fehler in Zeile 115: " + ex.Message, MsgBoxStyle.Exclamation, header)
            Return Nothing
        Finally
            globFrmBestand.screenwait(False, "")
        End Try

        Return newSQLConn

    End Function

    ''' <summary>
    ''' Fills the four lookup tables only while they are empty, so running it again on an existing
    ''' database adds no duplicate rows. callSQL with a COUNT returns the scalar, which is compared
    ''' to 0. Any error stops the remaining steps and is shown. locConn is closed in every case.
    ''' </summary>
    Friend Sub checkSQLDatabase(locConn As clsConn)
        Try
            If locConn.callSQL("Select count(*) from fldinfo", True, True) = 0 Then
                copyTable("fldinfo", locConn)
            End If
            If locConn.callSQL("Select count(*) from listviewproperties", True, True) = 0 Then
                copyTable("listviewproperties", locConn)
            End If
            If locConn.callSQL("Select count(*) from rgvorlagen", True, True) = 0 Then
                copyTable("rgvorlagen", locConn)
            End If
            If locConn.callSQL("Select count(*) from syspar", True, True) = 0 Then
                copyTable("syspar", locConn)
            End If

            Startmodul.checkDatabases(locConn, 124)
            ' This overload works on the shared hpr5Conn, not on locConn.
            checkSQLDatabase()

            If glob_beih Then
                ' Beihilfe tariffs are copied by copyBeihilfe rather than copyTable, because their
                ' value rows must be linked to the new tariff ids.
                If locConn.callSQL("Select count(*) from bhtarif", True, True) = 0 Then
                    copyBeihilfe(locConn)
                End If
            End If
            Try
                ' These two tables are copied whenever their flag is set, without the empty check
                ' used above. Errors here are ignored so they do not abort the rest.
                If glob_Jubilaeum Then
                    copyTable("PersjubAllgemein", locConn)
                End If
                If glob_prognose Then
                    copyTable("Prognose", locConn)
                End If
            Catch ex As Exception

            End Try

        Catch ex As Exception
            MsgBox("Fehler in Zeile 285: " + ex.Message, MsgBoxStyle.Information, header)
        Finally
            If Not locConn.isClosed Then
                locConn.CloseConn()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Brings the database behind hpr5Conn up to the current schema. It adds elakte.SQLBestand if
    ''' that column is absent, widens Mandant.MandantName, and creates DBInfo with a unique index on
    ''' Code when a probe of DBInfo fails.
    ''' </summary>
    Friend Sub checkSQLDatabase()
        ' WHERE 1=2 returns no rows but loads the column list, which is enough to test for
        ' SQLBestand.
        Dim ds As New clsMultiDS("Select * from elakte WHERE 1=2", "Elakte", hpr5Conn, False, Nothing, False)
        Dim dt As DataTable = ds.DataTable("elakte")
        If Not dt.Columns.Contains("SQLBestand") Then
            hpr5Conn.callSQL("ALTER TABLE elAKTE add SQLBestand bigint", True, False)
        End If

        ' Issued on every call, whatever the column's current definition.
        hpr5Conn.callSQL("alter table Mandant Alter Column MandantName [varchar](100)", True, True)

        Try
            ' The query failing is taken to mean DBInfo does not exist. Any other failure also
            ' leads to the CREATE statements.
            ds.Add("SELECT * FROM DBInfo WHERE 1=2", "DBINFO", False, Nothing, False)
        Catch ex As Exception
            Dim sqlStr = "CREATE TABLE [dbo].[DBInfo]([id] [bigint] IDENTITY(1,1) NOT NULL,[Code] [varchar](100) NULL,[Wert] [varchar](100) NULL,CONSTRAINT [PK_DBInfo] PRIMARY KEY CLUSTERED ([id] Asc)WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY]) ON [PRIMARY]"
            hpr5Conn.callSQL(sqlStr, True, False)

            sqlStr = "CREATE UNIQUE NONCLUSTERED INDEX [IX_DBInfo] ON [dbo].[DBInfo]([Code] Asc)WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, SORT_IN_TEMPDB = OFF, IGNORE_DUP_KEY = OFF, DROP_EXISTING = OFF, ONLINE = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON)"
            hpr5Conn.callSQL(sqlStr, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Copies every row of one table from the Access seed file into the same-named table on
    ''' locConn, matching columns by caption and appending rather than merging. A cell whose column
    ''' is missing or rejected on the SQL side is skipped silently. For example, with Access columns
    ''' id, name, extra and SQL columns id, name, only id and name are filled. The result is True on
    ''' every path, including when the Access table is missing.
    ''' </summary>
    Friend Function copyTable(tableName As String, locConn As clsConn) As Boolean
        Dim col As DataColumn
        Try
            ' The seed file is opened with fixed admin credentials from hppw and the provider for
            ' hpr.mdb, whatever file the setting names.
            Dim cL As New clsLogin("admin", hppw(), "", My.Settings.defaultNewSQLDB, getProvider("hpr.mdb"), "", False, False)
            Dim connAccess As clsConn = cL.GetConn
            connAccess.Provider = getProvider("hpr.mdb")
            connAccess.SetConn(cL.GetConnStr)

            Dim dsAccess As clsMultiDS
            Try
                dsAccess = New clsMultiDS("Select * from " + tableName, tableName, connAccess, False, Nothing, False)
            Catch ex As Exception
                MsgBox("Tabelle für " + tableName + " nicht verfügbar", MsgBoxStyle.Information, header)
                Return True
            End Try
            Dim dsSQL = New clsMultiDS("Select * from " + tableName, tableName, locConn, False, Nothing, False)

            Dim dtAccess As DataTable = dsAccess.DataTable(tableName)
            Dim dtSQL As DataTable = dsSQL.DataTable(tableName)
            For Each drAccess As DataRow In dtAccess.Rows
                Dim drSQL As DataRow = dtSQL.NewRow
                For Each col In dtAccess.Columns
                    Try
                        drSQL(col.Caption) = drAccess(col.Caption)
                    Catch ex As Exception

                    End Try

                Next
                dtSQL.Rows.Add(drSQL)
            Next
            ' A single Update sends all appended rows to SQL Server.
            dsSQL.Update(tableName)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, header)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Copies each Access bhtarif row with its whole ItemArray, so both tables must have the same
    ''' column order. It saves each tariff at once so that copyBeihilfeWerte can look up the id SQL
    ''' Server gave it by Name. Its values are then read from Access through the Access tariff id.
    ''' </summary>
    Private Sub copyBeihilfe(connSQL As clsConn)
        Dim drSQL As DataRow
        Dim dtAccess As DataTable
        Dim dtSQL As DataTable
        Dim cL As New clsLogin("admin", hppw(), "", My.Settings.defaultNewSQLDB, getProvider("hpr.mdb"), "", False, False)
        Dim connAccess As clsConn = cL.GetConn
        connAccess.Provider = getProvider("hpr.mdb")
        connAccess.SetConn(cL.GetConnStr)

        Dim dsAccess As New clsMultiDS("Select * from bhtarif", "bhtarif", connAccess, False, Nothing, False)
        Dim dsSQL = New clsMultiDS("Select * from bhtarif", "bhtarif", connSQL, False, Nothing, False)

        dtAccess = dsAccess.DataTable("bhtarif")
        dtSQL = dsSQL.DataTable("bhtarif")
        For Each drAccess As DataRow In dtAccess.Rows
            drSQL = dtSQL.NewRow
            drSQL.ItemArray = drAccess.ItemArray
            dtSQL.Rows.Add(drSQL)
            dsSQL.Update("bhtarif")
            Dim dtBeihilfeWert As DataTable = New clsMultiDS("Select * from bhtwerte WHERE bhtid=" & drAccess("id"), "bhtWerte", connAccess, False, Nothing, False).DataTable("bhtWerte")
            copyBeihilfeWerte(connSQL, connAccess, drSQL.Item("Name"), dtBeihilfeWert)
        Next

    End Sub

    ''' <summary>
    ''' Looks up the SQL id of the tariff named bhName, takes the first match, and copies the value
    ''' rows with bhtId rewritten to that id. For example, values of Access tariff 7 land under SQL
    ''' tariff 3 if that is the new id. If no tariff has that name, Rows(0) throws and
    ''' checkSQLDatabase reports it. Columns are taken from the SQL table, so each of them must
    ''' exist in the Access rows.
    ''' </summary>
    Private Sub copyBeihilfeWerte(connSQL As clsConn, connAccess As clsConn, bhName As String, dtWert As DataTable)
        Dim col As DataColumn
        Dim drSQL As DataRow
        Dim drMdb As DataRow
        Dim dtSQL As DataTable
        Dim tblId As Integer

        Dim dsSQL As New clsMultiDS("Select id from bhtarif WHERE name='" + bhName.Replace("'", "''") + "'", "bhttarif", connSQL, False, Nothing, False)
        dtSQL = dsSQL.DataTable("bhttarif")
        tblId = dtSQL.Rows(0).Item("id")

        dsSQL.Add("Select * from bhtWerte", "bhtWerte", False, Nothing, False)
        dtSQL = dsSQL.DataTable("bhtWerte")
        For Each drMdb In dtWert.Rows
            drSQL = dtSQL.NewRow
            For Each col In dtSQL.Columns
                drSQL.Item(col.Caption) = drMdb(col.Caption)
            Next
            drSQL("bhtId") = tblId
            dtSQL.Rows.Add(drSQL)
        Next
        dsSQL.Update("bhtWerte")
    End Sub

    ''' <summary>
    ''' Returns the names of user databases on the server that contain a queryable dbo.Person table,
    ''' in their original case. The system databases and nordwind are skipped. A database whose
    ''' probe fails is left out by the inner Catch. The passed connection, which hides the
    ''' module-level hpr5Conn, is closed afterwards.
    ''' </summary>
    Friend Function getDBList(hpr5Conn As clsConn) As Collection
        Dim CheckDatabase As clsMultiDS
        Dim dt As DataTable
        Dim dbName As String
        Dim ret As New Collection
        Try

            CheckDatabase = New clsMultiDS("SELECT [name] FROM sysdatabases order by name", "sysdatabases", hpr5Conn, False, Nothing, True)
            dt = CheckDatabase.DataTable("sysdatabases")

            For Each dr As DataRow In dt.Rows
                Try
                    dbName = dr("name").ToString.ToLower
                    Select Case dbName
                        Case "tempdb"

                        Case "master"

                        Case "nordwind"

                        Case "msdb"

                        Case "model"

                        Case Else
                            ' The probe uses the lower-cased name with closing brackets doubled.
                            ' Only its success matters, not its rows.
                            CheckDatabase.Add("SELECT id from [" + dbName.Replace("]", "]]") + "].dbo.Person where 1=2", dbName + ".dbo.Person", False, Nothing, True)
                            ret.Add(dr("name"))
                    End Select
                Catch ex As Exception

                End Try

            Next

        Catch ex As Exception
            MsgBox("Fehler in Zeile 475:" + ex.StackTrace, MsgBoxStyle.Information, header)
        Finally
            If Not hpr5Conn.isClosed Then
                hpr5Conn.CloseConn()
            End If
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Restores a backup file over dbName. The files are moved to the physical paths of the
    ''' database hpr5Conn currently points to, and REPLACE overwrites it. It returns callSQL's
    ''' result, or the caught exception. hpr5Conn gets its original connection string back on both
    ''' paths.
    ''' </summary>
    Friend Function restoreMSSQLDB(bakupfile As String, dbName As String) As Object
        Dim retVal As Object = Nothing
        Dim connStr As String

        connStr = hpr5Conn.connStr
        Try
            If Not hpr5Conn.isClosed Then
                hpr5Conn.CloseConn()
            End If
            GC.Collect()
            ' Read before switching to master. The MOVE clauses below use rows 0 and 1, so the
            ' backup must contain exactly these two files.
            Dim ds As DataTable = New clsMultiDS("RESTORE FILELISTONLY FROM DISK = '" + bakupfile.Replace("'", "''") + "' WITH FILE = 1", "X", hpr5Conn, False, Nothing, False).DataTable("x")
            ' Each subquery must return a single row, so the current database needs exactly one
            ' data file and one log file.
            Dim sqlStr = "SELECT db.name AS DBName,(select mf.Physical_Name FROM sys.master_files mf where mf.type_desc = 'ROWS' and db.database_id = mf.database_id ) as DataFile,(select mf.Physical_Name FROM sys.master_files mf where mf.type_desc = 'LOG' and db.database_id = mf.database_id ) as LogFile FROM sys.databases db WHERE db.name='" + hpr5Conn.db.Replace("'", "''") + "'"
            Dim dt As DataTable = New clsMultiDS(sqlStr, "X", hpr5Conn, False, Nothing, False).DataTable("X")
            killConnections(dbName, hpr5Conn.Conn)
            ' The replacement is literal and case-sensitive. It only retargets the connection to
            ' master if the connection string contains exactly Initial Catalog= followed by
            ' dbName.
            hpr5Conn.SetConn(connStr.Replace("Initial Catalog=" + dbName, "Initial Catalog=master"))
            sqlStr = "RESTORE DATABASE [" + dbName.Replace("]", "]]") + "]  FROM DISK = N'" + bakupfile.Replace("'", "''") + "' WITH  FILE = 1,"
            ' FILELISTONLY gives one row per file in the backup. Whichever row ends in .mdf, in any
            ' case, is the data file and the other row is the log file, so the MOVE pairs are
            ' swapped to match. MOVE names each file by its logical name.
            If ds.Rows(0)("Physicalname").ToString.EndsWith(".mdf", StringComparison.OrdinalIgnoreCase) Then
                sqlStr = sqlStr & " MOVE N'" & ds.Rows(0)("LogicalName") & "' TO N'" & dt.Rows(0).Item("datafile") & "',MOVE N'" & ds.Rows(1)("LogicalName") & "' TO N'" & dt.Rows(0).Item("logfile") & "'"
            Else
                sqlStr = sqlStr & " MOVE N'" & ds.Rows(1)("LogicalName") & "' TO N'" & dt.Rows(0).Item("datafile") & "',MOVE N'" & ds.Rows(0)("LogicalName") & "' TO N'" & dt.Rows(0).Item("logfile") & "'"
            End If
            ' REPLACE allows overwriting an existing database, and STATS = 5 makes the server
            ' report progress every five percent.
            sqlStr += ", NOUNLOAD, REPLACE, STATS = 5"
            retVal = hpr5Conn.callSQL(sqlStr, True, False)
        Catch ex As Exception
            ' The connection goes back to the database it pointed at before.
            hpr5Conn.SetConn(connStr)
            Return ex
        End Try
        hpr5Conn.SetConn(connStr)
        Return retVal
    End Function


    ''' <summary>
    ''' Asks for confirmation, then drops the database through hpr5Conn. It returns Nothing after a
    ''' cancel or success. Otherwise it returns the object callSQL returned, whose message is shown,
    ''' or the thrown exception.
    ''' </summary>
    Friend Function dropDatabase(dbname As String) As Object
        If MsgBox("Möchten Sie den Bestand " + dbname + " wirklich löschen?", MsgBoxStyle.YesNo, header) = MsgBoxResult.No Then
            Return Nothing
        End If

        Dim retVal As Object
        Try
            retVal = hpr5Conn.callSQL("DROP DATABASE [" + dbname.Replace("]", "]]") + "]", True, False)
            If retVal IsNot Nothing Then
                MsgBox(retVal.message, MsgBoxStyle.Exclamation, header)
                Return retVal
            End If
            MsgBox("Bestand " + dbname + " wurde gelöscht", MsgBoxStyle.Information, header)
            Return Nothing
        Catch ex As Exception
            Return ex
        End Try
    End Function


    ''' <summary>
    ''' Opens the given SqlConnection, runs USE [master] and closes it again. Open throws if the
    ''' connection is already open, which is why restoreMSSQLDB closes hpr5Conn first.
    ''' </summary>
    Private Sub killConnections(ByVal DBname As String, ByVal myConn As SqlClient.SqlConnection)

        Dim cmdString As String
        Dim myCmd As SqlClient.SqlCommand

        cmdString = "USE [master]"
        myCmd = New SqlClient.SqlCommand(cmdString, myConn)

        Try
            myConn.Open()
            myCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("Database Kill Connection Failure: " _
              & vbCr & vbCr & ex.ToString)
        Finally
            If myConn.State = ConnectionState.Open Then myConn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Repeats the account dialog until the user cancels or enters a name that sp_helpuser lists
    ''' neither as a user nor as a login, with both password fields equal. It then creates the
    ''' server login if none exists, followed by a database user whose default schema has the same
    ''' name. It returns True only if both statements succeed.
    ''' </summary>
    Friend Function addUser(hpr5SQLConn As clsConn) As Boolean
        Dim retVal As Object
        Dim ds As clsMultiDS
        Dim dt As DataTable

        Dim frmNewLogin As New frmLogin

        Try
            Do
                frmNewLogin.init(hpr5SQLConn.source, hpr5SQLConn.db, "", "", "Account")
                frmNewLogin.ShowDialog()
                If frmNewLogin.cancelAction Then
                    Return False
                End If
                ds = New clsMultiDS("sp_helpuser", "sp_helpuser", hpr5SQLConn, True, Nothing, False)
                dt = ds.DataTable("sp_helpuser")
                Dim blnFound As Boolean = False
                For Each dr As DataRow In dt.Rows
                    If dr("UserName") & "" = frmNewLogin.txtUser.Text Or dr("LoginName") & "" = frmNewLogin.txtUser.Text Then
                        MsgBox("Benutzer schon vorhanden", MsgBoxStyle.Information, header)
                        blnFound = True
                        Exit For
                    End If
                Next
                If Not blnFound Then
                    If frmNewLogin.txtKennwort2.Text = frmNewLogin.txtPWD.Text Then
                        Exit Do
                    Else
                        MsgBox("Kennwort und Wiederholen stimmen nicht überein", MsgBoxStyle.Information, header)
                    End If
                End If
            Loop
            ds = New clsMultiDS("SELECT name FROM master.sys.syslogins WHERE name='" + frmNewLogin.txtUser.Text.Replace("'", "''") + "'", "syslogins", hpr5SQLConn, False, Nothing, False)
            dt = ds.DataTable("syslogins")
            If dt.Rows.Count = 0 Then
                ' A name containing a backslash, such as DOMAIN\name, becomes a Windows login with
                ' no password. Any other name becomes a SQL Server login with the entered
                ' password.
                If frmNewLogin.txtUser.Text.IndexOf("\") = -1 Then
                    retVal = hpr5SQLConn.callSQL("CREATE LOGIN [" + frmNewLogin.txtUser.Text.Replace("]", "]]") + "] WITH PASSWORD='" + frmNewLogin.txtPWD.Text.Replace("'", "''") + "'", True, False)
                Else
                    retVal = hpr5SQLConn.callSQL("CREATE LOGIN [" + frmNewLogin.txtUser.Text.Replace("]", "]]") + "] FROM WINDOWS", True, False)
                End If
                ' callSQL returns a failure as its Exception; it is thrown to the Catch below.
                If TypeOf retVal Is Exception Then Throw CType(retVal, Exception)
            End If
            retVal = hpr5SQLConn.callSQL("CREATE USER [" + frmNewLogin.txtUser.Text.Replace("]", "]]") + "] FOR LOGIN [" + frmNewLogin.txtUser.Text.Replace("]", "]]") + "] WITH DEFAULT_SCHEMA=[" + frmNewLogin.txtUser.Text.Replace("]", "]]") + "] ", True, False)
            If TypeOf retVal Is Exception Then Throw CType(retVal, Exception)
            Return True
        Catch ex As Exception
            MsgBox("Fehler in Zeile 463: " + ex.Message, MsgBoxStyle.Information, header)
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Writes a full backup of hpr5Conn's database to the chosen path. The server process writes
    ''' the file, so the path must be reachable from the server. FORMAT overwrites existing backup
    ''' media at that path. An empty file name, as after cancelling, returns False. Otherwise True
    ''' is returned once the statement has run, and any error it reported is shown.
    ''' </summary>
    Friend Function backupSQLDB() As Boolean
        Dim sfNewHprDb As New SaveFileDialog

        sfNewHprDb.CheckPathExists = True
        sfNewHprDb.DefaultExt = ".bak"
        sfNewHprDb.Filter = ".bak|.bak"
        sfNewHprDb.Title = "Verzeichnis und Name der Bakupdatei"
        If My.Settings.SQLNetDrive.Length > 0 Then
            sfNewHprDb.InitialDirectory = My.Settings.SQLNetDrive
        End If
        sfNewHprDb.ShowDialog()
        If sfNewHprDb.FileName = "" Then
            Return False
        End If
        ' The chosen folder is remembered as the starting folder for the next backup.
        My.Settings.SQLNetDrive = System.IO.Path.GetDirectoryName(sfNewHprDb.FileName)

        Dim sqlStr = "BACKUP DATABASE [" + hpr5Conn.db.Replace("]", "]]") + "] TO DISK = '" + sfNewHprDb.FileName.Replace("'", "''") + "' WITH FORMAT, MEDIANAME = '" + sfNewHprDb.FileName.Replace("'", "''") + "', NAME = 'Full Backup of " + hpr5Conn.db.Replace("'", "''") + "';"
        Try
            sfNewHprDb = Nothing
            ' callSQL returns Nothing on success or the exception on failure, so its result is
            ' used as an Exception directly.
            Dim ex As Exception = hpr5Conn.callSQL(sqlStr, True, False)
            If ex IsNot Nothing Then
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, header)
            Else
                MsgBox("Sichern der Datenbank " + hpr5Conn.db + " beendet", MsgBoxStyle.Information, header)
            End If
            Return True
        Catch ex As Exception
            MsgBox("Fehler beim Komprimieren: " + ex.Message, MsgBoxStyle.Exclamation, header)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Builds a connection from a full connection string without any dialog. It returns Nothing,
    ''' after a message, if that fails.
    ''' </summary>
    Friend Function getSQLConn(connStr As String) As clsConn
        Dim login As New clsLogin(connStr)
        Try
            Dim connSQL As clsConn = login.GetConn
            connSQL.SetConn(login.GetConnStr)
            Return connSQL
        Catch ex As Exception
            MsgBox("Fehler in Zeile 61: " + ex.Message, MsgBoxStyle.Information, header)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' With authMode "W", in any case, the login runs directly without showing the dialog.
    ''' Otherwise the dialog is shown. The result is Nothing on cancel, on a failed login, or on an
    ''' exception.
    ''' </summary>
    Friend Function getSQLConn(serverName As String, db As String, authMode As String, userId As String) As clsConn
        Dim locConn As clsConn = Nothing
        Dim frmLogin As New frmLogin
        Try
            frmLogin.init(serverName, db, authMode, userId, "Anmelden")
            If authMode.ToUpper = "W" Then
                frmLogin.do_login("", "", serverName, db, "Anmelden", authMode, False, False)
            Else
                frmLogin.ShowDialog()
                If frmLogin.cancelAction Then
                    Return Nothing
                End If
            End If
            If frmLogin.getLoginSuccess Then
                locConn = frmLogin.getConn
            End If
            frmLogin.Close()
            frmLogin = Nothing
        Catch ex As Exception
            MsgBox("Fehler in Zeile 19410:" + ex.Message + vbNewLine + ex.StackTrace, MsgBoxStyle.Exclamation, header)
        End Try
        Return locConn
    End Function

End Module
