Imports System.Drawing
Imports Belritro.Simplebim.Developer.Core
Imports Belritro.Simplebim.Developer.Core.Libraries.DC
Imports Belritro.Simplebim.Developer.Desktop

Namespace Simplebim.mvdXML
''' <summary>
''' The mvdXML project plays with mvdXML.
''' </summary>
Public Class addonMvdXml : Implements IDesktopAddonModule : Implements IWithModuleConfiguration


  ''' <summary>
  ''' A unique identifier for this project.
  ''' </summary>
  Public ReadOnly Property Guid As Guid Implements IDesktopAddonModule.Guid
    Get
      ' A new Guid is built from the same literal on every call, so the id never changes between
      ' sessions. Editing it gives the module a new identity.
      Return New Guid("{463B17C2-0B8E-4FA8-8DE3-F92D23EB6CC0}")
    End Get
  End Property

  ''' <summary>
  ''' Name of this project.
  ''' </summary>
  Public ReadOnly Property Name As String Implements IDesktopAddonModule.Name
    Get
      Return "Simplebim | mvdXML"
    End Get
  End Property

  ''' <summary>
  ''' A description what is done in this project.
  ''' </summary>
  Public ReadOnly Property Description As String Implements IDesktopAddonModule.Description
    Get
      Return "This project plays with mvdXML."
    End Get
  End Property

  ''' <summary>
  ''' A representative icon of this project.
  ''' </summary>
  Public ReadOnly Property Image As Bitmap Implements IDesktopAddonModule.Image
    Get
      Return My.Resources.Icon
    End Get
  End Property


  Public ReadOnly Property Enabled As Boolean Implements IDesktopAddonModule.Enabled
    Get
      ' Always False, whatever the configuration holds.
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Requires nothing.
  ''' </summary>
  Public ReadOnly Property Modules As ObjectModel.ReadOnlyCollection(Of Guid) Implements IDesktopAddonModule.Modules
    Get
      ' A fresh empty list on each call, so no other module is listed as required.
      Return New List(Of Guid)().AsReadOnly
    End Get
  End Property


  Public Sub ApplicationStartup() Implements IDesktopAddonModule.ApplicationStartup
  End Sub
  
  
  Public Sub ApplicationClose() Implements IDesktopAddonModule.ApplicationClose
  End Sub

#Region "Configurations"

  ''' <summary>
  ''' Each project may have an own configuration.
  ''' </summary>
  ''' <returns>Returns the configuration of this project.</returns>
  Public ReadOnly Property Configuration As ModuleConfiguration Implements IWithModuleConfiguration.Configuration
    Get
      ' A new instance on every read that holds only the test key. Changes made to the returned
      ' object are not kept, and none of the SimplebimConfig keys appear here.
      Dim tmp As New ModuleConfiguration
      tmp.Add("mvdXml.config.test", "This is for testing purpose. This should not harm.")

      Return tmp
    End Get
  End Property

#End Region

End Class
End Namespace
