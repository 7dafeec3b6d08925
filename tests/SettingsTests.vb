Imports Simplebim.mvdXML
Imports SimplebimConfiguration

Public Class SettingsTests
    Inherits PaletteTest

    <Fact>
    Public Sub ExportSettingsAreSavedOnUnloadAndComeBackOnLoad()
        Control.uchkMissingProperties.Checked = True
        Control.uchkTrim.Checked = False
        Control.uchkValidation.Checked = True
        Control.utxtPsetPrefix.Text = "Pset_"
        Control.utxtQuantitySetPrefix.Text = "Qto_"
        Assert.True(Control.Config.OptionOne)
        Assert.False(Control.Config.OptionTwo)
        Assert.True(Control.Config.OptionThree)
        Assert.Equal("Pset_", Control.Config.ConfigValue)
        Palette.Unload()

        Dim reloaded As controlMvdXml = Show(New paletteMvdXml())
        Assert.True(reloaded.uchkMissingProperties.Checked)
        Assert.False(reloaded.uchkTrim.Checked)
        Assert.True(reloaded.uchkValidation.Checked)
        Assert.Equal("Pset_", reloaded.utxtPsetPrefix.Text)
        Assert.Equal("Qto_", reloaded.utxtQuantitySetPrefix.Text)
    End Sub

    <Fact>
    Public Sub EditsBeforeLoadAreIgnoredAndTheTemplateBoxCopiesTheQuantityPrefix()
        Dim palette As New paletteMvdXml()
        palette.SetPlayer(New Belritro.Simplebim.Developer.Desktop.Players.SingleModelPlayer(Nothing))
        Dim notLoaded As controlMvdXml = DirectCast(palette.UserControl, controlMvdXml)
        notLoaded.uchkTrim.Checked = True
        notLoaded.utxtPsetPrefix.Text = "Early_"
        Assert.False(notLoaded.Config.OptionTwo)
        Assert.Equal(String.Empty, notLoaded.Config.ConfigValue)
        notLoaded.Dispose()

        Control.utxtQuantitySetPrefix.Text = "Qto_"
        Control.Config.SecondaryValue = "Stale"
        Control.utxtCustomTemplateFile.Text = "custom.xlsx"
        Assert.Equal("Qto_", Control.Config.SecondaryValue)
    End Sub

    <Fact>
    Public Sub TextAndListValuesShareOneKeyAndAnEmptyValueRemovesIt()
        Dim config As New SimplebimConfig()
        Assert.False(config.OptionOne)
        Assert.Equal(String.Empty, config.ConfigValue)

        config.ConfigValues = New List(Of String) From {"", " a ", "", "b"}
        Assert.Equal("a,,b", config.ConfigValue)
        config.ConfigValue = "a, b"
        Assert.Equal(New List(Of String) From {"a", " b"}, config.ConfigValues)

        Dim value As String = Nothing
        config.ConfigValue = ""
        Assert.False(config.Configuration.TryGetValue("mvdXml.server.url", value))
        Assert.Empty(config.ConfigValues)

        config.SecondaryValues = New List(Of String) From {" x", "y "}
        Assert.Equal("x,y", config.SecondaryValue)
        config.SecondaryValues = New List(Of String)
        Assert.False(config.Configuration.TryGetValue("mvdXml.import.folder", value))
        Assert.Equal(String.Empty, config.SecondaryValue)
    End Sub

End Class
