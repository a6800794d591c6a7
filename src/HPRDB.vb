' Opens database connections with a provider chosen from the file extension, and checks whether a
' database is usable by this application. getAccessConn reduces a connection string to its Data
' Source, builds a login with the cached password from hppw and sets the provider through
' getProvider. The provider collection maps extensions to provider codes, and getProvider can only
' resolve extensions that have been added to it. isHPR6ValidDB uses getAccessConn, runs probe
' queries and reports the outcome in a keyed Collection.
Imports System.Data.OleDb

Module HPRDB
    Friend Enum serverTyp
        ACCESS = 0
        SQLServer9
        SQLServer10
    End Enum

    Friend provider As New Collection

    Friend Function getAccessConn(ByVal pMdb As String) As clsConn

        Dim localDb As String

        '> Wenn ein MDB-String mittgegeben wird => zurückverwandeln in Datenbankname
        If pMdb.IndexOf(";") > -1 Then
            ' A string containing ";" is treated as a connection string, so only its Data Source
            ' value is used as the file name.
            localDb = getIniStrKey(pMdb, "DATA Source", "")
        Else
            localDb = pMdb
        End If


        Dim CLogin As New clsLogin("admin", hppw(), "", localDb, getProvider(localDb), "", False, False)
        Dim cConn As clsConn = CLogin.GetConn
        cConn.Provider = getProvider(localDb)
        cConn.SetConn(CLogin.GetConnStr)

        Return cConn

    End Function

    ''' <summary>
    ''' zum Verwerfen nicht-HPR6-DBs
    ''' </summary>
    Friend Function isHPR6ValidDB(ByVal filePath As String) As Collection

        ' The result always holds the keys "ret" and "message". A ret of 0 means usable, 1 means a
        ' release of 49 or lower, and 2 means it could not be opened or is not a database of this
        ' kind.
        Dim iConn As clsConn = Nothing
        Dim cAwData As clsMultiDS = Nothing
        Dim aColRet As New Collection

        Try

            '1. Verbindung zur DB
            iConn = getAccessConn(filePath)

            '2. Existential-Query auf (Syspar.Release) und vektoren absetzen
            Try
                cAwData = New clsMultiDS("Select * from syspar where Code='Release'", "Syspar", iConn, False, Nothing, True)
            Catch ex As Exception
                ' When the error text mentions syspar, the table is missing, and the message is
                ' left empty rather than showing the raw error.
                If ex.Message.ToLower().IndexOf("syspar") > -1 Then
                    aColRet.Add("", "message")
                Else
                    aColRet.Add(ex.Message, "message")
                End If
                aColRet.Add(2, "ret")
                Return aColRet
            End Try

            Try
                ' "where 1=2" returns no rows, so this only checks that the vektoren table exists.
                cAwData.Add("Select * from vektoren where 1=2", "vektoren", False, Nothing, True)
            Catch ex As Exception
                aColRet.Add("Es handelt sich ggf. um eine HPR5Auswertung.mdb", "message")
                aColRet.Add(2, "ret")
                Return aColRet
            End Try

            Try
                ' The UPDATE targets the code 'X' to test write access. A returned OleDbException
                ' only shows a warning; the check goes on and can still report the file as usable.
                Dim xret As Object = iConn.CallSQL("UPDATE syspar SET wert='' WHERE code='X'", True, False)
                If TypeOf (xret) Is OleDbException Then
                    MsgBox("Sie haben keine Schreibrechte auf die Datenbank '" & filePath & "'" & vbCrLf & vbCrLf &
                        "Legen Sie eine neue Datenbank über den Menüpunkt 'Bestand > Neuen Bestand anlegen' an", MsgBoxStyle.Exclamation, header)
                End If
            Catch ex As Exception
                aColRet.Add("Es handelt sich ggf. um eine HPR5Auswertung.mdb", "message")
                aColRet.Add(2, "ret")
                Return aColRet
            End Try

            '3. Releasenummer aus Syspar prüfen
            Dim DT1 As DataTable = cAwData.DataTable("Syspar")

            ' The value is converted implicitly. A missing row or a non-numeric Wert throws, and
            ' the outer Catch turns that into ret 2.
            Dim releaseNr As Integer = DT1.Rows(0)("Wert")

            ' Releases 50 and above both give ret 0. The branch for releases above 139 only adds
            ' the message earlier and returns.
            If releaseNr > 139 Then
                aColRet.Add(0, "ret")
                aColRet.Add("", "message")
                Return aColRet
            ElseIf releaseNr > 49 Then
                aColRet.Add(0, "ret")
            Else
                aColRet.Add(1, "ret")
            End If
            aColRet.Add("", "message")

        Catch ex As Exception
            aColRet.Add(ex.Message, "message")
            aColRet.Add(2, "ret")
        Finally

            ' Finally runs on the early Returns too, so the connection is closed whichever check
            ' ended the method.
            If iConn IsNot Nothing AndAlso Not iConn.isClosed Then
                iConn.CloseConn()
            End If

        End Try

        Return aColRet


    End Function

    Friend Function hppw() As String

        ' The Static variable keeps the built string, so it is assembled once on the first call
        ' and reused afterwards.
        Static mppw As String = ""

        If mppw.Length = 0 Then

            mppw = Space(9)
            Mid(mppw, 1, 2) = "xx"
            Mid(mppw, 2, 2) = "xx"
            Mid(mppw, 3, 2) = "xx"
            Mid(mppw, 4, 2) = "xx"
            Mid(mppw, 5, 2) = "xx"
            Mid(mppw, 6, 2) = "xx"
            Mid(mppw, 7, 1) = " "

            mppw = mppw.Trim()

        End If

        Return mppw

    End Function

    Friend Function rtpw() As String


        ' The result is cached the same way as in hppw and built only on the first call.
        Static mppw As String = ""

        If mppw.Length = 0 Then

            mppw = Space(10)
            Mid(mppw, 9, 1) = "x"
            Mid(mppw, 2, 1) = "x"
            Mid(mppw, 4, 1) = "x"
            Mid(mppw, 7, 1) = "x"
            Mid(mppw, 5, 1) = "x"
            Mid(mppw, 8, 1) = "x"
            Mid(mppw, 10, 1) = "x"
            Mid(mppw, 1, 1) = "x"
            Mid(mppw, 6, 1) = "x"
            Mid(mppw, 3, 1) = "x"

        End If

        Return mppw

    End Function

    Friend Function getProvider(ByVal datenBankName As String) As providerFactory.AdoNetProvider

        ' The extension is the text after the last dot, for example "mdb" for "C:\x\daten.mdb".
        ' With no dot, start is 0 and the whole name is used. A dot only in a folder name gives a
        ' wrong key: "C:\v6.5\db" yields "5\db".
        Dim start As Integer = datenBankName.LastIndexOf(".") + 1
        Dim exten As String = datenBankName.Substring(start)

        Return CType(CInt(provider.Item(exten)), providerFactory.AdoNetProvider)

    End Function

End Module
