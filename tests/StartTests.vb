''' <summary>
''' Runs the real application loop, closes its first open form once the loop goes idle, and checks
''' that shutdown raised the settings-saving event.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub ClosingTheMainWindowSavesMySettings()
        Dim saved = False
        AddHandler Global.My.Settings.SettingsSaving, Sub() saved = True
        AddHandler Application.Idle, AddressOf CloseMainWindow
        Global.My.Application.Run({})
        Assert.True(saved)
    End Sub

    Private Sub CloseMainWindow(sender As Object, e As EventArgs)
        ' Unhooks itself first so later idle events don't close another form or index an empty
        ' form collection.
        RemoveHandler Application.Idle, AddressOf CloseMainWindow
        Application.OpenForms(0).Close()
    End Sub
End Class
