Imports Belritro.Simplebim.Developer.Desktop.Workspace
Imports Simplebim.mvdXML

Public Class AddinTests

    <Fact>
    Public Sub AddinRegistersWithFixedIdentityAndTestKey()
        Dim addon As New addonMvdXml()
        ' ApplicationStartup runs before any property is read and is paired with ApplicationClose
        ' at the end.
        addon.ApplicationStartup()
        ' The identity is compared with a fixed value so it stays stable across builds.
        Assert.Equal(New Guid("463B17C2-0B8E-4FA8-8DE3-F92D23EB6CC0"), addon.Guid)
        Assert.Equal("Simplebim | mvdXML", addon.Name)
        Assert.Equal("This project plays with mvdXML.", addon.Description)
        Assert.Equal(64, addon.Image.Width)
        Assert.False(addon.Enabled)
        Assert.Empty(addon.Modules)
        Dim value As String = Nothing
        ' The configuration must hold exactly one entry: the test key checked here.
        Assert.True(addon.Configuration.TryGetValue("mvdXml.config.test", value))
        Assert.Single(addon.Configuration)
        addon.ApplicationClose()
    End Sub

End Class

Public Class WorkspaceTests

    <Fact>
    Public Sub WorkspaceFollowsVersionCheckAndKeepsItsLayout()
        Dim workspace As New workspaceMvdXml()
        ' Without an entry program the running version is the add-in's own 1.0.0.0, older than
        ' the 8.1.3.0 the workspace needs.
        Assert.False(workspace.Enabled)
        Assert.False(String.IsNullOrEmpty(workspace.Description))
        Assert.NotNull(workspace.Image)

        Dim layout As SimpleWorkspaceLayout = DirectCast(workspace.Layout, SimpleWorkspaceLayout)
        ' Reading Layout twice must return the same object, so the layout is built once and kept.
        Assert.Same(layout, workspace.Layout)
        Assert.Equal(2, layout.AreaRight.Panels.Count)
        Assert.Single(layout.AreaBottom.Panels)
        ' InitialExtents.RelativeExtent gives the right area 30 and the bottom area 50.
        Assert.Equal(30, layout.AreaRight.InitialExtents.RelativeExtent)
        Assert.Equal(50, layout.AreaBottom.InitialExtents.RelativeExtent)
        Assert.Equal(6, layout.AreaRight.Panels(0).PaletteConfiguration.Count)
        Assert.Equal(3, layout.AreaRight.Panels(1).PaletteConfiguration.Count)
    End Sub

    <Fact>
    Public Sub VersionCheckFailsOnlyForANewerRequiredVersion()
        Dim current As New Belritro.Simplebim.Developer.Core.Version(1, 0, 0, 0)
        Assert.True(VersionCheck.VersionChecker.CheckVersionCompatibility(current, "mvdXML", True))
        Assert.True(VersionCheck.VersionChecker.CheckVersionCompatibility(New Belritro.Simplebim.Developer.Core.Version(0, 9, 9, 9), "mvdXML", True))
        Assert.False(VersionCheck.VersionChecker.CheckVersionCompatibility(New Belritro.Simplebim.Developer.Core.Version(1, 0, 0, 1), "mvdXML", True))
    End Sub

End Class

Public Class PaletteTests
    Inherits PaletteTest

    <Fact>
    Public Sub PaletteBuildsItsControlOnceOnTheActiveViewAndDropsItOnUnload()
        ' Control and Palette come from the PaletteTest base, which has already shown the palette.
        Assert.Same(Control, Palette.UserControl)
        Assert.NotNull(PrivateField(Of Object)(Control, "_dcMv"))
        Assert.NotEqual(Guid.Empty, Palette.InstanceGuid)
        ' InstanceGuid must be non-empty and return the same value on every read.
        Assert.Equal(Palette.InstanceGuid, Palette.InstanceGuid)

        Palette.Unload()
        ' Unload clears the private _dcMv reference that was set while the palette was shown.
        Assert.Null(PrivateField(Of Object)(Control, "_dcMv"))
        ' Showing the palette again after Unload must build a new control, not reuse the old one.
        Assert.NotSame(Control, Show(Palette))
    End Sub

End Class
