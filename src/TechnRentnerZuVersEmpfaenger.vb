Imports makeMultiDS

Friend Module TechnRentnerZuVersEmpfaenger
#Region "Technische Rentner zu Versorgunsempfänge"

    ''' <summary>
    ''' Ermittelt alle technischen Rentner (Rentenalter erreicht) unter den aktiven Personen im Bestand zu einem Stichtag,
    ''' ausgehend von ihrem Geburtsdatum und dem Rentenalter (renteAb).
    ''' </summary>
    ''' <param name="stichtag">Das Stichtagsdatum, für das die technischen Rentner ermittelt werden sollen.</param>
    ''' <param name="id">Die Mandanten-Nummer: -1= alle Mandanten; Nummer=spezieller Mandant</param>
    ''' <returns>Die IDs aller technischen Rentner zu 'stichtag'.</returns>
    Friend Function technRentnerToVersEmpfaenger(ByVal stichtag As DateTime, Optional ByVal id As Integer = -1) As List(Of Integer)
        Dim lstTechnRentner As List(Of Integer)
        Dim mds As clsMultiDS
        Dim strPersonWhere As String = ""
        Dim strMandantWhere As String = ""
        Dim boamt As Boolean
        Dim strPG As String
        Dim strPersonengruppe As String
        Dim strZulage As String
        Dim renteDatum As DateTime
        Dim renteAbJahre As Integer
        Dim gebDat As Date

        ' RentenBeginn = Geburtsdatum + renteAb
        If id <> -1 Then ' alle Mandanten = -1
            strPersonWhere = " WHERE MID=" & id
            strMandantWhere = " WHERE id=" & id
        End If
        mds = New clsMultiDS("SELECT * FROM Person" & strPersonWhere, "Person", hpr5Conn)
        mds.Add("SELECT ID FROM Mandant" & strMandantWhere, "Mandant")
        mds.Add("SELECT * FROM RechengrundlagenAllgemein", "RechengrundlagenAllgemein")
        lstTechnRentner = New Generic.List(Of Integer)
        '** Alle Renter holen
        'rente45DJ = 1 13,8% und 45 DJ
        'rente45DJ = 0 10,8% und ohne DJ
        Dim rente45DJ = get45DJ(mds)

        Dim result As Integer
        For Each row As DataRow In mds.DataTable("Person").Rows
            ' Persons without a birth date are never reported.
            If Not row.Item("gebdat") Is DBNull.Value Then
                gebDat = row.Item("gebdat")
                ' Prefixing "" turns a DBNull zulage into an empty string.
                strZulage = "" & row("zulage")
                strPG = row("versorgungsart")
                strPersonengruppe = row("personengruppe")
                boamt = (strPG.Trim.ToLower.StartsWith("beamt"))
                ' Only persons whose group starts with "aktiv" (any case, leading spaces ignored)
                ' can become technical pensioners.
                If strPersonengruppe.Trim.ToLower.StartsWith("aktiv") Then
                    'Stand: 27.11.2014, entsprechend der Besprechung: renteAb immer beachten--------------
                    renteAbJahre = row("RenteAb")
                    renteDatum = gebDat.AddYears(renteAbJahre)
                    result = renteDatum.CompareTo(stichtag)
                    ' Inclusive: a person reaching the age exactly on stichtag is counted.
                    If result <= 0 Then
                        lstTechnRentner.Add(row("ID"))
                    End If
                End If
            End If
        Next
        Return lstTechnRentner
    End Function

    ''' <summary>
    ''' Ermittelt die ID des Mandanten für seinen Namen
    ''' </summary>
    ''' <param name="mandant">Der Mandantenname.</param>
    ''' <returns>Die eindeutige Mandanten-Nummer.</returns>
    Friend Function getIDOfMandant(ByVal mandant As String, ByVal mds As clsMultiDS) As Integer
        Dim mandantId As Integer = 0
        Try
            mds.Add("SELECT Id FROM Mandant WHERE Mitglied='" & mandant.Split(":")(0).Trim.Replace("'", "''") & "'", "Mandant")
            mandantId = mds.DataTable("Mandant").Rows(0).Item("Id")
            ' Dropping the table lets the next call add "Mandant" again under the same name.
            mds.DeleteTable("Mandant")
        Catch ex As Exception
            MsgBox("Fehler beim Holen der Mandanten-ID!")
        End Try
        Return mandantId
    End Function

    ''' <summary>
    ''' Ermittelt die voraussetzenden Parameter für die Rentenberechnung ab.
    ''' </summary>
    ''' <returns>Boolscher Wert, ob 45 Dienstjahre vorausgesetzt werden (TRUE) oder nicht (FALSE).</returns>
    Private Function get45DJ(ByVal mds As clsMultiDS) As Boolean
        Dim ret As Boolean = False
        Try
            ret = CType(mds.DataTable("RechengrundlagenAllgemein").Rows(0).Item("rente45DJ"), Boolean)
        Catch ex As Exception
            MsgBox("Fehler beim Holen der Rechengrundlagen!")
        End Try

        Return ret
    End Function


#End Region

End Module
