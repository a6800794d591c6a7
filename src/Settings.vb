' Reads and writes persistent settings from two stores: string values under one fixed registry
' key, and rows of the Syspar database table, keyed by Code and holding a Wert value. The registry
' properties all go through getRegValue and setRegValue, which accept only two known subkey paths.
' Reads of some values fall back from the current user to the .DEFAULT profile under HKEY_USERS,
' but every setter writes only to the current user. The two setSysPar overloads note whether
' hpr5Conn was already open and close it afterwards only if it was closed before, so a caller that
' keeps it open is not disturbed.
Imports Microsoft.Win32
Module Settings

    Friend Property hpr5ApplicationPath() As String
        Get
            Dim subKey As String = "Software\Qualelio Information GmbH\Pensionsrückstellung V.5\Application"
            Dim rk As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(subKey)
            ' Without the key (no HPR installed for this user) the path is empty.
            If rk Is Nothing Then Return ""
            Dim path As String = CStr(rk.GetValue("hpr6ApplicPath"))
            ' A missing value gives Nothing, and VB string comparison treats Nothing as equal to
            ' "", so the older value name is tried both when the newer one is absent and when it
            ' is empty.
            If path = "" Then path = CStr(rk.GetValue("hpr5ApplicPath"))
            rk.Close()
            Return path
        End Get
        Set(ByVal value As String)

        End Set
    End Property

    ''' <summary>
    ''' Falls back to the .DEFAULT profile only when the result is Nothing, which happens when the
    ''' value name is absent. The "" returned for a missing key or a read error does not trigger the
    ''' fallback, unlike in firma.
    ''' </summary>
    Friend Property licenceString() As String
        Get
            Dim keyValue As String = getRegValue("Software\Qualelio Information GmbH\HPR5Export\Application", "Licence")
            If keyValue Is Nothing Then
                keyValue = getRegValue(".DEFAULT\Software\Qualelio Information GmbH\HPR5Export\Application", "Licence")
            End If
            Return keyValue
        End Get
        Set(ByVal value As String)
            setRegValue("Software\Qualelio Information GmbH\HPR5Export\Application", "Licence", value)
        End Set
    End Property

    ''' <summary>
    ''' Any other subKey, a missing key or a read error gives "", and a missing value name gives
    ''' Nothing through CStr. Errors show a message box and do not reach the caller.
    ''' </summary>
    Friend Function getRegValue(ByVal subKey As String, ByVal key As String) As String
        Dim rk As RegistryKey
        Dim value As String = ""
        Try
            If subKey = "Software\Qualelio Information GmbH\HPR5Export\Application" Then
                rk = My.Computer.Registry.CurrentUser.OpenSubKey(subKey, True)
            ElseIf subKey = ".DEFAULT\Software\Qualelio Information GmbH\HPR5Export\Application" Then
                rk = My.Computer.Registry.Users.OpenSubKey(subKey, True)
            Else
                Return ""
            End If

            If rk Is Nothing Then Return ""
            value = CStr(rk.GetValue(key))
            rk.Close()
        Catch ex As Exception
            MsgBox("Der Eintrag " & key & " kann nicht aus der Windows Registry gelesen werden", MsgBoxStyle.OkOnly,
                   Baustein.header)
        End Try
        Return value
    End Function

    Friend Sub setRegValue(ByVal subKey As String, ByVal key As String, ByVal value As String)
        Dim rk As RegistryKey
        Dim oldValue As Object
        Try
            If subKey = "Software\Qualelio Information GmbH\HPR5Export\Application" Then
                rk = My.Computer.Registry.CurrentUser.OpenSubKey(subKey, True)
                ' CreateSubKey's returned key is discarded, so the key is opened again with write
                ' access before the value is set.
                If rk Is Nothing Then
                    My.Computer.Registry.CurrentUser.CreateSubKey(subKey)
                    rk = My.Computer.Registry.CurrentUser.OpenSubKey(subKey, True)
                End If
            ElseIf subKey = ".DEFAULT\Software\Qualelio Information GmbH\HPR5Export\Application" Then
                rk = My.Computer.Registry.Users.OpenSubKey(subKey, True)
                If rk Is Nothing Then
                    My.Computer.Registry.Users.CreateSubKey(subKey)
                    rk = My.Computer.Registry.Users.OpenSubKey(subKey, True)
                End If
            Else
                ' An unrecognised subKey is ignored without a message, and nothing is written.
                Exit Sub
            End If
            oldValue = rk.GetValue(key)
            rk.SetValue(key, value)
            rk.Close()
        Catch ex As Exception
            MsgBox("Der Eintrag " & key & " kann nicht in die Windows Registry geschrieben werden", MsgBoxStyle.OkOnly,
                   Baustein.header)
        End Try
    End Sub

    Friend Property registrierterBenutzerName() As String
        Get
            Return getRegValue("Software\Qualelio Information GmbH\HPR5Export\Application", "Benutzer")
        End Get
        Set(ByVal value As String)
            setRegValue("Software\Qualelio Information GmbH\HPR5Export\Application", "Benutzer", value)
        End Set
    End Property

    Friend Property firma() As String
        Get
            Dim keyValue As String = getRegValue("Software\Qualelio Information GmbH\HPR5Export\Application", "Firma")
            ' Here both Nothing and "" cause the fallback to the .DEFAULT profile.
            If keyValue Is Nothing OrElse keyValue = "" Then
                keyValue = getRegValue(".DEFAULT\Software\Qualelio Information GmbH\HPR5Export\Application", "Firma")
            End If
            Return keyValue
        End Get
        Set(ByVal value As String)
            setRegValue("Software\Qualelio Information GmbH\HPR5Export\Application", "Firma", value)
        End Set
    End Property

    ''' <summary>
    ''' Returns defaultWert when no row matches or when anything fails, including a null Wert, which
    ''' makes CStr throw.
    ''' </summary>
    Friend Function getSysPar(ByVal name As String, Optional ByVal defaultWert As String = "") As String
        Dim row As DataRow
        Dim table As DataTable

        Dim preDBisOpen = Not hpr5Conn.isClosed

        Try
            ' Quotes are doubled for the SQL literal. For example, the name O'Brien becomes
            ' Code='O''Brien'.
            Dim ds As New clsMultiDS("Select * from Syspar where Code='" & Replace(name, "'", "''") & "'", "Syspar", hpr5Conn, False, Nothing, preDBisOpen)
            table = ds.DataTable("Syspar")
            If table.Rows.Count = 0 Then Return defaultWert
            row = table.Rows(0)
            Return CStr(row("Wert"))
        Catch ex As Exception
        End Try
        Return defaultWert
    End Function

    ''' <summary>
    ''' Loads the whole Syspar table once, applies every name to it, then saves the batch with a
    ''' single Update. The Collection is 1-based, hence the loop from 1 to Count.
    ''' </summary>
    Friend Sub setSysPar(ByVal names As Collection, ByVal params As Collection)
        Dim row As DataRow
        Dim table As DataTable
        Dim view As DataView
        Dim i As Integer

        Dim preDBisOpen = Not hpr5Conn.isClosed

        Dim ds As clsMultiDS
        Dim tbname As String
        Dim spParam As String

        Try
            ds = New clsMultiDS("Select * from Syspar",
                                "Syspar", hpr5Conn, False, Nothing, True)
            table = ds.DataTable("Syspar")
            view = table.DefaultView

            For i = 1 To names.Count
                tbname = CStr(names(i))
                ' Values are looked up by name, not by position. A name missing from params throws
                ' before Update, so nothing from the batch is saved, and a message says so.
                spParam = CStr(params(tbname))
                'Die Datenbank nur 50 Zeichen lang und leider haben wir nur eine Syspar Tabelle dafür
                If spParam.Length > 50 Then spParam = spParam.Substring(0, 50)

                ' The same DefaultView is filtered again for each name. Rows added earlier in the
                ' loop stay visible, so a duplicate name updates the row added for its first
                ' occurrence instead of adding a second one.
                view.RowFilter = "Code='" & Replace(tbname, "'", "''") & "'"

                If view.Count = 0 Then
                    row = table.NewRow
                    ' Trimming happens after truncation. A 60-character value keeps its first 50
                    ' characters, then loses any trailing blanks, so the stored text can be
                    ' shorter than 50.
                    row("Wert") = spParam.Trim
                    row("Code") = tbname.Trim
                    table.Rows.Add(row)
                Else
                    row = view.Item(0).Row
                    row("Wert") = spParam.Trim
                End If
            Next i

            ds.Update("Syspar")
        Catch ex As Exception
            MsgBox("Die Systemparameter können nicht gespeichert werden: " & ex.Message, MsgBoxStyle.OkOnly, Baustein.header)
        End Try

        ' The connection is closed only if it was closed before the call, whether or not the save
        ' succeeded.
        If preDBisOpen Then Exit Sub

        If Not hpr5Conn.isClosed Then hpr5Conn.CloseConn()
    End Sub

    ''' <summary>
    ''' Looks up only the rows for this code. If there are several, only the first is updated, and
    ''' if there are none, a new row is added with the trimmed code.
    ''' </summary>
    Friend Sub setSysPar(ByVal name As String, ByVal param As String)
        Dim row As DataRow
        Dim table As DataTable

        Dim preDBisOpen = Not hpr5Conn.isClosed

        Try
            Dim ds As New clsMultiDS("Select * from Syspar where Code='" & Replace(name, "'", "''") & "'", _
                "Syspar", hpr5Conn, False, Nothing, True)
            'Die Datenbank nur 50 Zeichen lang und leider haben wir nur eine Syspar Tabelle dafür
            If param.Length > 50 Then param = param.Substring(0, 50)

            table = ds.DataTable("Syspar")
            If table.Rows.Count > 0 Then
                row = table.Rows(0)
                row("Wert") = param.Trim
            Else
                row = table.NewRow
                row("Wert") = param.Trim
                row("Code") = name.Trim
                table.Rows.Add(row)
            End If

            ds.Update("Syspar")
        Catch ex As Exception
            MsgBox("Der Systemparameter " & name & " kann nicht gespeichert werden: " & ex.Message, MsgBoxStyle.OkOnly, Baustein.header)
        End Try

        ' As in the batch overload, the connection's earlier open or closed state is restored.
        If preDBisOpen Then Exit Sub

        If Not hpr5Conn.isClosed Then hpr5Conn.CloseConn()
    End Sub
End Module
