' Registers a workspace module named "mvdXML" with the desktop host, with a fixed identity, a
' description and icon from resources, and a 3D workspace layout. Enabled is decided by a
' version-compatibility check against the running version. The Layout property builds the layout
' on its first read and caches it in _layout3D. Building it sets up the canvas configuration, adds
' two palette panels to the right area and adds one panel to the bottom area.
Imports System.Drawing
Imports Belritro.Simplebim

Namespace Simplebim.mvdXML
Public Class workspaceMvdXml
    Implements Developer.Desktop.Workspace.IWorkspaceModule

    Public Sub New()

    End Sub

    ''' <summary>
    ''' A new Guid object is created on every read, but always from the same literal, so the module
    ''' identity is stable across calls.
    ''' </summary>
    Public ReadOnly Property Guid As Guid Implements Developer.Desktop.Workspace.IWorkspaceModule.Guid
        Get
            Return New Guid("{C1FEAD06-9A08-412B-92E1-E09089143D46}")
        End Get
    End Property

    Public ReadOnly Property Name As String Implements Developer.Desktop.Workspace.IWorkspaceModule.Name
        Get
            Return "mvdXML"
        End Get
    End Property

    Public ReadOnly Property Description As String Implements Developer.Desktop.Workspace.IWorkspaceModule.Description
        Get
            Return My.Resources.Resources.mvdXML
        End Get
    End Property

    ''' <summary>
    ''' The result is not cached: the compatibility check runs on each read, passing the running
    ''' version, this module's Name and True.
    ''' </summary>
    Public ReadOnly Property Enabled As Boolean Implements Developer.Desktop.Workspace.IWorkspaceModule.Enabled
        Get
            If VersionCheck.VersionChecker.CheckVersionCompatibility(Versioning.VersionHolder.Version, Name, True) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property Image As Bitmap Implements Developer.Desktop.Workspace.IWorkspaceModule.Image
        Get
            Return My.Resources.Resources.Icon
        End Get
    End Property


    ''' <summary>
    ''' Backing field for Layout, which stays Nothing until the first read and then holds the single
    ''' layout instance returned from then on.
    ''' </summary>
    Private _layout3D As Developer.Desktop.Workspace.SimpleWorkspaceLayout

    Public ReadOnly Property Layout As Developer.Desktop.Workspace.WorkspaceLayoutBase Implements Developer.Desktop.Workspace.IWorkspaceModule.Layout
        Get
            ' Lazy initialization means the configuration below runs once per module instance, and
            ' later reads skip straight to the return.
            If _layout3D Is Nothing Then
                Dim freeLayout As New Developer.Desktop.Workspace.FreeWorkspaceLayout(Guid, Name)
                ' The layout is keyed by the shared Palette3D constant rather than by this
                ' module's own Guid, and is given the Palette3d resource.
                _layout3D = New Developer.Desktop.Workspace.SimpleWorkspaceLayout(New Guid(Editor.Desktop.Common.Constants.Palette3D), My.Resources.Resources.Palette3d)
                With _layout3D.CanvasConfiguration
                    .Add("infragistics.win.misc.v12.2")
                    .Add("mscorlib", "System.Collections.Generic")
                    .Add("Belritro.Simplebim.Dev", "Belritro.Simplebim.Dev.Application.Common.Elements")
                    .Add("")
                    .Add("Belritro.Simplebim.Dev", Editor.Desktop.Common.Constants.Palette3DName)
                    .Add("Belritro.Simplebim.Dev.Application.Common")
                    .Add("Infragistics.Win.UltraWinDock", "Infragistics.Win.UltraWinDock")
                End With
                ' The initial relative extents are set here (bottom 50, right 30), before any
                ' panels are placed in those areas.
                _layout3D.AreaBottom.InitialExtents.RelativeExtent = 50
                _layout3D.AreaRight.InitialExtents.RelativeExtent = 30
                Dim panel As New Developer.Desktop.Workspace.WorkspacePalettePanel(50, New Guid("{4A3D33C4-E73E-4E87-A24E-2C95AC3FD528}"))
                _layout3D.AreaRight.Panels.Add(panel)
                With panel.PaletteConfiguration
                    .Add("Belritro.Simplebim.Dev.Editor.Desktop.Info", "")
                    .Add("Belritro.Simplebim.Dev.Editor.Desktop.Tools", "")
                    .Add("Belritro.Simplebim.Dev", "Belritro.Simplebim.Dev.Application.Common.Elements")
                    .Add("Belritro.Simplebim.Dev.Editor.Desktop.Tools", "")
                    .Add("Belritro.Simplebim.Dev.Editor.Desktop.Solids", "")
                    .Add("", "")
                End With
                ' The panel variable is reused, and the first panel stays in AreaRight.Panels, so
                ' this adds a second panel to the right area.
                panel = New Developer.Desktop.Workspace.WorkspacePalettePanel(50, New Guid("{E78E0262-76C6-415C-AFD8-75E40C1940A0}"))
                _layout3D.AreaRight.Panels.Add(panel)
                With panel.PaletteConfiguration
                    .Add("Belritro.Simplebim.Dev", "Belritro.Simplebim.Dev.Application.Common.Elements.Geometry")
                    .Add("Belritro.Simplebim.Dev", "Belritro.Simplebim.Dev.Application.Common.Elements")
                    .Add("Belritro.Simplebim.Dev", Editor.Desktop.Common.Constants.Palette3DName)
                End With
                ' The third panel goes to the bottom area and gets no palette configuration in
                ' this code.
                panel = New Developer.Desktop.Workspace.WorkspacePalettePanel(100, New Guid("{2FB5C4B6-7A5F-4BF1-9EE0-37290B123917}"))
                _layout3D.AreaBottom.Panels.Add(panel)
            End If
            Return _layout3D
        End Get
    End Property

End Class
End Namespace
