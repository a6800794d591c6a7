' Sets up and seeds the per-version data folder under the machine-wide application data path, and
' offers shared helpers: null-safe field text, a date-match SQL fragment, rounding, an OS name
' lookup and parsing of semicolon-separated key=value strings. getProgramData calls unlockFiles
' and copyIfNotExists, which resolve the folder names against the process's current directory. It
' must therefore run while that directory holds the shipped Daten and report folders. The
' grid-column lookups return fixed values whatever table or column is passed.
Imports System.Data.OleDb 
Imports System.IO
Imports System.Resources
Imports System.Windows.Forms
Imports System.Globalization

Module General

    Private privVersDT As DataTable
    Private privGrDT As DataTable
    Private privRuhDT As DataTable
    Private privPrDT As DataTable
    Private privMetDT As DataTable
    Private privLohnDT As DataTable
    ''' <summary>
    ''' LCID 1031 is German (Germany), so SetCurrencyFormat shows amounts with a comma decimal
    ''' separator.
    ''' </summary>
    Private GermanyCultureInfo As CultureInfo = New CultureInfo(1031)

    ''' <summary>
    ''' Builds a WHERE fragment that matches a date field by day, ignoring time. Year, a zero-padded
    ''' month and a zero-padded day are joined into a yyyyMMdd text and compared with the field
    ''' formatted the same way. For example, 5 March 2020 gives '2020' &amp; '03' &amp; '05' =
    ''' '20200305'. datum is turned into text with the current culture's date format before it is
    ''' embedded in the SQL.
    ''' </summary>
    Friend Function sqlDate(ByVal feldName As String, ByVal datum As DateTime) As String
        sqlDate = "Year('" & datum & "') & right ('00'& month('" & datum & "'),2)  & right('00' & day('" & datum & "'), 2) =  Format(" & feldName & " , 'yyyyMMdd')"
    End Function

    Friend Function fld2str(ByVal wert As Object) As String
        '> checkt auf DBNull und gibt einen String zurück

        If IsDBNull(wert) OrElse wert Is Nothing Then
            fld2str = ""
        Else
            ' The value is trimmed, so a field holding only blanks gives the same empty string as
            ' DBNull or Nothing.
            fld2str = wert.ToString().Trim()
        End If

    End Function

    Friend Function getProgramData() As String

        ' In the development environment the current directory is used as is, and nothing is
        ' created or copied.
        If isEntwUmgebung Then
            Return My.Computer.FileSystem.CurrentDirectory
        End If

        Dim VersionsVerzeichnis, sVersion As String
        Dim version As String = "6.5"
        Dim sProgdataDir As String = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData

        'Sind die HPR Dateien bereits installiert
        Dim dirinfoBase As FileInfo = New FileInfo(sProgdataDir & "/../../HPR Pensionsrückstellung")
        ' The path climbs two folders above the application-specific data path. FileInfo only
        ' resolves the ".." parts into a full path for the directory checks.
        If Not My.Computer.FileSystem.DirectoryExists(dirinfoBase.FullName) Then
            'nein: neu anlegen
            My.Computer.FileSystem.CreateDirectory(dirinfoBase.FullName)
        End If

        ' The version folder "6.5" sits below the base folder, so each version keeps its own copy
        ' of the data and reports.
        sVersion = dirinfoBase.FullName & IO.Path.DirectorySeparatorChar & version

        If Not My.Computer.FileSystem.DirectoryExists(sVersion) Then
            My.Computer.FileSystem.CreateDirectory(sVersion)
        End If

        'Verzeichnisse aus Buildpath nach sVersion nur kopieren, wenn sie nicht existieren  
        VersionsVerzeichnis = sVersion

        ' Clearing attributes before the copy keeps read-only files from blocking it. Clearing
        ' them after the copy does the same for the files that were just copied.
        unlockFiles(VersionsVerzeichnis)

        ' Each folder is copied only when it is missing from the target, so data already in the
        ' version folder is never overwritten.
        copyIfNotExists("Daten", VersionsVerzeichnis)
        copyIfNotExists("Reports", VersionsVerzeichnis)
        copyIfNotExists("AReports", VersionsVerzeichnis)
        copyIfNotExists("ReportsDB", VersionsVerzeichnis)
        copyIfNotExists("ReportsPB", VersionsVerzeichnis)
        copyIfNotExists("ReportsDBV", VersionsVerzeichnis)

        unlockFiles(VersionsVerzeichnis)

        Return VersionsVerzeichnis
    End Function

    ''' <summary>
    ''' Recursively sets every file below dir to Normal attributes, which removes read-only and
    ''' hidden flags. Any exception ends the whole walk silently, so files after the first failure
    ''' may keep their attributes.
    ''' </summary>
    Private Sub unlockFiles(ByVal dir As String)
        Try

            If My.Computer.FileSystem.DirectoryExists(dir) Then
                For Each file In My.Computer.FileSystem.GetFiles(dir)
                    IO.File.SetAttributes(file, IO.FileAttributes.Normal)
                Next

                For Each subdir In My.Computer.FileSystem.GetDirectories(dir)
                    unlockFiles(subdir)
                Next
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' name is a folder relative to the current directory. The copy happens only if that folder
    ''' exists and path/name does not, so a target that exists even partly is left untouched. The
    ''' overwrite flag matters only for the target the copy has just created.
    ''' </summary>
    Private Sub copyIfNotExists(ByVal name As String, ByVal path As String)
        unlockFiles(name)

        If Not My.Computer.FileSystem.DirectoryExists(path & "/" & name) _
            AndAlso My.Computer.FileSystem.DirectoryExists(name) Then
            My.Computer.FileSystem.CreateDirectory(path & "/" & name)
            My.Computer.FileSystem.CopyDirectory(name, path & "/" & name, True)
        End If

    End Sub

    ''' <summary>
    ''' This lookup and those that follow give the same answer for every table and column: an empty
    ''' header, never a date, currency, combo or read-only column, and no combo items.
    ''' </summary>
    Friend Function GetColumnHeader(xTable As String, xCol As String, iConn As clsConn) As String
        Return ""
    End Function

    Friend Function GetIsDateCol(ByVal xTable As String, ByVal xCol As String) As Boolean

        Return False
    End Function

    Friend Function GetIsCurrCol(ByVal xTable As String, ByVal xCol As String) As Boolean
        Return False
    End Function

    Friend Function GetIsCol(ByVal xTable As String, ByVal xCol As String, xCat As String) As Boolean
        Return False
    End Function

    Friend Function GetIsComboCol(ByVal xTable As String, ByVal xCol As String) As Boolean
        Return False
    End Function

    Friend Function GetComboItems(ByVal xTable As String, ByVal xCol As String) As ArrayList
        GetComboItems = New ArrayList
    End Function

    Friend Function GetComboWidth(ByVal xTable As String, ByVal xCol As String) As Integer
        Return 0
    End Function

    ''' <summary>
    ''' The column passed in is changed and returned as the same object. "f" is fixed-point with the
    ''' culture's default number of decimals.
    ''' </summary>
    Friend Function SetCurrencyFormat(ByVal dgCol As DataGridTextBoxColumn) As DataGridTextBoxColumn

        dgCol.FormatInfo = GermanyCultureInfo
        dgCol.Format = "f"
        dgCol.Alignment = HorizontalAlignment.Right

        Return dgCol
    End Function

    Friend Function GetDateColWidth() As Integer
        GetDateColWidth = 10
    End Function

    Friend Function GetLongIntWidth() As Integer
        GetLongIntWidth = 10
    End Function

    ''' <summary>
    ''' Rows and fields are delimited by multi-character tokens, which keeps a single | inside a
    ''' value from being read as a separator.
    ''' </summary>
    Friend Function GetRowDivider() As String
        GetRowDivider = "|r|"
    End Function

    Friend Function GetFieldDivider() As String
        GetFieldDivider = "|f|"
    End Function

    Friend Function GetColumnReadOnly(ByVal xTable As String, ByVal xCol As String) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' CLng rounds exact halves to even, e.g. 0.125 at 2 places gives 12.5, then 12, then 0.12. The
    ''' 1E-7 added to the scaled value pushes an exact half upward, so 12.5000001 becomes 13 and the
    ''' result is 0.13. A scaled value outside the Long range throws.
    ''' </summary>
    Friend Function runden(ByVal zahl As Single, ByVal dezimal As Integer) As Single

        Dim tmp As Long
        Dim ret As Single

        ' With the compatibility flag set, CLng's round-half-to-even applies, so 0.125 at 2 places
        ' gives 0.12. Otherwise 0.13 results, as the summary shows. For negative values the nudge
        ' pulls toward zero: -0.125 becomes -12.4999999, then -12, giving -0.12.
        If kompatibelZuHpr4Runden Then
            tmp = CLng(zahl * 10 ^ dezimal)
            ret = CSng(tmp / 10 ^ dezimal)
        Else

            tmp = CLng(zahl * 10 ^ dezimal + 0.0000001)
            ret = CSng(tmp / 10 ^ dezimal)

        End If

        Return ret

    End Function

    ''' <summary>
    ''' A name is returned only for the listed platform and version pairs. Any NT 6.x with a minor
    ''' version of 2 or higher is reported as "Windows 8". A major version above 6, or an unknown
    ''' 5.x minor version, gives an empty string. An empty ServicePack leaves a trailing space.
    ''' </summary>
    Friend Function getOS() As String
        Dim os As OperatingSystem = Environment.OSVersion

        getOS = ""

        Select Case os.Platform
            Case PlatformID.Win32Windows
                getOS = "Windows 9x"
            Case PlatformID.Win32NT
                Select Case os.Version.Major
                    Case 4
                        getOS = "Windows NT 4.0"
                    Case 5
                        Select Case os.Version.Minor
                            Case 0
                                getOS = "Windows 2000 " & os.ServicePack
                            Case 1
                                If My.Computer.Info.OSFullName.Contains("Home") Then
                                    getOS = "Windows XP Home " & os.ServicePack
                                Else
                                    getOS = "Windows XP Professional " & os.ServicePack
                                End If

                            Case 2
                                getOS = "Windows Server 2003 " & os.ServicePack
                        End Select
                    Case 6
                        Select Case os.Version.Minor
                            Case 0
                                getOS = "Windows Vista " & os.ServicePack
                            Case 1
                                getOS = "Windows 7 " & os.ServicePack
                            Case Else
                                getOS = "Windows 8 " & os.ServicePack
                        End Select

                End Select


            Case PlatformID.WinCE
                getOS = "Win CE"
        End Select

    End Function

    ''' <summary>
    ''' Returns the part after the first "=" of the first segment that starts with key, compared
    ''' case-insensitively. For example, "Provider=P;Data Source=C:\a.mdb" with key "DATA Source"
    ''' gives "C:\a.mdb". The match is by prefix, and neither the segment nor the value is trimmed.
    ''' A segment with a leading space therefore does not match, and a second "=" cuts the value
    ''' short. A matching segment without "=" is returned whole.
    ''' </summary>
    Friend Function getIniStrKey(ByVal iniStr As String, ByVal key As String, Optional defaultStr As String = "") As String

        Dim arr() As String = iniStr.Split(";"c)

        For i As Integer = 0 To arr.Length - 1
            If (arr(i).StartsWith(key, System.StringComparison.CurrentCultureIgnoreCase)) Then

                If arr(i).IndexOf("=") > -1 Then Return arr(i).Split("="c)(1)

                Return arr(i)
            End If
        Next

        Return defaultStr

    End Function

End Module
