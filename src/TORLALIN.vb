''' <summary>
''' Builds yearly projections of pension values and adjusts life-expectancy factors, using
''' module-level settings shared by its routines. getHochrechnungMDS reads a percentage surcharge
''' and loads persons, their per-date values (perstw), their result rows (perserg) and mandants. It
''' then adds each person's amounts into one row per year, or per year and mandant, sorted by person
''' group. schreibeTORLALINLebenserwartung and handleTORLALINLebenserwartung both apply
''' bufAnhebungLebenserwartung: the first writes it as a per-row factor, the second multiplies a
''' value table by it.
''' </summary>
Module TORLALIN
    Friend buf_TORLALIN_Akt_Gehalt As Single
    Friend glob_TORLALIN_EntgeltTrend As Single
    Friend glob_TORLALIN_BBGTrend As Single
    Friend glob_BBG As Single
    Dim erhoehungen As Integer
    Friend akt_rentenfaktor As Single
    Dim rxiAR() As Double
    Dim rxiIR() As Double
    Dim rxiHR() As Double
    Dim isPlanung As Boolean
    Dim bausteineAG() As Single
    Dim ghTrendVektor() As Decimal
    Friend torlalinGehaltHochr() As Single
    Friend isNVO As Boolean

    ''' <summary>
    ''' Shared multiplier: it is written into pfaktor by schreibeTORLALINLebenserwartung and
    ''' multiplied into the table in handleTORLALINLebenserwartung.
    ''' </summary>
    Friend bufAnhebungLebenserwartung As Single = 1.1F
    Friend bufHRWertNvo As Single = 0.55F
    Friend dvBausteine As DataView = Nothing
    Friend dvRentenfaktor As DataView = Nothing

    Dim maxJahr As Integer = 0


    Friend torlalinPersid As Long = -1


    ''' <summary>
    ''' Returns a dsTORLALIN with one Mandant row per loaded mandant and one result row per year
    ''' found. A mid of -1 loads every person; any other value restricts all four queries to that
    ''' mandant. If jeMandant is set, a year row is kept for each mandant separately.
    ''' </summary>
    Friend Function getHochrechnungMDS(ByVal mid As Long, ByVal jeMandant As Boolean) As DataSet
        Dim dsErg As New dsTORLALIN
        Dim dtErg As DataTable = dsErg.Tables(0)

        Dim rowErg As DataRow
        Dim maDr() As DataRow
        Dim perDr() As DataRow
        Dim mandant As Long
        Dim rowPerson As DataRow
        Dim buf_ergStichtag As Date
        Dim buf_eintrittsdatum As Date
        ' The default remains if the query fails or returns no rows, because the exception is
        ' caught and ignored.
        Dim bufRUFaktor As String = PrConst.defProjektSpez
        Dim mdsRechengrundlagen As clsMultiDS
        Try
            mdsRechengrundlagen = New clsMultiDS("SELECT RUFaktor FROM RechengrundlagenAllgemein", "RechengrundlagenAllgemein", GlobalVars.hpr5Conn, False, Nothing, False)
            If mdsRechengrundlagen.DataTable("RechengrundlagenAllgemein").Rows.Count <> 0 Then

                bufRUFaktor = mdsRechengrundlagen.DataTable("RechengrundlagenAllgemein").Rows(0).Item(0)

            End If

        Catch ex As Exception
        End Try


        ' The factor is a percentage surcharge, applied as 1 + ruFaktor/100 to every amount below.
        ' For example, 2.5 gives 1.025, so a bwg of 1000 adds 1025.
        Dim ruFaktor As Double = CDbl(bufRUFaktor)


        Dim mdsPerson As clsMultiDS
        ' The mid value is concatenated directly into each SQL filter.
        If mid = -1 Then
            mdsPerson = New clsMultiDS("Select persnr,id,personengruppe,gebdat,renteab,mid  from person", "person", GlobalVars.hpr5Conn, False, Nothing, False)
            mdsPerson.Add("Select id,persid,bwg,twg,stichtag,alteramst from perstw where persid in (select id from person)", "perstw", False, Nothing, False)
            mdsPerson.Add("Select persid,ergstichtag, ergrenteab,ergRichttafel from perserg where persid in (select id from person)", "perserg", False, Nothing, False)
            mdsPerson.Add("Select * from mandant", "mandant", False, Nothing, False)
        Else
            mdsPerson = New clsMultiDS("Select id,personengruppe,gebdat,renteab,mid from person where mid=" & mid, "person", GlobalVars.hpr5Conn, False, Nothing, False)
            mdsPerson.Add("Select id,persid,bwg,twg,stichtag,alteramst from perstw where persid in (select id from person where mid=" & mid & ")", "perstw", False, Nothing, False)
            mdsPerson.Add("Select persid,ergstichtag,ergrenteab,ergRichttafel  from perserg where persid in (select id from person where mid=" & mid & ")", "perserg", False, Nothing, False)
            mdsPerson.Add("Select * from mandant where id=" & mid, "mandant", False, Nothing, False)
        End If
        Dim rowMandant As DataRow
        Dim tabPerstw As DataTable = mdsPerson.DataTable("perstw")

        ' One view is reused for all persons by changing its RowFilter, and only its first row is
        ' read.
        Dim viewErgebnis As DataView = mdsPerson.DataTable("perserg").DefaultView
        Dim erg As dsTORLALIN.MandantRow
        For Each rowMandant In mdsPerson.DataTable("mandant").Rows
            erg = dsErg.Mandant.NewMandantRow()
            erg.id = rowMandant.Item("id")
            erg.mandantName = rowMandant.Item("MandantName")
            erg.mitglied = rowMandant.Item("mitglied")
            ' Concatenating with "" turns a DBNull orgEinheit into an empty string.
            erg.orgEinheit = "" & rowMandant.Item("orgEinheit")
            dsErg.Mandant.Rows.Add(erg)
        Next
        For Each rowPerson In mdsPerson.DataTable("person").Rows
            Try

                ' Any exception for a person drops that person's remaining dates and is shown with
                ' the person's id. Amounts already added to the year rows stay.
                perDr = tabPerstw.Select("persid=" & rowPerson.Item("id"))

                viewErgebnis.RowFilter = "persid=" & rowPerson.Item("id")
                ' Persons without a perserg row add nothing.
                If viewErgebnis.Count = 0 Then Continue For

                ' The computed pension start date decides below whether a date counts as before or
                ' after retirement.
                buf_eintrittsdatum = getRentenEintrittsDatum(viewErgebnis(0).Item("ErgRenteAb"), rowPerson.Item("gebdat"))
                buf_ergStichtag = viewErgebnis(0).Item("ergstichtag")
                For Each rowPerstw As DataRow In perDr
                    ' Only dates strictly after the result date and strictly before the date 21
                    ' years later are used. With ergstichtag 31.12.2020, dates from 2021 up to
                    ' 30.12.2041 count.
                    If rowPerstw.Item("stichtag") > buf_ergStichtag AndAlso rowPerstw.Item("stichtag") < DateAdd(DateInterval.Year, 21, buf_ergStichtag) Then
                        mandant = rowPerson.Item("mid")
                        If jeMandant Then

                            maDr = dtErg.Select("Jahr=" & CDate(rowPerstw.Item("stichtag")).Year & " AND mid=" & mandant)
                        Else
                            ' Without jeMandant, all mandants share one row per year, and mid
                            ' below is overwritten by whichever person updated the row last.
                            maDr = dtErg.Select("Jahr=" & CDate(rowPerstw.Item("stichtag")).Year)
                        End If
                        ' Only the three table flags start at 0. Sum and count columns stay DBNull
                        ' until the "0" & value pattern reads them as 0. "0" & 12.5 becomes
                        ' "012.5", which converts to 12.5.
                        If maDr.Length = 0 Then
                            rowErg = dtErg.NewRow()
                            dtErg.Rows.Add(rowErg)
                            rowErg("jahr") = CDate(rowPerstw.Item("stichtag")).Year
                            rowErg("2005G") = 0
                            rowErg("1998") = 0
                            rowErg("2018G") = 0
                        Else
                            rowErg = maDr(0)
                        End If
                        rowErg("mid") = mandant
                        ' The flags record which mortality table occurs in a year. They are only
                        ' ever set to 1 and never reset.
                        If viewErgebnis(0).Item("ergRichttafel") = "Heubeck2005G" Then
                            rowErg("2005G") = 1
                        End If
                        If viewErgebnis(0).Item("ergRichttafel") = "Heubeck1998" Then
                            rowErg("1998") = 1
                        End If
                        If viewErgebnis(0).Item("ergRichttafel") = "Heubeck2018G" Then
                            rowErg("2018G") = 1
                        End If

                        ' Groups not listed add no amounts, but the year row and its flags have
                        ' already been created.
                        Select Case rowPerson.Item("personengruppe").ToString()
                            Case "Aktive(r)", "Beamte auf Zeit"
                                ' Before retirement, twg is used and bwg is the fallback. If both
                                ' are zero, Continue For moves to the person's next date, so the
                                ' count is not increased.
                                If rowPerstw.Item("stichtag") < buf_eintrittsdatum Then
                                    If CSng("0" & rowPerstw.Item("twg")) = 0 Then
                                        If CSng("0" & rowPerstw.Item("bwg")) = 0 Then
                                            Continue For
                                        Else
                                            rowErg("aktive") = CDbl("0" & rowErg("aktive")) + CDbl("0" & rowPerstw.Item("bwg")) * (1 + ruFaktor / 100)
                                        End If
                                    Else
                                        rowErg("aktive") = CDbl("0" & rowErg("aktive")) + CDbl("0" & rowPerstw.Item("twg")) * (1 + ruFaktor / 100)
                                    End If
                                    rowErg("anzaktive") = CSng("0" & rowErg("anzaktive")) + 1
                                Else
                                    rowErg("rentner") = CDbl("0" & rowErg("rentner")) + CDbl("0" & rowPerstw.Item("bwg")) * (1 + ruFaktor / 100)
                                    rowErg("anzrentner") = CSng("0" & rowErg("anzrentner")) + 1
                                End If
                            Case "ehem. Aktive(r)"
                                ' Former actives count as vested (unverfallbar) before retirement
                                ' and as pensioners afterwards.
                                If rowPerstw.Item("stichtag") < buf_eintrittsdatum Then
                                    rowErg("unverfallbar") = CDbl("0" & rowErg("unverfallbar")) + CDbl("0" & rowPerstw.Item("bwg")) * (1 + ruFaktor / 100)
                                    rowErg("anzunverfallbar") = CSng("0" & rowErg("anzunverfallbar")) + 1
                                Else
                                    rowErg("rentner") = CDbl("0" & rowErg("rentner")) + CDbl("0" & rowPerstw.Item("bwg")) * (1 + ruFaktor / 100)
                                    rowErg("anzrentner") = CSng("0" & rowErg("anzrentner")) + 1
                                End If
                            Case "Rentner(in)", "Versorgungsempfänger"
                                rowErg("rentner") = CDbl("0" & rowErg("rentner")) + CDbl("0" & rowPerstw.Item("bwg")) * (1 + ruFaktor / 100)
                                rowErg("anzrentner") = CSng("0" & rowErg("anzrentner")) + 1
                            ' Widows are the only group besides actives and former actives with
                            ' their own sum and count columns. Invalids, orphans and retirees all
                            ' go to rentner.
                            Case "Witwe(r)"
                                rowErg("witwen") = CDbl("0" & rowErg("witwen")) + CDbl("0" & rowPerstw.Item("bwg")) * (1 + ruFaktor / 100)
                                rowErg("anzwitwen") = CSng("0" & rowErg("anzwitwen")) + 1
                            Case "Invalide"
                                rowErg("rentner") = CDbl("0" & rowErg("rentner")) + CDbl("0" & rowPerstw.Item("bwg")) * (1 + ruFaktor / 100)
                                rowErg("anzrentner") = CSng("0" & rowErg("anzrentner")) + 1
                            Case "Waise", "Waise (lebensl. Zahlung)"
                                rowErg("rentner") = CDbl("0" & rowErg("rentner")) + CDbl("0" & rowPerstw.Item("bwg")) * (1 + ruFaktor / 100)
                                rowErg("anzrentner") = CSng("0" & rowErg("anzrentner")) + 1
                        End Select
                    End If
                Next
            Catch ex As Exception
                ' Any exception ends this person's remaining dates, and amounts already added stay
                ' in the year rows. Processing then continues with the next person.
                MsgBox("Fehler bei Person " & rowPerson.Item("id") & ": " & ex.Message, MsgBoxStyle.Information, Baustein.header)
            End Try

        Next


        Return dsErg


    End Function
    ''' <summary>
    ''' Rows with a bwg greater than 0 get the life-expectancy factor. Missing or zero bwg gets
    ''' DBNull. "0" &amp; bwg is converted to a number for the comparison.
    ''' </summary>
    Friend Sub schreibeTORLALINLebenserwartung(ByRef dtTw As DataTable)
        Dim row As DataRow
        For Each row In dtTw.Rows
            If "0" & row.Item("bwg") > 0 Then
                row.Item("pfaktor") = bufAnhebungLebenserwartung
            Else
                row.Item("pfaktor") = DBNull.Value
            End If
        Next
    End Sub
    ''' <summary>
    ''' Scales indices 1..8 by 1..115 by bufAnhebungLebenserwartung; index 0 in either dimension
    ''' stays unchanged. For example, 0.02 becomes 0.022 with 1.1. The caller's array is changed in
    ''' place and the same array is returned. It must have upper bounds of at least 8 and 115.
    ''' </summary>
    Friend Function handleTORLALINLebenserwartung(ByVal buf_tw(,) As Double) As Double(,)
        ' When TORLALINVersion is off, the table is returned unchanged.
        If TORLALINVersion Then
            Dim i, j As Integer
            For j = 1 To 115
                For i = 1 To 8
                    buf_tw(i, j) = buf_tw(i, j) * bufAnhebungLebenserwartung
                Next
            Next
        End If
        Return buf_tw

    End Function

End Module
