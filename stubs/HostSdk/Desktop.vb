' Stand-in for the host application's SDK (desktop part): the module interfaces the host loads,
' its message boxes, event log viewer, player and workspace layouts. Only the members the add-in
' calls; it lets the add-in's code run and does not rebuild the host.

Namespace Belritro.Simplebim.Developer.Desktop

    Public Interface IModule
        ReadOnly Property Guid As Guid
        ReadOnly Property InstanceGuid As Guid
        ReadOnly Property Name As String
        ReadOnly Property Description As String
        ReadOnly Property Enabled As Boolean
        ReadOnly Property Image As Bitmap
        ReadOnly Property UserControl As UserControl
        Sub SetPlayer(player As Players.SingleModelPlayer)
        Sub Load()
        Sub Unload()
    End Interface

    Public Interface IPaletteModule
        Inherits IModule
    End Interface

    Public Interface IDesktopAddonModule
        ReadOnly Property Guid As Guid
        ReadOnly Property Name As String
        ReadOnly Property Description As String
        ReadOnly Property Image As Bitmap
        ReadOnly Property Enabled As Boolean
        ReadOnly Property Modules As ObjectModel.ReadOnlyCollection(Of Guid)
        Sub ApplicationStartup()
        Sub ApplicationClose()
    End Interface

    Public NotInheritable Class Messages

        Public Shared Sub ShowError(title As String, text As String, owner As IWin32Window)
            Show(owner, title, text)
        End Sub

        Public Shared Sub ShowError(title As String, text As String, exceptionLabel As String, exception As Exception, owner As IWin32Window)
            Show(owner, title, text, exceptionLabel & " " & exception.Message)
        End Sub

        Private Shared Sub Show(owner As IWin32Window, ParamArray parts As String())
            Dim message As String = String.Join(Environment.NewLine & Environment.NewLine, Array.FindAll(parts, Function(part) Not String.IsNullOrEmpty(part)))
            MessageBox.Show(owner, message, Core.Application.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub
    End Class

    ''' <summary>
    ''' Lists the event log items it is given, one row each.
    ''' </summary>
    Public Class frmEventLogViewer
        Inherits Form

        Public Sub New(items As IEnumerable(Of Core.EventLogItemEventArgs), count As Integer, icon As Icon)
            Text = String.Format("Event log ({0})", count)
            If icon IsNot Nothing Then Me.Icon = icon
            StartPosition = FormStartPosition.CenterParent
            Size = New Size(640, 320)
            Dim list As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True}
            list.Columns.Add("Kind", 90)
            list.Columns.Add("Message", 520)
            For Each item As Core.EventLogItemEventArgs In items
                Dim message As String = item.Text
                If item.ExceptionMessage IsNot Nothing Then message &= ": " & item.ExceptionMessage
                list.Items.Add(New ListViewItem(New String() {item.Kind.ToString(), message}))
            Next
            Controls.Add(list)
        End Sub
    End Class

End Namespace

Namespace Belritro.Simplebim.Developer.Desktop.Players

    Public Class SingleModelPlayer
        Public Sub New(modelView As Core.DataCube.DataModelView.ModelView)
            ActiveModelView = New PlayerModelView(modelView)
        End Sub

        Public ReadOnly Property ActiveModelView As PlayerModelView
    End Class

    Public Class PlayerModelView
        Public Sub New(modelView As Core.DataCube.DataModelView.ModelView)
            Me.ModelView = modelView
        End Sub

        Public ReadOnly Property ModelView As Core.DataCube.DataModelView.ModelView
    End Class

End Namespace

Namespace Belritro.Simplebim.Developer.Desktop.Workspace

    Public Interface IWorkspaceModule
        ReadOnly Property Guid As Guid
        ReadOnly Property Name As String
        ReadOnly Property Description As String
        ReadOnly Property Enabled As Boolean
        ReadOnly Property Image As Bitmap
        ReadOnly Property Layout As WorkspaceLayoutBase
    End Interface

    Public MustInherit Class WorkspaceLayoutBase
        Protected Sub New(guid As Guid)
            Me.Guid = guid
        End Sub

        Public ReadOnly Property Guid As Guid
    End Class

    Public Class FreeWorkspaceLayout
        Inherits WorkspaceLayoutBase

        Public Sub New(guid As Guid, name As String)
            MyBase.New(guid)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String
    End Class

    ''' <summary>
    ''' A canvas with a right and a bottom area of palette panels.
    ''' </summary>
    Public Class SimpleWorkspaceLayout
        Inherits WorkspaceLayoutBase

        Public Sub New(guid As Guid, image As Bitmap)
            MyBase.New(guid)
            Me.Image = image
        End Sub

        Public ReadOnly Property Image As Bitmap
        Public ReadOnly Property CanvasConfiguration As New PaletteConfiguration
        Public ReadOnly Property AreaRight As New WorkspaceArea
        Public ReadOnly Property AreaBottom As New WorkspaceArea
    End Class

    Public Class WorkspaceArea
        Public ReadOnly Property InitialExtents As New AreaExtents
        Public ReadOnly Property Panels As New List(Of WorkspacePalettePanel)
    End Class

    Public Class AreaExtents
        ''' <summary>Share of the window, in percent.</summary>
        Public Property RelativeExtent As Integer
    End Class

    Public Class WorkspacePalettePanel
        Public Sub New(extent As Integer, guid As Guid)
            Me.Extent = extent
            Me.Guid = guid
        End Sub

        Public ReadOnly Property Extent As Integer
        Public ReadOnly Property Guid As Guid
        Public ReadOnly Property PaletteConfiguration As New PaletteConfiguration
    End Class

    ''' <summary>
    ''' The palettes of a canvas or panel, each named by its assembly and type.
    ''' </summary>
    Public Class PaletteConfiguration
        Inherits List(Of KeyValuePair(Of String, String))

        Public Overloads Sub Add(assemblyName As String, Optional typeName As String = "")
            Add(New KeyValuePair(Of String, String)(assemblyName, typeName))
        End Sub
    End Class

End Namespace
