Imports ADUserImport

''' <summary>
''' The class does not inherit ScreenTests, so it copies the seed itself and closes its own form.
''' </summary>
Public Class StartTests

    ''' <summary>
    ''' Reaches the program's own start, which makes the main form.
    ''' </summary>
    Private Class TestApplication
        Inherits Global.ADUserImport.My.MyApplication

        ''' <summary>
        ''' OnCreateMainForm is protected, so this subclass calls it and returns the MainForm it
        ''' sets.
        ''' </summary>
        Public Function CreateMainForm() As Form
            OnCreateMainForm()
            Return MainForm
        End Function
    End Class

    <Fact>
    Public Sub StartMakesMainMenuShowingRegistrationState()
        TestDirectory.UseCopyOfSeed()
        Dim app As New TestApplication()
        Dim menu As frmMainMenu = Assert.IsType(Of frmMainMenu)(app.CreateMainForm())
        Assert.True(app.SaveMySettingsOnExit)
        menu.Show()
        Try
            ' A fresh settings folder and seed copy give the unregistered state, shown as "Basic".
            Assert.Equal("Basic", menu.state.Text)
            Assert.Equal("User import wizard", menu.btnUserImport.Text)
        Finally
            menu.Close()
        End Try
    End Sub
End Class
