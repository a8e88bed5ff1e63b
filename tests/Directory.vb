Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Points the directory stand-in at a fresh copy of its seed, so that every test starts from the
''' same directory and leaves the seed beside the program as it was.
''' </summary>
Public Module TestDirectory
    Sub New()
        ' Under Mono, My.Settings keeps its user file below XDG_DATA_HOME: a fresh folder for each
        ' run starts it from the settings' defaults.
        Dim settingsHome As String = Path.Combine(Path.GetTempPath(), "aduserimport-" & Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", settingsHome)
    End Sub

    Public Function UseCopyOfSeed() As String
        Dim copy As String = Path.Combine(Path.GetTempPath(), "aduserimport-" & Guid.NewGuid().ToString("N") & ".ldif")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "directory.ldif"), copy)
        Environment.SetEnvironmentVariable("ADUSERIMPORT_DIRECTORY", copy)
        Return copy
    End Function
End Module

''' <summary>
''' Tests of the screens: each starts on a copy of the seed and ends with every open form gone.
''' </summary>
Public MustInherit Class ScreenTests
    Implements IDisposable

    Friend ReadOnly _forms As ADUserImport.My.MyProject.MyForms = ADUserImport.My.MyProject.Forms

    Protected Sub New()
        TestDirectory.UseCopyOfSeed()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            frm.Dispose()
        Next
    End Sub
End Class
