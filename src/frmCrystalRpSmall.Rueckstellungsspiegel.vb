' Sums per-person valuation amounts into one row per year, or per year and client, for a
' provisions report, then adds client and forecast rows to the same typed dataset. Person, perstw,
' perserg, persdyn and mandant rows are loaded together through clsMultiDS, either for all clients
' or only for the client id passed in. Each person's perstw rows within the set number of years
' from that person's perserg reference date go into the matching year row. The column they land in
' depends on the person's group, and a counter column is kept for each amount. The shared
' connection is closed in the Finally block after the forecast table has been read.
Imports HPRServices
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing

Imports Microsoft.Win32

Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices




Partial Friend Class frmCrystalRpSmall
    Inherits System.Windows.Forms.Form

#Region "Rueckstellungsspiegel"

    ''' <summary>
    ''' Returns the filled dsTORLALIN dataset. A mid of -1 selects every client, and any other value
    ''' limits all queries to persons of that client. jeMandant keys year rows by year and client.
    ''' useBarwerte makes active persons count with bwg even when their calculation variant is not
    ''' bilmog. Errors are shown in message boxes and never thrown, so the caller gets whatever was
    ''' filled before a failure.
    ''' </summary>
    Private Function getTeilwertEntwicklungMDS(ByVal mid As Long, ByVal jeMandant As Boolean, ByVal useBarwerte As Boolean) As DataSet

        Dim dr As DataRow
        Dim rowPerson As DataRow
        Dim rowTw As DataRow
        Dim arrJahr As DataRow()
        Dim dv As DataView
        Dim jahre As Integer
        Dim DVPersdyn As DataView

        Dim dsrs As New dsTORLALIN

        ' A numeric entry in the text box wins; otherwise the system parameter is read, with "5"
        ' passed as its default. The value reaches the Integer through implicit conversion.
        If IsNumeric(txtAnzJahre.Text) Then
            jahre = txtAnzJahre.Text
        Else
            jahre = Settings.getSysPar("AnzTeilwertZeilen", "5")

        End If

        Try

            Dim dt As DataTable
            Dim dttw As DataTable
            Dim dtmd As DataTable
            Dim mds As clsMultiDS
            Dim stichtag As Date
            Dim rentenEintritt As Date
            Dim rbvar As String
            Dim mandantId As Long

            dt = dsrs.Tables(0)

            ' Both branches load the same table names, so the loop below does not depend on which
            ' one ran. The filtered branch narrows each child table through a subquery on
            ' person.mid.
            If mid = -1 Then

                mds = New clsMultiDS("Select persnr,id,personengruppe,versorgungsart,gebdat,renteab,mid from person", "person", _
                                     GlobalVars.hpr5Conn, False, Nothing, True)
                mds.Add("Select id,persid,bwg,twg,stichtag,alteramst from perstw", "perstw", False, Nothing, True)
                mds.Add("Select persid,ergstichtag, ergrenteab,ergRichttafel,berechnungsvariante from perserg", "perserg", False, Nothing, True)
                mds.Add("Select persid,ergstichtag, ergrenteab,ergRichttafel,berechnungsvariante from perserg2", "perserg2", False, Nothing, True)

                mds.Add("Select * from persdyn", "persdyn", False, Nothing, True)
                ' matched auf persid
                mds.Add("Select id,MandantName,mitglied,Orgeinheit from mandant", "mandant", False, Nothing, False)

            Else
                mds = New clsMultiDS("Select id,persnr,personengruppe,versorgungsart,gebdat,renteab,mid from person where mid=" & mid, _
                                      "person", GlobalVars.hpr5Conn, False, Nothing, True)
                mds.Add("Select id,persid,bwg,twg,stichtag,alteramst from perstw where persid in (select id from person where mid=" & mid & ")", "perstw", False, Nothing, True)
                mds.Add("Select persid,ergstichtag,ergrenteab,ergRichttafel,berechnungsvariante from perserg where persid in (select id from person where mid=" & mid & ")", "perserg", False, Nothing, True)
                mds.Add("Select * from persdyn where persid in (select id from person where mid=" & mid & ")", "persdyn", False, Nothing, True)
                ' matched auf persid
                mds.Add("Select id,MandantName,mitglied,Orgeinheit from mandant where id=" & mid, "mandant", False, Nothing, False)

            End If


            ' persdyn is read only through this view, whose RowFilter is set again for each
            ' Dynamik invalid person.
            DVPersdyn = mds.DataTable("persdyn").DefaultView

            dttw = mds.DataTable("perstw")
            dv = mds.DataTable("perserg").DefaultView


            For Each rowPerson In mds.DataTable("person").Rows
                ' An error on one person is shown and drops the rest of that person's rows, and
                ' the loop goes on with the next person.
                Try

                    Dim arrPerstw As DataRow()
                    ' arrPerstw holds this person's perstw rows. Only the first perserg row is used
                    ' below.
                    arrPerstw = dttw.Select("persid=" & rowPerson("id"))
                    ' The perserg view is filtered again for each person. Persons without a
                    ' perserg row, or without a result reference date, add nothing.
                    dv.RowFilter = "persid=" & rowPerson("id")
                    If dv.Count = 0 Then
                        Continue For
                    End If

                    If IsDBNull(dv.Item(0)("ergstichtag")) Then
                        Continue For
                    End If

                    ' The retirement date decides whether a perstw row counts as before or after
                    ' retirement, for active, former active and Dynamik invalid persons.
                    rentenEintritt = exportBaustein.getRentenEintrittsDatum(dv.Item(0)("ErgRenteAb"), rowPerson("gebdat"))


                    stichtag = dv.Item(0)("ergstichtag")
                    rbvar = dv.Item(0)("berechnungsvariante")

                    For Each rowTw In arrPerstw
                        ' The window is half open. With ergstichtag 31.12.2020 and jahre = 5, rows
                        ' dated 31.12.2020 through 31.12.2024 count, and one dated 31.12.2025 does
                        ' not.
                        If rowTw("stichtag") >= stichtag AndAlso rowTw("stichtag") < DateAdd(DateInterval.Year, jahre, stichtag) Then
                            mandantId = rowPerson("mid")
                            ' With jeMandant the same year can appear once per client; without it
                            ' all clients share one row per year.
                            If jeMandant Then
                                arrJahr = dt.Select("Jahr=" & CDate(rowTw("stichtag")).Year & " AND mid=" & mandantId)
                            Else
                                arrJahr = dt.Select("Jahr=" & CDate(rowTw("stichtag")).Year)
                            End If

                            ' A new year row is added to the table before its columns are set. The
                            ' Richttafel flags start at 0 and are only ever raised to 1, so a year
                            ' shows 1 when any person in it used that table.
                            If arrJahr.Length = 0 Then
                                dr = dt.NewRow

                                dt.Rows.Add(dr)
                                dr("jahr") = CDate(rowTw("stichtag")).Year
                                dr("2005G") = 0
                                dr("1998") = 0

                            Else
                                dr = arrJahr(0)
                            End If
                            ' Without jeMandant, the mid column ends up holding the client of the
                            ' last person added to that year.
                            dr("mid") = mandantId

                            If dv.Item(0)("ergRichttafel") = "Heubeck2005G" Then
                                dr("2005G") = 1
                            End If

                            If dv.Item(0)("ergRichttafel") = "Heubeck1998" Then
                                dr("1998") = 1
                            End If

                            ' Amount columns start as DBNull, so each sum puts "0" in front before
                            ' converting: DBNull gives "0", which is 0, and a stored 1234.5 gives
                            ' "01234.5", which is 1234.5. Groups not listed here add no amount,
                            ' but their year row and flags are already set.
                            Select Case rowPerson("personengruppe").ToString
                                Case "Aktive(r)"
                                    If rowTw("Stichtag") < rentenEintritt Then
                                        ' Before retirement, active persons use bwg when the
                                        ' variant is bilmog in any letter case or barwerte were
                                        ' requested, and twg otherwise. From retirement on, they
                                        ' go to rentnerNeu with bwg.
                                        If rbvar.ToLower = "bilmog" Or useBarwerte Then
                                            ' A zero or empty amount jumps to the next perstw row,
                                            ' so that row is neither summed nor counted, though
                                            ' its year row and flags already exist.
                                            If "0" & rowTw("bwg") = 0 Then
                                                Continue For
                                            End If
                                            dr("aktive") = CDbl("0" & dr("aktive")) + rowTw("bwg")
                                        Else
                                            If "0" & rowTw("twg") = 0 Then
                                                Continue For
                                            End If
                                            dr("aktive") = CDbl("0" & dr("aktive")) + rowTw("twg")
                                        End If
                                        dr("anzaktive") = CSng("0" & dr("anzaktive")) + 1
                                    Else
                                        dr("rentnerNeu") = CDbl("0" & dr("rentnerNEu")) + rowTw("bwg")
                                        dr("anzrentnerNEu") = CSng("0" & dr("anzrentnerNEu")) + 1
                                    End If

                                ' Former active persons split like active ones but always with
                                ' bwg: unverfallbar before retirement, rentnerNeu after.
                                Case "ehem. Aktive(r)"
                                    If rowTw("Stichtag") < rentenEintritt Then
                                        dr("unverfallbar") = CDbl("0" & dr("unverfallbar")) + rowTw("bwg")
                                        dr("anzunverfallbar") = CSng("0" & dr("anzunverfallbar")) + 1
                                    Else
                                        dr("rentnerNEu") = CDbl("0" & dr("rentnerNEu")) + rowTw("bwg")
                                        dr("anzrentnerNEu") = CSng("0" & dr("anzrentnerNEu")) + 1
                                    End If


                                ' Pensioner groups are not split by the retirement date.
                                Case "Rentner(in)", "Versorgungsempfänger"
                                    dr("rentner") = CDbl("0" & dr("rentner")) + rowTw("bwg")
                                    dr("anzrentner") = CSng("0" & dr("anzrentner")) + 1


                                Case "Witwe(r)"
                                    dr("witwen") = CDbl("0" & dr("witwen")) + rowTw("bwg")
                                    dr("anzwitwen") = CSng("0" & dr("anzwitwen")) + 1
                                Case "Invalide"

                                    ' Dynamik-Tariff-Prüfung
                                    If rowPerson("versorgungsart") = "Dynamik" Then
                                        ' The split by retirement date applies only when persdyn
                                        ' has exactly one row for the person and its arjn flag is
                                        ' true. Any other row count, or a false flag, books the
                                        ' amount to IR, as happens for all invalid persons who are
                                        ' not Dynamik.
                                        DVPersdyn.RowFilter = "persid=" & rowPerson("id")
                                        If DVPersdyn.Count = 1 Then
                                            If DVPersdyn.Item(0)("arjn") Then
                                                If rowTw("Stichtag") < rentenEintritt Then
                                                    dr("IR") = CDbl("0" & dr("IR")) + rowTw("bwg")
                                                    dr("anzIR") = CSng("0" & dr("anzIR")) + 1
                                                Else
                                                    dr("rentner") = CDbl("0" & dr("rentner")) + rowTw("bwg")
                                                    dr("anzrentner") = CSng("0" & dr("anzrentner")) + 1
                                                End If
                                            Else
                                                dr("IR") = CDbl("0" & dr("IR")) + rowTw("bwg")
                                                dr("anzIR") = CSng("0" & dr("anzIR")) + 1
                                            End If
                                        Else
                                            dr("IR") = CDbl("0" & dr("IR")) + rowTw("bwg")
                                            dr("anzIR") = CSng("0" & dr("anzIR")) + 1
                                        End If
                                    Else
                                        dr("IR") = CDbl("0" & dr("IR")) + rowTw("bwg")
                                        dr("anzIR") = CSng("0" & dr("anzIR")) + 1
                                    End If

                                ' Both orphan groups, with and without lifelong payment, share the
                                ' WA columns.
                                Case "Waise", "Waise (lebensl. Zahlung)"
                                    dr("WA") = CDbl("0" & dr("WA")) + rowTw("bwg")
                                    dr("anzwa") = CSng("0" & dr("anzwa")) + 1
                            End Select
                        End If


                    Next
                Catch ex As Exception
                    ' Amounts already summed for this person before the error stay in the year
                    ' rows.
                    MsgBox("Fehler bei Person " & rowPerson("id") & ": " & ex.Message, MsgBoxStyle.Information, Baustein.header)
                End Try
            Next


            dtmd = mds.DataTable("mandant")
            Dim drd As DataRow


            ' Client rows are copied by the target table's column captions, so every target column
            ' must exist in the mandant query. A missing one ends the method in the outer Catch.
            For Each rowQuelle As DataRow In dtmd.Rows
                drd = dsrs.Tables("mandant").NewRow
                For Each dc As DataColumn In dsrs.Tables("mandant").Columns
                    drd(dc.Caption) = rowQuelle(dc.Caption)
                Next
                dsrs.Tables("mandant").Rows.Add(drd)
            Next

            ' The forecast table is loaded after the loop through the same clsMultiDS. Only
            ' columns present in both tables are copied, and the others stay unset.
            mds.Add("Select * from prognose", "prognose", False, Nothing, False)
            dtmd = mds.DataTable("prognose")

            For Each rowQuelle As DataRow In dtmd.Rows

                drd = dsrs.Tables("prognose").NewRow
                For Each dc As DataColumn In dsrs.Tables("prognose").Columns
                    If dtmd.Columns.Contains(dc.Caption) Then
                        drd(dc.Caption) = rowQuelle(dc.Caption)
                    End If
                Next
                dsrs.Tables("prognose").Rows.Add(drd)
            Next


        Catch ex As Exception
            ' Failures in loading or copying land here, outside any single person, and the dataset
            ' filled so far is still returned.
            MsgBox("Fehler in Zeile 1590: " & ex.Message, MsgBoxStyle.Information, Baustein.header)

        Finally
            ' The shared connection is closed however the Try block ends.
            If Not GlobalVars.hpr5Conn.isClosed Then
                GlobalVars.hpr5Conn.CloseConn()
            End If

        End Try

        Return dsrs

    End Function

#End Region

End Class
