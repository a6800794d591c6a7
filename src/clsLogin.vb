''' <summary>
''' Holds one database login both as a connection string and as its parts (user, password, server,
''' database) in a clsConn. The Friend string constructor parses an existing string with
''' General.getIniStrKey. The public constructor does the reverse: it builds a string from the parts
''' for the chosen ADO.NET provider, picking the Jet or ACE OLE DB engine by platform and file
''' extension. Callers read the result through GetConn and GetConnStr, and nothing here changes
''' either value after construction.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class clsLogin
    Private privConn As clsConn, privConnStr As String

    Friend Sub New(ByVal pConnStr As String)
        privConn = New clsConn
        privConnStr = pConnStr
        Dim prov As String = General.getIniStrKey(pConnStr, "Provider", "")
        ' The match is exact and case-sensitive, so only this spelling takes the Jet branch; a
        ' string naming Microsoft.Ace.Oledb.12.0, for example, falls through to the SQL Server
        ' style parsing below.
        If prov = "Microsoft.Jet.Oledb.4.0" Then
            privConn.userid = General.getIniStrKey(pConnStr, "User Id", "")
            ' For Jet the password comes from HPRDB.hppw rather than from the string, and Data
            ' Source fills both source and db.
            privConn.pw = HPRDB.hppw()
            privConn.source = General.getIniStrKey(pConnStr, "Data Source", "")
            privConn.db = General.getIniStrKey(pConnStr, "Data Source", "")
        Else
            privConn.userid = General.getIniStrKey(pConnStr, "User Id", "")
            privConn.pw = General.getIniStrKey(pConnStr, "pwd", "")
            privConn.source = General.getIniStrKey(pConnStr, "Data Source", "")
            privConn.db = General.getIniStrKey(pConnStr, "Initial Catalog", "")
            ' Any non-empty Integrated Security value selects W, even one such as False; only its
            ' absence selects S. The result goes to the shared Baustein.sqlAuthMode, not to this
            ' instance, so each parse overwrites it for every reader.
            If General.getIniStrKey(pConnStr, "Integrated Security", "") = "" Then
                Baustein.sqlAuthMode = "S"
            Else
                Baustein.sqlAuthMode = "W"
            End If

        End If
    End Sub
    Public Sub New(ByVal sUser As String, ByVal sPwd As String, ByVal sSvr As String, ByVal sDB As String, prov As providerFactory.AdoNetProvider, Optional ByVal privauthmode As String = "", Optional encrypted As Boolean = False, Optional trustServerCertificate As Boolean = False)
        Dim sbConn As New System.Text.StringBuilder
        privConn = New clsConn
        ' The Jet 4.0 OLE DB provider exists only as a 32-bit component, so a 64-bit process
        ' always gets ACE here, whatever the file extension.
        If PrConst.is64Bit AndAlso prov = providerFactory.AdoNetProvider.JET Then
            With sbConn
                .Append("Provider=Microsoft.Ace.Oledb.12.0;Data Source=")
                .Append(sDB)
                .Append(";Jet OLEDB:Engine Type=5")
                .Append(";Jet OLEDB:Database Password=")
                ' Concatenating with an empty string turns a Nothing password into an empty value.
                .Append(sPwd & "")
            End With
        Else
            Select Case prov
                Case providerFactory.AdoNetProvider.JET
                    ' ToUpper makes the test case-insensitive: data.accdb or DATA.ACCDB takes ACE,
                    ' and anything else, such as data.mdb, takes Jet 4.0; sSvr and sUser are not
                    ' used.
                    If sDB.ToUpper.EndsWith("ACCDB") Then
                        With sbConn
                            .Append("Provider=Microsoft.Ace.Oledb.12.0;Data Source=")
                            .Append(sDB)
                            .Append(";Jet OLEDB:Engine Type=5")
                            .Append(";Jet OLEDB:Database Password=")
                            .Append(sPwd & "")
                        End With
                    Else
                        With sbConn
                            .Append("Provider=Microsoft.Jet.Oledb.4.0;Data Source=")
                            .Append(sDB)
                            .Append(";Jet OLEDB:Database Password=")
                            .Append(sPwd & "")
                        End With
                    End If
                Case providerFactory.AdoNetProvider.OLEDB
                    ' Under OLEDB the same extension test chooses between an ACE file and SQL
                    ' Server through SQLOLEDB, where sDB becomes the catalog.
                    If sDB.ToUpper.EndsWith("ACCDB") Then
                        With sbConn
                            .Append("Provider=Microsoft.ACE.OLEDB.12.0;")
                            .Append("Jet OLEDB:Engine Type=5;")
                            .Append("Data Source=")
                            .Append(sDB & ";")
                            .Append("User Id=")
                            .Append(sUser & ";")
                            .Append("Jet OLEDB:Database Password=")
                            .Append(sPwd & "")
                        End With
                    Else
                        With sbConn
                            .Append("Provider=SQLOLEDB;")
                            .Append("Data Source=")
                            .Append(sSvr & ";")
                            .Append("Initial Catalog=")
                            .Append(sDB & ";")
                            .Append("User Id=")
                            .Append(sUser & ";")
                            .Append("pwd=")
                            .Append(sPwd & "")
                        End With
                    End If


                Case providerFactory.AdoNetProvider.SQLClient
                    ' Only the exact value W gives Windows login; the default empty string and any
                    ' other value build SQL login with user and password.
                    If privauthmode = "W" Then
                        With sbConn
                            .Append("Integrated Security=SSPI;")
                            .Append("Data Source=")
                            .Append(sSvr & ";")
                            .Append("Initial Catalog=")
                            .Append(sDB & "")
                            ' The Encrypt and TrustServerCertificate flags affect SqlClient
                            ' strings only.
                            If encrypted Then
                                .Append(";Encrypt=True")
                            End If
                            If trustServerCertificate Then
                                .Append(";TrustServerCertificate=True")
                            End If
                        End With
                    Else
                        With sbConn
                            .Append("Data Source=")
                            .Append(sSvr & ";")
                            .Append("Initial Catalog=")
                            .Append(sDB & ";")
                            .Append("User Id=")
                            .Append(sUser & ";")
                            .Append("pwd=")
                            .Append(sPwd & "")
                            If encrypted Then
                                .Append(";Encrypt=True")
                            End If
                            If trustServerCertificate Then
                                .Append(";TrustServerCertificate=True")
                            End If
                        End With
                    End If
                ' Any other provider leaves the builder empty, so GetConnStr returns an empty
                ' string while GetConn still carries the parts.
                Case Else
            End Select
        End If


        ' The parts are stored as passed, whatever the branch; for JET, source therefore holds
        ' sSvr, whereas the parsing constructor puts the file path in both source and db.
        privConn.userid = sUser
        privConn.pw = sPwd
        privConn.source = sSvr
        privConn.db = sDB
        privConnStr = sbConn.ToString
    End Sub

    Public ReadOnly Property GetConn() As clsConn
        Get
            Return privConn
        End Get
    End Property

    Public ReadOnly Property GetConnStr() As String
        Get
            Return privConnStr
        End Get
    End Property

    ''' <summary>
    ''' Leaves privConn and privConnStr as Nothing, so both properties return Nothing for an
    ''' instance built this way.
    ''' </summary>
    Friend Sub New()
    End Sub

End Class
