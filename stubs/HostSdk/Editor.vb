' Stand-in for the host application's SDK (editor part): add-in settings, the template engine and
' its items, and the desktop's shared frame, image and constants. Only the members the add-in
' calls; the template engine changes no model, and nothing of the host is rebuilt.

Namespace Belritro.Simplebim.Editor.Core.Common

    ''' <summary>
    ''' The add-ins' settings nodes, kept in memory for the run of the program.
    ''' </summary>
    Public NotInheritable Class Settings
        Private Shared ReadOnly _addonNodes As New Dictionary(Of Guid, Developer.Core.Settings.SettingsNode)

        Public Shared Function TryGetAddonSettingsNode(addonGuid As Guid, ByRef node As Developer.Core.Settings.SettingsNode) As Boolean
            Return _addonNodes.TryGetValue(addonGuid, node)
        End Function

        Public Shared Function GetOrAddAddonSettingsNode(addonName As String, addonGuid As Guid) As Developer.Core.Settings.SettingsNode
            Dim node As Developer.Core.Settings.SettingsNode = Nothing
            If Not _addonNodes.TryGetValue(addonGuid, node) Then
                node = New Developer.Core.Settings.SettingsNode()
                _addonNodes.Add(addonGuid, node)
            End If
            Return node
        End Function
    End Class

End Namespace

Namespace Belritro.Simplebim.Editor.Core.Template

    Public NotInheritable Class TemplateEngine
        ''' <summary>
        ''' Checks that the template file is there and reports in the event log which file was
        ''' applied to the model view; the model view itself is left as it is.
        ''' </summary>
        Public Shared Sub ApplyTemplateFromFile(modelView As Developer.Core.DataCube.DataModelView.ModelView, path As String)
            If Not IO.File.Exists(path) Then
                Throw New IO.FileNotFoundException("The template file could not be found.", path)
            End If
            Developer.Core.Application.Report(Developer.Core.EventLogItemKind.Information, String.Format("Template {0} applied to the model view.", path), Nothing)
        End Sub
    End Class

End Namespace

Namespace Belritro.Simplebim.Editor.Core.Template.TemplateItem

    Public MustInherit Class AddIdentityToCubeBase
        Protected Sub New(identitySourceKey As String, identityKey As String, name As String, description As String, reference As String)
            Me.IdentitySourceKey = identitySourceKey
            Me.IdentityKey = identityKey
            Me.Name = name
            Me.Description = description
            Me.Reference = reference
        End Sub

        Public ReadOnly Property IdentitySourceKey As String
        Public ReadOnly Property IdentityKey As String
        Public ReadOnly Property Name As String
        Public ReadOnly Property Description As String
        Public ReadOnly Property Reference As String
    End Class

    Public Class AddIdentitySourceToCube
        Inherits AddIdentityToCubeBase

        Public Sub New(identitySourceKey As String, name As String, levelString As String, description As String, reference As String)
            MyBase.New(identitySourceKey, Nothing, name, description, reference)
            Me.LevelString = levelString
        End Sub

        Public ReadOnly Property LevelString As String
    End Class

    Public Class AddPropertySetIdentityToCube
        Inherits AddIdentityToCubeBase

        Public Sub New(identitySourceKey As String, identityKey As String, name As String, description As String, reference As String,
                       propertySetName As String, propertyName As String, propertyIfcType As String)
            MyBase.New(identitySourceKey, identityKey, name, description, reference)
            PropertySetNameValue = propertySetName
            PropertyNameValue = propertyName
            PropertyIfcTypeValue = propertyIfcType
        End Sub

        Public ReadOnly Property PropertySetNameValue As String
        Public ReadOnly Property PropertyNameValue As String
        Public ReadOnly Property PropertyIfcTypeValue As String
    End Class

    Public Class CopyCellValues
        ''' <summary>An empty regular expression leaves RegularExpressions empty.</summary>
        Public Sub New(tableKeyOrName As String, fromColumnKeyOrName As String, toColumnKeyOrName As String,
                       copyEmptyValues As String, overwriteNonEmptyValues As String, regularExpression As String)
            Me.TableKeyOrName = tableKeyOrName
            Me.FromColumnKeyOrName = fromColumnKeyOrName
            Me.ToColumnKeyOrName = toColumnKeyOrName
            Me.CopyEmptyValues = copyEmptyValues
            Me.OverwriteNonEmptyValues = overwriteNonEmptyValues
            If Not String.IsNullOrEmpty(regularExpression) Then RegularExpressions.Add(regularExpression)
        End Sub

        Public ReadOnly Property TableKeyOrName As String
        Public ReadOnly Property FromColumnKeyOrName As String
        Public ReadOnly Property ToColumnKeyOrName As String
        Public ReadOnly Property CopyEmptyValues As String
        Public ReadOnly Property OverwriteNonEmptyValues As String
        Public ReadOnly Property RegularExpressions As New List(Of String)
    End Class

    Public Class IncludeExcludeColumnView
        Public Sub New(tableKeyOrName As String, columnKeyOrName As String, includeOrExclude As String)
            Me.TableKeyOrName = tableKeyOrName
            Me.ColumnKeyOrName = columnKeyOrName
            Me.IncludeOrExclude = includeOrExclude
        End Sub

        Public ReadOnly Property TableKeyOrName As String
        Public ReadOnly Property ColumnKeyOrName As String
        Public ReadOnly Property IncludeOrExclude As String
    End Class

End Namespace

Namespace Belritro.Simplebim.Editor.Desktop.Common

    Public NotInheritable Class Broker
        ''' <summary>The host's main window, set by the host program.</summary>
        Public Shared Property Frame As Form
    End Class

    Public NotInheritable Class Override
        ''' <summary>The host's own application image; Nothing where the host sets none.</summary>
        Public Shared Property ApplicationImage As Bitmap
    End Class

    Public NotInheritable Class Constants
        Public Const Palette3D As String = "{6F1C2A57-3D84-4B0E-9C21-58A7E0D4B913}"
        Public Const Palette3DName As String = "Palette3D"
    End Class

End Namespace
