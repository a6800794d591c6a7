' Builds the data set a Crystal report is printed from, and points the report's tables at the
' application's SQL Server database. fillPrintServerDataset first collects the table names used by
' the main report and its subreports. It then loads a clsMultiDS from hpr5Conn: aggregated results
' for the categories Bestand and Mandant, or per-person tables for Person, each table loaded only
' when the report needs it. When PersVek is present it adds a derived Vektoren table. sqlIdList
' reduces id lists to plain integers before they go into SQL, and logonServerRep with
' logonSQLTable gives every table of the report and its subreports the same connection and login.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Friend Class frmCrystalRpSmall
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the filled clsMultiDS, or Nothing for an unknown kategorie or any error after
    ''' showing a message box. The Finally block closes hpr5Conn whenever it is still open, so the
    ''' connection is also closed after a successful load.
    ''' </summary>
    Private Function fillPrintServerDataset(ByVal actMandant As String, ByRef reportDocument As  _
                                         ReportDocument, ByVal kategorie As String, ByVal mdsPersonen As clsMultiDS) As clsMultiDS
        Dim hstr As String = ""
        Dim hMandanten As String
        Dim mds As clsMultiDS = Nothing
        Dim reportTables As New Collection


        Try
            Dim newRow As DataRow
            Dim actPerson As Long
            Dim hdtb As DataTable
            ' actPerson is -1 when no person data set or Person table is given, otherwise the id
            ' of its first row. A Person table with no rows makes Rows(0) throw, which the outer
            ' Catch reports before returning Nothing.
            If (mdsPersonen Is Nothing) Then
                actPerson = -1
            Else
                hdtb = mdsPersonen.DataTable("Person")
                If IsNothing(hdtb) Then
                    actPerson = -1
                Else
                    actPerson = hdtb.Rows(0)("id")
                End If
            End If
            ' The Collection is keyed by table name, and its key lookups ignore case, so "Perstw"
            ' and "PersTW" count as the same table. Main report names are added without a check,
            ' while subreport names are added only if not already present, so a table shared with
            ' the main report is listed once.
            For Each hTbl As Table In reportDocument.Database.Tables
                reportTables.Add(hTbl.Name, hTbl.Name, Nothing, Nothing)
            Next

            Dim hsubreport As ReportDocument
            For Each hsubreport In reportDocument.Subreports
                Dim hTbl As Table
                For Each hTbl In hsubreport.Database.Tables
                    If Not reportTables.Contains(hTbl.Name) Then
                        reportTables.Add(hTbl.Name, hTbl.Name, Nothing, Nothing)
                    End If
                Next
            Next
            ' The Vektoren table is built from PersVek, so PersVek must be loaded whenever
            ' Vektoren is used, and it is added once.
            If reportTables.Contains("Vektoren") AndAlso Not reportTables.Contains("PersVek") Then
                reportTables.Add("PersVek", "PersVek", Nothing, Nothing)
            End If

            Dim orderFieldName As String
            ' Only the system parameter value "N" sorts persons by PersNr. Any other value,
            ' including the default "A", sorts by Name. The order is used only in the Person case.
            Dim persSortOrder As String = getSysPar("PersSort", "A")
            If persSortOrder = "N" Then
                orderFieldName = "PersNr"
            Else
                orderFieldName = "Name"
            End If
            Select Case kategorie
                Case "Bestand"
                    hstr &= " "

                    ' Bestand loads every Mandant and sums the results over the whole database per
                    ' group, with no filter. hstr is then reset to empty, so a later Vektoren
                    ' query reads all PersVek rows.
                    mds = New clsMultiDS("Select id,MandantName,mitglied,Orgeinheit from Mandant order by Mitglied,MandantName", "Mandant", hpr5Conn, False, Nothing, True)
                    hstr = "select ErgDegrMntel,ErgIsEStG, ErgBilMoGRatierlich,modifiziert,berechnungsvariante, ErgStichtag, mid,ErgRichttafel, ergunverfallbar,sum(ergteilwertvorsorge)as ergteilwertvorsorge,sum(ErgBarwertVorsorge)as ErgBarwertVorsorge,sum(ErgBarwertATZ)as ErgBarwertATZ,sum(ErgBarwertBeihilfe)as ErgBarwertBeihilfe,sum(ErgTeilwertBeihilfe)as ErgTeilwertBeihilfe,sum(ErgTeilwertJub)as ErgTeilwertJub,mid, count(*)as anzahl,personengruppe,case personengruppe WHEN 'Aktive(r)' then 'Aktive(r)' WHEN 'ehem. Aktive(r)' then 'ehem. Aktive(r)' else'Leistungsempfänger' END as isanw ,sum(ergFSJ) as Freistellungsjahr ,ergjubberart,ergATZBerArt FROM person inner join perserg on person.id=perserg.persid join perserg2 on person.id=perserg2.persid GROUP BY personengruppe,mid, ergunverfallbar,ErgRichttafel,ErgStichtag,berechnungsvariante,modifiziert,ErgBilMoGRatierlich,ErgDegrMntel,ErgIsEStG,ergjubberart,ergATZBerArt"
                    mds.Add(hstr, "Person", False, Nothing, True)
                    hstr = ""
                Case "Mandant"
                    ' Mandanten-Summen
                    mds = New clsMultiDS("Select id,MandantName,mitglied,Orgeinheit from Mandant order by Mitglied,MandantName", "Mandant", hpr5Conn, False, Nothing, True)
                    ' Same aggregation as Bestand, restricted to the mandant ids in actMandant
                    ' after sqlIdList has reduced them to integers.
                    hstr = "select ErgDegrMntel,ErgIsEStG, ErgBilMoGRatierlich,modifiziert,berechnungsvariante, ErgStichtag, mid,ErgRichttafel, ergunverfallbar,sum(ergteilwertvorsorge)as ergteilwertvorsorge,sum(ErgBarwertVorsorge)as ErgBarwertVorsorge,sum(ErgBarwertATZ)as ErgBarwertATZ,sum(ErgBarwertBeihilfe)as ErgBarwertBeihilfe,sum(ErgTeilwertBeihilfe)as ErgTeilwertBeihilfe,sum(ErgTeilwertJub)as ErgTeilwertJub,mid, count(*)as anzahl,personengruppe,case personengruppe WHEN 'Aktive(r)' then 'Aktive(r)' WHEN 'ehem. Aktive(r)' then 'ehem. Aktive(r)' else'Leistungsempfänger' END as isanw ,sum(ergFSJ) as Freistellungsjahr ,ergjubberart,ergATZBerArt FROM person inner join perserg on person.id=perserg.persid  join perserg2 on person.id=perserg2.persid WHERE person.mid in( " & sqlIdList(actMandant) & ") GROUP BY personengruppe,mid, ergunverfallbar,ErgRichttafel,ErgStichtag,berechnungsvariante,modifiziert,ErgBilMoGRatierlich,ErgDegrMntel,ErgIsEStG,ergjubberart,ergATZBerArt"
                    mds.Add(hstr, "Person", False, Nothing, True)
                Case "Person"

                    ' personenIDs comes from outside this method. If the cleaned list holds more
                    ' than one id, the single current person is dropped (-1). An empty list
                    ' becomes "-1" so that every IN clause below still has a value.
                    Dim personenIDsliste As String = sqlIdList(personenIDs)
                    If personenIDsliste.IndexOf(",") > -1 Then
                        actPerson = -1
                    End If
                    If personenIDsliste.Length = 0 Then personenIDsliste = "-1"
                    ' Without berechtigungSpeichern the id list is replaced by actPerson alone.
                    ' For example, personenIDs "12;15" sets actPerson to -1 above, so the list
                    ' becomes "-1". A single id "12" whose first Person row has id 12 becomes
                    ' "12".
                    If (berechtigungSpeichern = False) Then
                        personenIDsliste = actPerson
                        actPerson = -1
                    End If
                    hstr &= " "

                    Try
                        ' Person and PersDyn are always loaded. Every following table is queried
                        ' only when the main report or a subreport uses it, and all of them go
                        ' into the same data set.
                        mds = New clsMultiDS("Select * from Person where id in (" & personenIDsliste & ")" & hstr & " order by " & orderFieldName, "Person", hpr5Conn, False, Nothing, True)
                        mds.Add("Select * from PersDyn where Persid in (" & personenIDsliste & ") order by PersId", "PersDyn", False, Nothing, True)
                        If reportTables.Contains("PersErg") Then
                            mds.Add("Select * from PersErg where Persid in (" & personenIDsliste & ")", "PersErg", False, Nothing, True)
                        End If
                        If reportTables.Contains("PersTW") Then
                            mds.Add("Select * from PersTW where Persid in (" & personenIDsliste & ") order by Stichtag", "PersTW", False, Nothing, True)
                            ' If there is no PersTW row but a loaded result exists, one row for the
                            ' first result's person, dated at its ErgStichtag, is added, so that
                            ' table is not empty in the report.
                            If (mds.DataTable("Perstw").Rows.Count = 0) AndAlso reportTables.Contains("PersErg") AndAlso (mds.DataTable("PersErg").Rows.Count > 0) Then
                                newRow = mds.DataTable("Perstw").NewRow()
                                newRow.Item("Persid") = mds.DataTable("PersErg").Rows(0).Item("Persid")
                                newRow.Item("Stichtag") = mds.DataTable("PersErg").Rows(0).Item("ErgStichtag")
                                mds.DataTable("Perstw").Rows.Add(newRow)
                            End If
                        End If
                        If reportTables.Contains("PersErg2") Then
                            mds.Add("Select * from PersErg2 where Persid in (" & personenIDsliste & ") ", "PersErg2", False, Nothing, True)
                        End If

                        If reportTables.Contains("PersVek") Then
                            mds.Add("Select * from PersVek where Persid in (" & personenIDsliste & ")order by VektorArt,Jahr ", "PersVek", False, Nothing, True)
                        End If
                        If reportTables.Contains("PersTZ") Then
                            mds.Add("Select * from PersTZ where Persid in (" & personenIDsliste & ")order by jahr", "PersTZ", False, Nothing, True)
                        End If

                        ' The Mandant table in the Person case holds only the mandants listed in
                        ' actMandant, not the persons' own mandants.
                        If reportTables.Contains("Mandant") Then
                            hMandanten = sqlIdList(actMandant)
                            mds.Add("Select id,MandantName,mitglied,Orgeinheit from Mandant where id in (" & hMandanten & ") order by Mitglied,MandantName", "Mandant", False, Nothing, True)
                        End If
                        If reportTables.Contains("persergzinsen") Then
                            mds.Add("Select * from PersErgZinsen where Persid in (" & personenIDsliste & ") order by jahr", "Persergzinsen", False, Nothing, True)
                        End If
                        If reportTables.Contains("PersJub") Then
                            mds.Add("Select * from PersJub where Persid in (" & personenIDsliste & ")order by Jahr ", "PersJub", False, Nothing, True)
                        End If
                        If reportTables.Contains("Prognose") Then
                            mds.Add("Select * from Prognose where id in (" & personenIDsliste & ")order by Id ", "Prognose", False, Nothing, True)
                        End If
                        ' An error loading PersAnrGRV is swallowed, so the remaining tables are
                        ' still returned when that table cannot be read.
                        Try
                            If reportTables.Contains("PersAnrGRV") Then
                                mds.Add("Select * from PersAnrGRV where id in (" & personenIDsliste & ")", "PersAnrGRV", False, Nothing, True)
                            End If
                        Catch ex As Exception

                        End Try
                        ' hstr becomes the WHERE clause for the Vektoren query, so it covers the
                        ' same persons as the other tables.
                        hstr = " where persid in (" & personenIDsliste & ")"
                    Catch ex As Exception
                        ' The message names the table held in mds.tableName when the data set
                        ' already exists, which helps to locate the failing query.
                        If mds Is Nothing Then
                            MsgBox("Fehler in Zeile 236: " & ex.Message, vbExclamation, header)
                        Else
                            MsgBox("Fehler in Zeile 236: " & ex.Message & vbCrLf & "Tabelle: " & mds.tableName, vbExclamation, header)
                        End If
                        Return Nothing
                    End Try
                Case Else
                    Return Nothing
            End Select

            Try 'die Personendynamiken aufbereiten
                ' Vektoren turns PersVek into one row per distinct persid and Jahr, with one
                ' column each for the vector kinds Ar, Arh, Ir, Irh, Hr and Sg, filled by left
                ' joins. Example: person 7 with only Ar and Sg rows for a year gives one row whose
                ' other four columns are NULL. Two rows of the same kind for one person and year
                ' would repeat that row.
                If (reportTables.Contains("PersVek")) Then
                    Dim selectString As String
                    selectString = "select i5.*, sg.wert as Sg from (select i4.*, hr.wert as Hr from (select i3.*, irh.wert as Irh from (select i2.*, ir.wert as Ir from (select i1.*, arh.wert as Arh from (select l.*, ar.wert as Ar from (select distinct persid,Jahr from persvek " & hstr & ") as l left outer join persvek as ar on (ar.persid = l.persid and ar.jahr = l.jahr and ar.vektorart = 'Ar') ) i1 " & _
                                   "left outer join persvek as arh on (arh.persid = i1.persid and arh.jahr = i1.jahr and arh.vektorart = 'Arh') ) i2 left outer join persvek as ir on (ir.persid = i2.persid and ir.jahr = i2.jahr and ir.vektorart = 'Ir') ) i3 left outer join persvek as irh on (irh.persid = i3.persid and irh.jahr = i3.jahr and irh.vektorart = 'Irh') ) as i4 left outer join persvek as hr on " & _
                                   "( hr.persid = i4.persid and hr.jahr = i4.jahr and hr.vektorart = 'Hr') ) as i5 left outer join persvek as sg on ( sg.persid = i5.persid and sg.jahr = i5.jahr and sg.vektorart = 'Sg') "
                    mds.Add(selectString, "Vektoren", False, Nothing, False)
                End If
            Catch ex As Exception
                MsgBox("Fehler in Zeile 325: " & ex.Message, vbExclamation, header)
                Return Nothing
            End Try

            ' The Finally block runs before mds reaches the caller, so the caller gets a data set
            ' whose connection is already closed.
            Return mds
        Catch ex As Exception
            MsgBox("Fehler in Zeile 490: " & ex.Message & vbCrLf & ex.StackTrace, vbExclamation, header)
        Finally
            If Not hpr5Conn.isClosed Then hpr5Conn.CloseConn()
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Splits on semicolons and commas, trims each part and keeps only parts that parse as Long,
    ''' joined again with commas. Example: "3; 5,x,,7" gives "3,5,7". Input with no valid number
    ''' gives an empty string, and Nothing makes Split throw. Because only integers pass, the result
    ''' can be placed into IN clauses without quotes.
    ''' </summary>
    Private Shared Function sqlIdList(ByVal ids As String) As String
        Dim parts As New List(Of String)
        For Each part As String In ids.Split(New Char() {";"c, ","c})
            Dim id As Long
            If Long.TryParse(part.Trim(), id) Then parts.Add(id.ToString())
        Next
        Return String.Join(",", parts)
    End Function

    ''' <summary>
    ''' Windows authentication is used when sqlAuthMode is "W", with an empty user and password.
    ''' Otherwise the user id and password come from hpr5Conn. The same logon object is applied to
    ''' the main report's tables and to the tables of its direct subreports.
    ''' </summary>
    Private Sub logonServerRep(ByVal reportDocument As ReportDocument)
        Dim tableLogOnInfo As New TableLogOnInfo
        tableLogOnInfo.ConnectionInfo.ServerName = hpr5Conn.source
        tableLogOnInfo.ConnectionInfo.DatabaseName = hpr5Conn.db
        tableLogOnInfo.ConnectionInfo.Type = ConnectionInfoType.CRQE
        If sqlAuthMode = "W" Then
            tableLogOnInfo.ConnectionInfo.UserID = ""
            tableLogOnInfo.ConnectionInfo.Password = ""
            tableLogOnInfo.ConnectionInfo.IntegratedSecurity = True
        Else
            tableLogOnInfo.ConnectionInfo.UserID = hpr5Conn.userid
            tableLogOnInfo.ConnectionInfo.Password = hpr5Conn.pw
            tableLogOnInfo.ConnectionInfo.IntegratedSecurity = False
        End If
        For Each tbl As Table In reportDocument.Database.Tables
            logonSQLTable(tbl, tableLogOnInfo)
        Next
        For Each subrep As ReportDocument In reportDocument.Subreports
            For Each tbl As Table In subrep.Database.Tables
                logonSQLTable(tbl, tableLogOnInfo)
            Next
        Next
    End Sub

    ''' <summary>
    ''' ApplyLogOnInfo is followed by writing the same values again onto the table's own LogOnInfo,
    ''' then by rewriting its connection attributes. An exception shows its message and leaves the
    ''' rest of this table's attributes unchanged, and the caller continues with the next table.
    ''' </summary>
    Private Sub logonSQLTable(ByVal crxTable As Table, ByVal logOnInfo As TableLogOnInfo)
        Try
            crxTable.ApplyLogOnInfo(logOnInfo)
            With crxTable.LogOnInfo.ConnectionInfo
                .DatabaseName = hpr5Conn.db
                .ServerName = hpr5Conn.source
                If sqlAuthMode = "W" Then
                    .UserID = ""
                    .Password = ""
                    .IntegratedSecurity = True
                Else
                    .IntegratedSecurity = False
                    .UserID = hpr5Conn.userid
                    .Password = hpr5Conn.pw
                End If
                .Type = ConnectionInfoType.CRQE
            End With
            Dim connAttr As NameValuePair2
            ' The loop walks the attributes by index and changes values in place. It never adds or
            ' removes top-level attributes, so the count read at the start stays valid.
            For attrIndex As Integer = 0 To crxTable.LogOnInfo.ConnectionInfo.Attributes.Collection.Count - 1
                connAttr = CType(crxTable.LogOnInfo.ConnectionInfo.Attributes.Collection(attrIndex), _
                NameValuePair2)
                Select Case connAttr.Name
                    Case "Database DLL"
                        connAttr.Value = "crdb_ado.dll"
                    Case "QE_DatabaseName"
                        connAttr.Value = hpr5Conn.db
                    Case "QE_DatabaseType"
                        connAttr.Value = "OLE DB (ADO)"
                    Case "QE_LogonProperties"
                        ' the LogonProperties is a Name:Value pair that is automatically added to the collection    
                        ' its values are cleared and replaced with the Name:Value pairs for the SQL Server connection.
                        CType(connAttr.Value, DbConnectionAttributes).Collection.Clear()
                        ' The entries listed here fully replace the stored logon properties: the
                        ' server from hpr5Conn, the SQL Server native client provider, and German
                        ' locale 1031.
                        With CType(connAttr.Value, DbConnectionAttributes).Collection
                            .Add(New NameValuePair2("Data Source", hpr5Conn.source))
                            .Add(New NameValuePair2("Database Type", "OLE DB (ADO)"))
                            .Add(New NameValuePair2("Locale Identifier", "1031"))
                            .Add(New NameValuePair2("OLE DB Services", "-5"))
                            .Add(New NameValuePair2("Provider", "SQLNCLI11"))
                            .Add(New NameValuePair2("Use DSN Default Properties", "False"))
                            ' Integrated Security follows the same sqlAuthMode switch as the user
                            ' and password above, so the table-level settings and the
                            ' provider-level settings agree.
                            If sqlAuthMode = "W" Then
                                .Add(New NameValuePair2("Integrated Security", "True"))
                            Else
                                .Add(New NameValuePair2("Integrated Security", "False"))
                            End If
                        End With
                    Case "QE_ServerDescription"
                        connAttr.Value = hpr5Conn.source
                    Case "QE_SQLDB"
                        connAttr.Value = True
                    Case "SSO Enabled"
                        connAttr.Value = False
                    ' Attributes not listed above keep their values; only a debugger stops here.
                    Case Else
                        ' With no debugger attached, an unknown attribute is simply skipped.
                        If System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debugger.Break()
                End Select
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
