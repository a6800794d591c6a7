' Builds the data set for a Crystal report that shows, year by year, the values of the perstw rows
' summed by person group, and switches the form's report-option controls on or off.
' getTeilwertEntwicklungBeihMDS loads the person, perstw, perserg, persdyn and mandant tables
' through one clsMultiDS on GlobalVars.hpr5Conn. It adds each qualifying perstw row into a year
' row of the first table of a dsTORLALIN, copies the mandant rows into that set, and closes the
' connection. setMDStoSubreport hands such a DataSet to the subreports of a report.
' handleCheckboxes reads the keyword string that parameterList holds for a report file and enables
' the matching controls.
Imports System.Globalization.CultureInfo
Imports System.IO.Directory
Imports System.Runtime.InteropServices
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared


Partial Class frmCrystalRpSmall
    Inherits System.Windows.Forms.Form


#Region "Member"

#End Region

    ''' <summary>
    ''' Returns one row per year, or per year and mandant when jeMandant is set, holding sums and
    ''' counts per person group. A mid of -1 takes every person and every mandant. Any other value
    ''' limits all five queries to that mandant. Errors never propagate: they are shown in a message
    ''' box and whatever was collected up to that point is returned.
    ''' </summary>
    Private Function getTeilwertEntwicklungBeihMDS(ByVal mid As Long, ByVal jeMandant As Boolean) As DataSet
        Dim anzZeilen As Integer
        Dim rowMandantQuelle, rowMandantNeu, rowJahr, rowPerson As DataRow
        Dim arrJahr, arrPerstw As DataRow()
        Dim rowTw As DataRow
        Dim ds As New dsTORLALIN
        ' The number of years after the result date that are reported. The system parameter falls
        ' back to "5", and a value that is not an integer throws before the Try, so nothing is
        ' caught.
        anzZeilen = CInt(Settings.getSysPar("AnzTeilwertZeilen", "5"))
        Try
            Dim tblMandant, tblTeilwert, tblPerstw As DataTable
            Dim dvPersdyn, dvPerserg As DataView
            Dim multiDS As clsMultiDS
            Dim mandantId As Long
            Dim stichtag, rentenEintritt As Date
            Dim col As DataColumn

            tblTeilwert = ds.Tables(0)
            ' The mid = -1 branch loads every person and every mandant. Only the person query in
            ' this branch also reads persnr.
            If mid = -1 Then
                multiDS = New clsMultiDS("Select persnr,id,personengruppe,gebdat,renteab,mid,versorgungsart from person", "person", GlobalVars.hpr5Conn, False, Nothing, True)
                multiDS.Add("Select id,persid,bht,bhv,bhh,stichtag,alteramst from perstw", "perstw", False, Nothing, True)
                multiDS.Add("Select persid,ergstichtag, ergrenteab,ergRichttafel,berechnungsvariante from perserg", "perserg", False, Nothing, True)
                multiDS.Add("Select * from persdyn", "persdyn", False, Nothing, True)
                multiDS.Add("Select id,MandantName,mitglied,Orgeinheit from mandant", "mandant", False, Nothing, False)
            Else
                ' mid is joined into the SQL text as a number. Each child table is limited by a
                ' subquery on person.mid, so only rows of that mandant's persons are loaded.
                multiDS = New clsMultiDS("Select id,personengruppe,gebdat,renteab,mid,versorgungsart from person where mid=" & mid, "person", GlobalVars.hpr5Conn, False, Nothing, True)
                multiDS.Add("Select id,persid,bht,bhv,bhh,stichtag,alteramst from perstw where persid in (select id from person where mid=" & mid & ")", "perstw", False, Nothing, True)
                multiDS.Add("Select persid,ergstichtag,ergrenteab,ergRichttafel,berechnungsvariante from perserg where persid in (select id from person where mid=" & mid & ")", "perserg", False, Nothing, True)
                multiDS.Add("Select * from persdyn where persid in (select id from person where mid=" & mid & ")", "persdyn", False, Nothing, True)
                multiDS.Add("Select id,MandantName,mitglied,Orgeinheit from mandant where id=" & mid, "mandant", False, Nothing, False)
            End If
            ' The two views are reused for every person by resetting RowFilter. Any read of
            ' dvPerserg(0) or dvPersdyn(0) therefore refers to the current person's filter.
            dvPersdyn = multiDS.DataTable("persdyn").DefaultView
            tblPerstw = multiDS.DataTable("perstw")
            dvPerserg = multiDS.DataTable("perserg").DefaultView

            For Each rowPerson In multiDS.DataTable("person").Rows
                ' An error for one person is shown, drops that person's remaining value rows and
                ' the loop goes on with the next person. Sums already added for that person stay in the
                ' table.
                Try
                    arrPerstw = tblPerstw.Select("persid=" & rowPerson("id"))
                    dvPerserg.RowFilter = "persid=" & rowPerson("id")
                    ' A person without a perserg row, or with a null ergstichtag, adds nothing and
                    ' creates no year row. Only the first perserg row of a person is ever used.
                    If dvPerserg.Count = 0 Then
                        Continue For
                    End If
                    If IsDBNull(dvPerserg(0)("ergstichtag")) Then
                        Continue For
                    End If
                    ' The retirement date comes from ErgRenteAb and the birth date. Later it
                    ' decides whether a perstw row counts as before retirement or after it.
                    rentenEintritt = exportBaustein.getRentenEintrittsDatum(CSng(dvPerserg(0)("ErgRenteAb")), CDate(rowPerson("gebdat")))
                    stichtag = CDate(dvPerserg(0)("ergstichtag"))
                    For Each rowTw In arrPerstw
                        ' A row qualifies only if its date lies strictly inside the window and bhv
                        ' plus bhh is above zero. Example: with an ergstichtag of 31.12.2020 and
                        ' anzZeilen 5, the rows dated 31.12.2021 to 31.12.2024 are taken. The rows
                        ' dated 31.12.2020 and 31.12.2025 are not. A row with only bht and zero
                        ' bhv and bhh is skipped, even under Teilwertverfahren.
                        If rowTw("stichtag") > stichtag AndAlso rowTw("stichtag") < DateAdd(DateInterval.Year, anzZeilen, stichtag) AndAlso CDbl("0" & rowTw("bhv")) + CDbl("0" & rowTw("bhh")) > 0 Then
                            mandantId = CLng(rowPerson("mid"))
                            If jeMandant Then
                                ' With jeMandant, rows are keyed by year and mid. Without it,
                                ' every mandant shares one row per year.
                                arrJahr = tblTeilwert.Select("Jahr=" & CDate(rowTw("stichtag")).Year & " AND mid=" & mandantId)
                            Else
                                arrJahr = tblTeilwert.Select("Jahr=" & CDate(rowTw("stichtag")).Year)
                            End If
                            ' A new year row starts both table flags at 0. Its sum and count
                            ' columns stay DBNull until first use, which the "0" & prefix turns
                            ' into zero.
                            If arrJahr.Length = 0 Then
                                rowJahr = tblTeilwert.NewRow
                                tblTeilwert.Rows.Add(rowJahr)
                                rowJahr("jahr") = CDate(rowTw("stichtag")).Year
                                rowJahr("2005G") = 0
                                rowJahr("1998") = 0
                            Else
                                rowJahr = arrJahr(0)
                            End If
                            ' mid is written again for every qualifying row. Without jeMandant, a
                            ' shared year row keeps the mid of the last person added to it.
                            rowJahr("mid") = mandantId
                            ' The flags only ever go from 0 to 1. A year row is marked for a table
                            ' as soon as any contributing person used it, and both flags can be 1.
                            If dvPerserg(0)("ergRichttafel") = "Heubeck2005G" Then
                                rowJahr("2005G") = 1
                            End If
                            If dvPerserg(0)("ergRichttafel") = "Heubeck1998" Then
                                rowJahr("1998") = 1
                            End If
                            ' A person group not listed here still creates or updates the year
                            ' row, its mid and its flags, but adds no value and no count.
                            Select Case rowPerson("personengruppe").ToString
                                Case "Aktive(r)"
                                    ' Active and former active persons are split by the retirement
                                    ' date. Example: with a rentenEintritt of 01.07.2030, the row
                                    ' dated 31.12.2030 goes to rentnerNEu and the row dated
                                    ' 31.12.2029 goes to aktive.
                                    If rowTw("Stichtag") < rentenEintritt Then
                                        If dvPerserg(0)("berechnungsvariante") <> "Teilwertverfahren" Then
                                            ' CDbl("0" & x) turns a DBNull sum into "0", so the
                                            ' first addition starts at zero. A stored 12.5 becomes
                                            ' "012.5", which is still 12.5.
                                            rowJahr("aktive") = CDbl("0" & rowJahr("aktive")) + rowTw("bhv") + rowTw("bhh")
                                        Else
                                            rowJahr("aktive") = CDbl("0" & rowJahr("aktive")) + rowTw("bht")
                                        End If
                                        ' The count grows once per qualifying perstw row. A person
                                        ' therefore counts once in every year in which they have a
                                        ' row.
                                        rowJahr("anzaktive") = CSng("0" & rowJahr("anzaktive")) + 1
                                    Else
                                        If dvPerserg(0)("berechnungsvariante") <> "Teilwertverfahren" Then
                                            rowJahr("rentnerNEu") = CDbl("0" & rowJahr("rentnerNEu")) + rowTw("bhv") + rowTw("bhh")
                                        Else
                                            rowJahr("rentnerNEu") = CDbl("0" & rowJahr("rentnerNEu")) + rowTw("bht")
                                        End If
                                        rowJahr("anzrentnerNEu") = CSng("0" & rowJahr("anzrentnerNEu")) + 1
                                    End If
                                Case "ehem. Aktive(r)"
                                    If rowTw("Stichtag") < rentenEintritt Then
                                        If dvPerserg(0)("berechnungsvariante") <> "Teilwertverfahren" Then
                                            rowJahr("unverfallbar") = CDbl("0" & rowJahr("unverfallbar")) + rowTw("bhv") + rowTw("bhh")
                                        Else
                                            rowJahr("unverfallbar") = CDbl("0" & rowJahr("unverfallbar")) + rowTw("bht")
                                        End If
                                        rowJahr("anzunverfallbar") = CSng("0" & rowJahr("anzunverfallbar")) + 1
                                    Else
                                        If dvPerserg(0)("berechnungsvariante") <> "Teilwertverfahren" Then
                                            rowJahr("rentnerNEu") = CDbl("0" & rowJahr("rentnerNEu")) + rowTw("bhv") + rowTw("bhh")
                                        Else
                                            rowJahr("rentnerNEu") = CDbl("0" & rowJahr("rentnerNEu")) + rowTw("bht")
                                        End If
                                        rowJahr("anzrentnerNEu") = CSng("0" & rowJahr("anzrentnerNEu")) + 1
                                    End If
                                Case "Rentner(in)", "Versorgungsempfänger"
                                    If dvPerserg(0)("berechnungsvariante") <> "Teilwertverfahren" Then
                                        rowJahr("rentner") = CDbl("0" & rowJahr("rentner")) + rowTw("bhv") + rowTw("bhh")
                                    Else
                                        rowJahr("rentner") = CDbl("0" & rowJahr("rentner")) + rowTw("bht")
                                    End If
                                    rowJahr("anzrentner") = CSng("0" & rowJahr("anzrentner")) + 1
                                Case "Witwe(r)"
                                    If dvPerserg(0)("berechnungsvariante") <> "Teilwertverfahren" Then
                                        rowJahr("witwen") = CDbl("0" & rowJahr("witwen")) + rowTw("bhv") + rowTw("bhh")
                                    Else
                                        rowJahr("witwen") = CDbl("0" & rowJahr("witwen")) + rowTw("bht")
                                    End If
                                    rowJahr("anzwitwen") = CSng("0" & rowJahr("anzwitwen")) + 1
                                Case "Invalide"
                                    ' For invalids, the choice between bht and bhv plus bhh
                                    ' depends on whether bht is zero, not on berechnungsvariante.
                                    ' Only persons with Dynamik, exactly one persdyn row and a
                                    ' true arjn are split by the retirement date. All other
                                    ' invalids go to IR.
                                    If rowPerson("versorgungsart") = "Dynamik" Then
                                        dvPersdyn.RowFilter = "persid=" & rowPerson("id")
                                        If dvPersdyn.Count = 1 Then
                                            If CBool(dvPersdyn(0)("arjn")) Then
                                                If rowTw("Stichtag") < rentenEintritt Then
                                                    If rowTw("bht") = 0 Then
                                                        rowJahr("IR") = CDbl("0" & rowJahr("IR")) + rowTw("bhv") + rowTw("bhh")
                                                    Else
                                                        rowJahr("IR") = CDbl("0" & rowJahr("IR")) + rowTw("bht")
                                                    End If
                                                    rowJahr("anzIR") = CSng("0" & rowJahr("anzIR")) + 1
                                                Else
                                                    If rowTw("bht") = 0 Then
                                                        rowJahr("rentner") = CDbl("0" & rowJahr("rentner")) + rowTw("bhv") + rowTw("bhh")
                                                    Else
                                                        rowJahr("rentner") = CDbl("0" & rowJahr("rentner")) + rowTw("bht")
                                                    End If
                                                    rowJahr("anzrentner") = CSng("0" & rowJahr("anzrentner")) + 1
                                                End If
                                            Else
                                                If rowTw("bht") = 0 Then
                                                    rowJahr("IR") = CDbl("0" & rowJahr("IR")) + rowTw("bhv") + rowTw("bhh")
                                                Else
                                                    rowJahr("IR") = CDbl("0" & rowJahr("IR")) + rowTw("bht")
                                                End If
                                                rowJahr("anzIR") = CSng("0" & rowJahr("anzIR")) + 1
                                            End If
                                        Else
                                            If rowTw("bht") = 0 Then
                                                rowJahr("IR") = CDbl("0" & rowJahr("IR")) + rowTw("bhv") + rowTw("bhh")
                                            Else
                                                rowJahr("IR") = CDbl("0" & rowJahr("IR")) + rowTw("bht")
                                            End If
                                            rowJahr("anzIR") = CSng("0" & rowJahr("anzIR")) + 1
                                        End If
                                    Else
                                        If rowTw("bht") = 0 Then
                                            rowJahr("IR") = CDbl("0" & rowJahr("IR")) + rowTw("bhv") + rowTw("bhh")
                                        Else
                                            rowJahr("IR") = CDbl("0" & rowJahr("IR")) + rowTw("bht")
                                        End If
                                        rowJahr("anzIR") = CSng("0" & rowJahr("anzIR")) + 1
                                    End If
                                Case "Waise", "Waise (lebensl. Zahlung)"
                                    If dvPerserg(0)("berechnungsvariante") <> "Teilwertverfahren" Then
                                        rowJahr("WA") = CDbl("0" & rowJahr("WA")) + rowTw("bhv") + rowTw("bhh")
                                    Else
                                        rowJahr("WA") = CDbl("0" & rowJahr("WA")) + rowTw("bht")
                                    End If
                                    rowJahr("anzwa") = CSng("0" & rowJahr("anzwa")) + 1
                            End Select
                        End If
                    Next
                Catch ex As Exception
                    ' The message names the person id. Rows of this person that were already added
                    ' keep their sums in the year rows.
                    MsgBox("Fehler bei Person " & rowPerson("id") & ": " & ex.Message, MsgBoxStyle.Information, Baustein.header)
                End Try
            Next

            ' Each mandant row is copied column by column through the target's captions. Every
            ' caption of the dsTORLALIN mandant table must exist as a column in the query result,
            ' or the outer Catch ends the copy.
            tblMandant = multiDS.DataTable("mandant")
            For Each rowMandantQuelle In tblMandant.Rows
                rowMandantNeu = ds.Tables("mandant").NewRow
                For Each col In ds.Tables("mandant").Columns
                    rowMandantNeu(col.Caption) = rowMandantQuelle(col.Caption)
                Next
                ds.Tables("mandant").Rows.Add(rowMandantNeu)
            Next
        Catch ex As Exception
            ' After this message the partly filled data set is still returned, so the caller gets
            ' no sign of the failure.
            MsgBox("Fehler in Zeile 1821: " & ex.Message, MsgBoxStyle.Information, Baustein.header)
        Finally
            ' The shared connection is closed on success and on error alike. The next clsMultiDS
            ' that uses hpr5Conn is left to open it again.
            If Not GlobalVars.hpr5Conn.isClosed Then
                GlobalVars.hpr5Conn.CloseConn()
            End If
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Gives the same DataSet to every subreport that has at least one table. Subreports without
    ''' tables are left without a data source.
    ''' </summary>
    Private Sub setMDStoSubreport(ByRef reportdocument As ReportDocument, ByRef ds As DataSet)
        Dim subreport As ReportDocument
        For Each subreport In reportdocument.Subreports
            If subreport.Database.Tables.Count > 0 Then
                subreport.SetDataSource(ds)
            End If
        Next
    End Sub

    Private Sub handleCheckboxes(ByVal title As String)
        Dim parameter As String
        ' With no backslash, LastIndexOf returns -1, so the whole title is the report name. A
        ' title ending in a backslash gives an empty name and returns at once.
        Dim reportName As String = title.Substring(title.LastIndexOf("\") + 1)
        Try
            If reportName = "" Then
                Return
            End If
            ' A report without an entry gets a fixed default: three controls on, cmbZinsanteil
            ' off, and chkJeMandant on only for the category Bestand. chkBeihilfe and chkBarwerte
            ' keep whatever state they had.
            If Not parameterList.Contains(reportName) Then
                If GlobalVars.isDebugMode Then
                    MsgBox("Fehler: Parameterliste fehlt", MsgBoxStyle.OkOnly)
                End If
                chkGetrennt.Enabled = True
                chkDruckDatum.Enabled = True
                cmbCRXSeitenzahl.Enabled = True
                cmbZinsanteil.Enabled = False
                If cmbKategorie.Text = "Bestand" Then
                    chkJeMandant.Enabled = True
                Else
                    chkJeMandant.Enabled = False
                End If
                Return
            End If
            ' The entry is one string of keywords. Each keyword below is looked up as a
            ' case-insensitive substring anywhere in it, and its control is enabled only when the
            ' keyword is found.
            parameter = CStr(parameterList(reportName))
            If parameter.IndexOf("GETRENNT", StringComparison.CurrentCultureIgnoreCase) = -1 Then
                chkGetrennt.Enabled = False
            Else
                chkGetrennt.Enabled = True
            End If
            If parameter.IndexOf("BEIHILFEANZ", StringComparison.CurrentCultureIgnoreCase) = -1 Then
                chkBeihilfe.Enabled = False
            Else
                chkBeihilfe.Enabled = True
            End If
            If parameter.IndexOf("DRUCKDATUM", StringComparison.CurrentCultureIgnoreCase) = -1 Then
                chkDruckDatum.Enabled = False
            Else
                chkDruckDatum.Enabled = True
            End If
            If parameter.IndexOf("SEITENZAHL", StringComparison.CurrentCultureIgnoreCase) = -1 Then
                cmbCRXSeitenzahl.Enabled = False
            Else
                cmbCRXSeitenzahl.Enabled = True
            End If
            If parameter.IndexOf("USEBARWERTE", StringComparison.CurrentCultureIgnoreCase) = -1 Then
                chkBarwerte.Enabled = False
            Else
                chkBarwerte.Enabled = True
            End If
            If parameter.IndexOf("PRINTZA", StringComparison.CurrentCultureIgnoreCase) = -1 Then
                cmbZinsanteil.Enabled = False
            Else
                cmbZinsanteil.Enabled = True
            End If
            ' chkJeMandant can only be enabled for the category Bestand, whatever the parameter
            ' string holds. This matches the default branch.
            If cmbKategorie.Text = "Bestand" Then
                If parameter.IndexOf("JEMANDANT", StringComparison.CurrentCultureIgnoreCase) = -1 Then
                    chkJeMandant.Enabled = False
                Else
                    chkJeMandant.Enabled = True
                End If
            Else
                ' Any exception in this method is swallowed without a message. Controls set before
                ' the error keep their new state, and the rest keep their old one.
                chkJeMandant.Enabled = False
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
