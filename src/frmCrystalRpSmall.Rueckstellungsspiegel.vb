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
    ''' Builds one summary row per year, or per year and client when jeMandant is set, from each
    ''' person's yearly values. A mid of -1 loads all clients. Returns the dataset even after an
    ''' error, so it may be only partly filled.
    ''' </summary>
    Private Function getTeilwertEntwicklungMDS(ByVal mid As Long, ByVal jeMandant As Boolean, ByVal useBarwerte As Boolean) As DataSet

        Dim dr As DataRow
        Dim DRTW As DataRow
        Dim DRPERSDYN As DataRow
        Dim DRSSP As DataRow()
        Dim dv As DataView
        Dim jahre As Integer
        Dim DVPersdyn As DataView

        Dim dsrs As New dsTORLALIN

        ' Uses the typed year count if it is numeric, otherwise the system parameter, which
        ' defaults to 5.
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
            Dim dtemp As Date
            Dim rteintt As Date
            Dim rbvar As String
            Dim midold As Long

            dt = dsrs.Tables(0)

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


            DVPersdyn = mds.DataTable("persdyn").DefaultView

            dttw = mds.DataTable("perstw")
            dv = mds.DataTable("perserg").DefaultView


            For Each DRTW In mds.DataTable("person").Rows
                ' An error on one person is shown and drops the rest of that person's rows, and
                ' the loop goes on with the next person.
                Try

                    Dim DRS As DataRow()
                    ' DRS holds this person's perstw rows. Only the first perserg row is used
                    ' below.
                    DRS = dttw.Select("persid=" & DRTW("id"))
                    dv.RowFilter = "persid=" & DRTW("id")
                    ' People with no perserg row or no ergstichtag are left out of every total.
                    If dv.Count = 0 Then
                        Continue For
                    End If

                    If IsDBNull(dv.Item(0)("ergstichtag")) Then
                        Continue For
                    End If

                    ' The retirement entry date decides whether a year counts as active or as
                    ' drawing a pension.
                    rteintt = exportBaustein.getRentenEintrittsDatum(dv.Item(0)("ErgRenteAb"), DRTW("gebdat"))


                    dtemp = dv.Item(0)("ergstichtag")
                    rbvar = dv.Item(0)("berechnungsvariante")

                    For Each DRPERSDYN In DRS
                        ' Keeps years from ergstichtag up to, but not including, ergstichtag plus
                        ' the year count. For example, 31.12.2020 with 5 years keeps 2020 through
                        ' 2024, and 31.12.2025 is excluded.
                        If DRPERSDYN("stichtag") >= dtemp AndAlso DRPERSDYN("stichtag") < DateAdd(DateInterval.Year, jahre, dtemp) Then
                            midold = DRTW("mid")
                            If jeMandant Then
                                ' Without jeMandant, all clients share one row per year, and its
                                ' mid ends up as that of the last person added.
                                DRSSP = dt.Select("Jahr=" & CDate(DRPERSDYN("stichtag")).Year & " AND mid=" & midold)
                            Else
                                DRSSP = dt.Select("Jahr=" & CDate(DRPERSDYN("stichtag")).Year)
                            End If

                            If DRSSP.Length = 0 Then
                                dr = dt.NewRow

                                ' 2005G and 1998 start at 0 and become 1 once any person in the
                                ' row uses that table.
                                dt.Rows.Add(dr)
                                dr("jahr") = CDate(DRPERSDYN("stichtag")).Year
                                dr("2005G") = 0
                                dr("1998") = 0

                            Else
                                dr = DRSSP(0)
                            End If
                            dr("mid") = midold

                            If dv.Item(0)("ergRichttafel") = "Heubeck2005G" Then
                                dr("2005G") = 1
                            End If

                            If dv.Item(0)("ergRichttafel") = "Heubeck1998" Then
                                dr("1998") = 1
                            End If

                            Dim imstP As String
                            imstP = DRTW("personengruppe").ToString
                            Select Case imstP
                                Case "Aktive(r)"
                                    If DRPERSDYN("Stichtag") < rteintt Then
                                        ' BilMoG results, or a request for present values, sum
                                        ' bwg. All other cases sum twg.
                                        If rbvar.ToLower = "bilmog" Or useBarwerte Then
                                            ' A zero or empty amount skips this year entirely, so
                                            ' the person is not counted either.
                                            If "0" & DRPERSDYN("bwg") = 0 Then
                                                Continue For
                                            End If
                                            ' Prefixing "0" turns an empty or null cell into 0
                                            ' before the first addition. For example, null gives
                                            ' "0", which is 0, and 12.5 gives "012.5", which is
                                            ' 12.5.
                                            dr("aktive") = CDbl("0" & dr("aktive")) + DRPERSDYN("bwg")
                                        Else
                                            If "0" & DRPERSDYN("twg") = 0 Then
                                                Continue For
                                            End If
                                            dr("aktive") = CDbl("0" & dr("aktive")) + DRPERSDYN("twg")
                                        End If
                                        dr("anzaktive") = CSng("0" & dr("anzaktive")) + 1
                                    Else
                                        ' Actives past their retirement entry date are counted as
                                        ' new pensioners, using bwg.
                                        dr("rentnerNeu") = CDbl("0" & dr("rentnerNEu")) + DRPERSDYN("bwg")
                                        dr("anzrentnerNEu") = CSng("0" & dr("anzrentnerNEu")) + 1
                                    End If

                                Case "ehem. Aktive(r)"
                                    ' Former employees before retirement count as vested
                                    ' entitlements, and afterwards as new pensioners.
                                    If DRPERSDYN("Stichtag") < rteintt Then
                                        dr("unverfallbar") = CDbl("0" & dr("unverfallbar")) + DRPERSDYN("bwg")
                                        dr("anzunverfallbar") = CSng("0" & dr("anzunverfallbar")) + 1
                                    Else
                                        dr("rentnerNEu") = CDbl("0" & dr("rentnerNEu")) + DRPERSDYN("bwg")
                                        dr("anzrentnerNEu") = CSng("0" & dr("anzrentnerNEu")) + 1
                                    End If


                                Case "Rentner(in)", "Versorgungsempfänger"
                                    dr("rentner") = CDbl("0" & dr("rentner")) + DRPERSDYN("bwg")
                                    dr("anzrentner") = CSng("0" & dr("anzrentner")) + 1


                                Case "Witwe(r)"
                                    dr("witwen") = CDbl("0" & dr("witwen")) + DRPERSDYN("bwg")
                                    dr("anzwitwen") = CSng("0" & dr("anzwitwen")) + 1
                                Case "Invalide"

                                    ' Dynamik-Tariff-Prüfung
                                    If DRTW("versorgungsart") = "Dynamik" Then
                                        ' Only when exactly one persdyn row exists and its arjn is
                                        ' set are invalids split by retirement date. Every other
                                        ' case goes to IR.
                                        DVPersdyn.RowFilter = "persid=" & DRTW("id")
                                        If DVPersdyn.Count = 1 Then
                                            If DVPersdyn.Item(0)("arjn") Then
                                                If DRPERSDYN("Stichtag") < rteintt Then
                                                    dr("IR") = CDbl("0" & dr("IR")) + DRPERSDYN("bwg")
                                                    dr("anzIR") = CSng("0" & dr("anzIR")) + 1
                                                Else
                                                    dr("rentner") = CDbl("0" & dr("rentner")) + DRPERSDYN("bwg")
                                                    dr("anzrentner") = CSng("0" & dr("anzrentner")) + 1
                                                End If
                                            Else
                                                dr("IR") = CDbl("0" & dr("IR")) + DRPERSDYN("bwg")
                                                dr("anzIR") = CSng("0" & dr("anzIR")) + 1
                                            End If
                                        Else
                                            dr("IR") = CDbl("0" & dr("IR")) + DRPERSDYN("bwg")
                                            dr("anzIR") = CSng("0" & dr("anzIR")) + 1
                                        End If
                                    Else
                                        dr("IR") = CDbl("0" & dr("IR")) + DRPERSDYN("bwg")
                                        dr("anzIR") = CSng("0" & dr("anzIR")) + 1
                                    End If

                                Case "Waise", "Waise (lebensl. Zahlung)"
                                    dr("WA") = CDbl("0" & dr("WA")) + DRPERSDYN("bwg")
                                    dr("anzwa") = CSng("0" & dr("anzwa")) + 1
                            End Select
                        End If


                    Next
                Catch ex As Exception
                    MsgBox("Fehler bei Person " & DRTW("id") & ": " & ex.Message, MsgBoxStyle.Information, Baustein.header)
                End Try
            Next


            dtmd = mds.DataTable("mandant")
            Dim drd As DataRow


            For Each DRTW In dtmd.Rows
                drd = dsrs.Tables("mandant").NewRow
                ' Every column of the target mandant table must exist in the source, otherwise the
                ' copy throws.
                For Each dc As DataColumn In dsrs.Tables("mandant").Columns
                    drd(dc.Caption) = DRTW(dc.Caption)
                Next
                dsrs.Tables("mandant").Rows.Add(drd)
            Next

            ' Forecast rows are loaded without a client filter.
            mds.Add("Select * from prognose", "prognose", False, Nothing, False)
            dtmd = mds.DataTable("prognose")

            For Each DRTW In dtmd.Rows

                drd = dsrs.Tables("prognose").NewRow
                For Each dc As DataColumn In dsrs.Tables("prognose").Columns
                    ' Only columns present in both tables are copied. The rest stay empty.
                    If dtmd.Columns.Contains(dc.Caption) Then
                        drd(dc.Caption) = DRTW(dc.Caption)
                    End If
                Next
                dsrs.Tables("prognose").Rows.Add(drd)
            Next


        Catch ex As Exception
            MsgBox("Fehler in Zeile 1590: " & ex.Message, MsgBoxStyle.Information, Baustein.header)

        Finally
            ' Runs on success and on error, so the shared connection is closed either way.
            If Not GlobalVars.hpr5Conn.isClosed Then
                GlobalVars.hpr5Conn.CloseConn()
            End If

        End Try

        Return dsrs

    End Function

#End Region

End Class
