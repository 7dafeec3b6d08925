' Stand-in for the host application's SDK (data cube part): the model, its tables, columns and
' identities, and the IFC4 library lookups. Only the members the add-in calls; it holds what the
' host program puts in, and does not rebuild the host's data cube.

Namespace Belritro.Simplebim.Developer.Core.DataCube

    Public NotInheritable Class Cube
        ''' <summary>A new file path in the temp folder, with the given extension.</summary>
        Public Shared Function GetTempFile(extension As String) As String
            Return IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & "." & extension)
        End Function
    End Class

End Namespace

Namespace Belritro.Simplebim.Developer.Core.DataCube.Identification

    Public Class IdentityBase
        Public Sub New(name As String, sourceKey As String)
            Me.Name = name
            Me.SourceKey = sourceKey
        End Sub

        Public ReadOnly Property Name As String
        ''' <summary>The source the identity comes from, e.g. an IFC version.</summary>
        Public ReadOnly Property SourceKey As String
    End Class

End Namespace

Namespace Belritro.Simplebim.Developer.Core.DataCube.DataModel

    Public Class Model
        Public ReadOnly Property Tables As New List(Of Table)
    End Class

    Public Class Table
        Public ReadOnly Property Identities As New List(Of Identification.IdentityBase)
        Public ReadOnly Property Columns As New List(Of Column)
        Public ReadOnly Property Classifications As New List(Of String)
    End Class

    Public Class Column
        Public ReadOnly Property Identities As New List(Of Identification.IdentityBase)
    End Class

End Namespace

Namespace Belritro.Simplebim.Developer.Core.DataCube.DataModelView

    Public Class ModelView
        Public Sub New(model As DataModel.Model)
            Me.Model = model
        End Sub

        Public ReadOnly Property Model As DataModel.Model
    End Class

End Namespace

Namespace Belritro.Simplebim.Developer.Core.Libraries.IFC4

    Public Enum IfcVersion
        IFC4
    End Enum

    Public NotInheritable Class Identities
        ''' <summary>The first identity of the table that comes from the given IFC version.</summary>
        Public Shared Function TryGetIfcIdentity(table As DataCube.DataModel.Table, version As IfcVersion, ByRef identity As DataCube.Identification.IdentityBase) As Boolean
            For Each candidate As DataCube.Identification.IdentityBase In table.Identities
                If candidate.SourceKey = version.ToString() Then
                    identity = candidate
                    Return True
                End If
            Next
            Return False
        End Function
    End Class

    Public NotInheritable Class Classifications
        ''' <summary>The classification that the tables below the entity in the IFC4 hierarchy carry.</summary>
        Public Shared Function GetInheritanceHierarchyKey(entity As String) As String
            Return IfcVersion.IFC4.ToString() & "/" & entity
        End Function
    End Class

End Namespace
