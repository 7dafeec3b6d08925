' Stand-in for the host application's SDK (core part): versions, the event log, module
' configurations and settings. Only the members the add-in calls; it lets the add-in's code run
' and does not rebuild the host.

Namespace Belritro.Simplebim.Developer.Core

    Public Class Version
        Private ReadOnly _version As System.Version

        Public Sub New(major As Integer, minor As Integer, build As Integer, revision As Integer)
            _version = New System.Version(major, minor, build, revision)
        End Sub

        Public Sub New(version As System.Version)
            _version = version
        End Sub

        Public Shared Operator >(left As Version, right As Version) As Boolean
            Return left._version > right._version
        End Operator

        Public Shared Operator <(left As Version, right As Version) As Boolean
            Return left._version < right._version
        End Operator

        Public Overrides Function ToString() As String
            Return _version.ToString()
        End Function
    End Class

    Public Enum EventLogItemKind
        Information
        Warning
        [Error]
    End Enum

    Public Class EventLogItemEventArgs
        Inherits EventArgs

        Public Sub New(kind As EventLogItemKind, text As String, exceptionMessage As String)
            Me.Kind = kind
            Me.Text = text
            Me.ExceptionMessage = exceptionMessage
        End Sub

        Public ReadOnly Property Kind As EventLogItemKind
        Public ReadOnly Property Text As String
        ''' <summary>Nothing when the report carried no exception.</summary>
        Public ReadOnly Property ExceptionMessage As String
    End Class

    ''' <summary>
    ''' The host's event log: every report is raised as one item to whoever listens.
    ''' </summary>
    Public NotInheritable Class Application

        Public Shared Event EventLogItemAdded(eventItem As EventLogItemEventArgs)

        Public Shared ReadOnly Property Name As String
            Get
                Return System.Windows.Forms.Application.ProductName
            End Get
        End Property

        ''' <summary>
        ''' The log here is flat: a group shows as an information item with its title.
        ''' </summary>
        Public Shared Sub StartReportGroup(title As String)
            Report(EventLogItemKind.Information, title, Nothing)
        End Sub

        Public Shared Sub EndReportGroup()
        End Sub

        Public Shared Sub ReportWarning(text As String)
            Report(EventLogItemKind.Warning, text, Nothing)
        End Sub

        Public Shared Sub ReportError(text As String)
            Report(EventLogItemKind.Error, text, Nothing)
        End Sub

        Public Shared Sub ReportError(text As String, exception As Exception)
            Report(EventLogItemKind.Error, text, exception)
        End Sub

        Friend Shared Sub Report(kind As EventLogItemKind, text As String, exception As Exception)
            RaiseEvent EventLogItemAdded(New EventLogItemEventArgs(kind, text, If(exception Is Nothing, Nothing, exception.Message)))
        End Sub

        Public Shared Function BitmapToIcon(bitmap As Bitmap) As Icon
            Return Icon.FromHandle(bitmap.GetHicon())
        End Function
    End Class

    Public Class ModuleConfigurationItem
        Public Sub New(key As String, value As String)
            Me.Key = key
            Me.Value = value
        End Sub

        Public ReadOnly Property Key As String
        Public ReadOnly Property Value As String
    End Class

    ''' <summary>
    ''' Key and value pairs in the order they were first added. For Each walks a copy, so the
    ''' configuration can be changed while it is walked.
    ''' </summary>
    Public Class ModuleConfiguration
        Implements IEnumerable(Of ModuleConfigurationItem)

        Private ReadOnly _items As New List(Of ModuleConfigurationItem)

        ''' <summary>Adds the key, or replaces its value where it is already there.</summary>
        Public Sub Add(key As String, value As String)
            Dim index As Integer = _items.FindIndex(Function(item) item.Key = key)
            If index < 0 Then
                _items.Add(New ModuleConfigurationItem(key, value))
            Else
                _items(index) = New ModuleConfigurationItem(key, value)
            End If
        End Sub

        Public Function TryGetValue(key As String, ByRef value As String) As Boolean
            Dim found As ModuleConfigurationItem = _items.Find(Function(item) item.Key = key)
            If found Is Nothing Then Return False
            value = found.Value
            Return True
        End Function

        Public Sub Remove(key As String)
            _items.RemoveAll(Function(item) item.Key = key)
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of ModuleConfigurationItem) Implements IEnumerable(Of ModuleConfigurationItem).GetEnumerator
            Return New List(Of ModuleConfigurationItem)(_items).GetEnumerator()
        End Function

        Private Function GetUntypedEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Interface IWithModuleConfiguration
        ReadOnly Property Configuration As ModuleConfiguration
    End Interface

End Namespace

Namespace Belritro.Simplebim.Developer.Core.Libraries.DC

    ''' <summary>
    ''' Base of a module's configuration. A subclass adds each key with a text that describes it,
    ''' then calls ResolveDefaults: from then on each key holds its value, empty until it is set
    ''' or loaded. On and off are stored as True and False.
    ''' </summary>
    Public MustInherit Class configBase

        Public ReadOnly Property Configuration As New ModuleConfiguration

        Protected Sub ResolveDefaults()
            For Each item As ModuleConfigurationItem In Configuration
                Configuration.Add(item.Key, String.Empty)
            Next
        End Sub

        Public Function IsOn(key As String) As Boolean
            Dim value As String = Nothing
            Dim isOnValue As Boolean
            Return Configuration.TryGetValue(key, value) AndAlso Boolean.TryParse(value, isOnValue) AndAlso isOnValue
        End Function

        Public Sub SetOnOff(key As String, value As Boolean)
            Configuration.Add(key, value.ToString())
        End Sub
    End Class

End Namespace

Namespace Belritro.Simplebim.Developer.Core.Settings

    ''' <summary>
    ''' A node of the host's settings tree, kept in memory for the run of the program.
    ''' </summary>
    Public Class SettingsNode
        Private ReadOnly _nodes As New Dictionary(Of String, SettingsNode)

        Public ReadOnly Property Values As New Dictionary(Of String, String)

        Public Function TryGetNode(name As String, ByRef node As SettingsNode) As Boolean
            Return _nodes.TryGetValue(name, node)
        End Function

        Public Function GetOrAddNode(name As String) As SettingsNode
            Dim node As SettingsNode = Nothing
            If Not _nodes.TryGetValue(name, node) Then
                node = New SettingsNode()
                _nodes.Add(name, node)
            End If
            Return node
        End Function

        ''' <summary>The stored value of the key, or defaultValue where the key is not stored.</summary>
        Public Function GetStringValue(key As String, defaultValue As String) As KeyValuePair(Of String, String)
            Dim value As String = Nothing
            If Not Values.TryGetValue(key, value) Then value = defaultValue
            Return New KeyValuePair(Of String, String)(key, value)
        End Function

        Public Sub SetOrAddValue(key As String, value As String)
            Values(key) = value
        End Sub
    End Class

End Namespace
