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
        ' Config is expected to follow each control change at once, before any save.
        Assert.True(Control.Config.AddMissingProperties)
        Assert.False(Control.Config.TrimProperties)
        Assert.True(Control.Config.ValidateSchema)
        Assert.Equal("Pset_", Control.Config.PropertySetPrefix)
        ' Unload is the step that stores the settings; the new palette below reads them back.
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
        ' The player is set but the palette is never shown, so the control exists without having
        ' loaded its settings.
        palette.SetPlayer(New Belritro.Simplebim.Developer.Desktop.Players.SingleModelPlayer(Nothing))
        Dim notLoaded As controlMvdXml = DirectCast(palette.UserControl, controlMvdXml)
        notLoaded.uchkTrim.Checked = True
        notLoaded.utxtPsetPrefix.Text = "Early_"
        ' Edits made before loading must not reach Config.
        Assert.False(notLoaded.Config.TrimProperties)
        Assert.Equal(String.Empty, notLoaded.Config.PropertySetPrefix)
        notLoaded.Dispose()

        Control.utxtQuantitySetPrefix.Text = "Qto_"
        ' Config is overwritten after the text box was set. Changing the template box then copies
        ' the quantity prefix box back into Config, replacing "Stale".
        Control.Config.QuantitySetPrefix = "Stale"
        Control.utxtCustomTemplateFile.Text = "custom.xlsx"
        Assert.Equal("Qto_", Control.Config.QuantitySetPrefix)
    End Sub

    <Fact>
    Public Sub TextAndListValuesShareOneKeyAndAnEmptyValueRemovesIt()
        Dim config As New SimplebimConfig()
        Assert.False(config.AddMissingProperties)
        Assert.Equal(String.Empty, config.PropertySetPrefix)

        config.PropertySetPrefixes = New List(Of String) From {"", " a ", "", "b"}
        ' List entries are trimmed and joined with commas. Here the leading empty entry disappears
        ' while the inner empty one stays as an empty field, giving "a,,b".
        Assert.Equal("a,,b", config.PropertySetPrefix)
        config.PropertySetPrefix = "a, b"
        ' Setting the text splits on commas without trimming, so " b" keeps its space.
        Assert.Equal(New List(Of String) From {"a", " b"}, config.PropertySetPrefixes)

        Dim value As String = Nothing
        config.PropertySetPrefix = ""
        Assert.False(config.Configuration.TryGetValue("mvdXml.server.url", value))
        ' Clearing the text leaves the prefix list empty.
        Assert.Empty(config.PropertySetPrefixes)

        config.QuantitySetPrefixes = New List(Of String) From {" x", "y "}
        ' The spaces around " x" and "y " are trimmed before the values are joined.
        Assert.Equal("x,y", config.QuantitySetPrefix)
        config.QuantitySetPrefixes = New List(Of String)
        Assert.False(config.Configuration.TryGetValue("mvdXml.import.folder", value))
        ' An empty list reads back as an empty string.
        Assert.Equal(String.Empty, config.QuantitySetPrefix)
    End Sub

End Class
