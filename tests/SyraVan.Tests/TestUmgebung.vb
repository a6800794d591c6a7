Imports Microsoft.Win32
Imports System.Windows.Forms
Imports SyraVan

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the HPR main program leaves on a machine (its registry path) and no stored licence.
''' </summary>
Module TestUmgebung
    Friend Sub vorbereiten()
        Dim hpr = Registry.CurrentUser.CreateSubKey("Software\Qualelio Information GmbH\Pensionsrückstellung V.5\Application")
        hpr.SetValue("hpr6ApplicPath", AppDomain.CurrentDomain.BaseDirectory)
        Registry.CurrentUser.CreateSubKey("Software\Qualelio Information GmbH\HPR5Export\Application").DeleteValue("Licence", False)
        Directory.SetCurrentDirectory(AppDomain.CurrentDomain.BaseDirectory)
        SyraVan.My.Settings.Reset()
    End Sub

    Friend Function steuerelement(Of T As Control)(form As Form, name As String) As T
        Return DirectCast(form.Controls.Find(name, True)(0), T)
    End Function
End Module
