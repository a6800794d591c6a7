Imports Microsoft.Win32
Imports System.Windows.Forms
Imports SyraVan

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the HPR main program leaves on a machine (its registry path) and no stored licence.
''' </summary>
Module TestUmgebung
    Friend ReadOnly testOrdner As String = Path.GetDirectoryName(GetType(TestUmgebung).Assembly.Location)

    Friend Sub vorbereiten()
        Dim hpr = Registry.CurrentUser.CreateSubKey("Software\Qualelio Information GmbH\Pensionsrückstellung V.5\Application")
        hpr.SetValue("hpr6ApplicPath", testOrdner)
        Registry.CurrentUser.CreateSubKey("Software\Qualelio Information GmbH\HPR5Export\Application").DeleteValue("Licence", False)
        Directory.SetCurrentDirectory(testOrdner)
        SyraVan.My.Settings.Reset()
        SyraVan.My.Settings.SettingsUpgraded = True
        HPRDB.provider.Clear()
    End Sub

    ''' <summary>A new sample Bestand, made from stubs/sample-bestand.sql.</summary>
    Friend Function beispielBestand() As String
        Dim datei = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".accdb")
        Using db As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & datei)
            db.Open()
            Using befehl = db.CreateCommand()
                befehl.CommandText = File.ReadAllText(Path.Combine(testOrdner, "sample-bestand.sql"))
                befehl.ExecuteNonQuery()
            End Using
        End Using
        Return datei
    End Function

    ''' <summary>Opens a new sample Bestand as the program does, with the providers that Load registers.</summary>
    Friend Function bestandOeffnen() As String
        vorbereiten()
        HPRDB.provider.Add(providerFactory.AdoNetProvider.JET, "mdb")
        HPRDB.provider.Add(providerFactory.AdoNetProvider.OLEDB, "accdb")
        Dim datei = beispielBestand()
        Assert.True(exportBaustein.openAccessDB(datei))
        Return datei
    End Function

    ''' <summary>Shows the form and, after its licence check has run, hides the licence panel.</summary>
    Friend Sub hinterDerLizenzZeigen(form As frmBestand)
        form.Show()
        Application.DoEvents()
        steuerelement(Of Panel)(form, "pnlLizenz").Visible = False
    End Sub

    Friend Function steuerelement(Of T As Control)(form As Form, name As String) As T
        Return DirectCast(form.Controls.Find(name, True)(0), T)
    End Function
End Module
