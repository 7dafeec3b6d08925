Option Explicit On
Option Strict On
Imports Belritro.Simplebim.Developer.Core

Namespace Versioning
#Region "Application Version History"
    ''' <summary>
    ''' Base application version and internal build version for addin to work correctly with newer DataCube versions.
    ''' </summary>
    Friend Class VersionHolder
        ''' <summary>
        ''' Each read builds a new Version from these four fixed numbers, so callers never share one
        ''' instance.
        ''' </summary>
        Friend Shared ReadOnly Property Version As Belritro.Simplebim.Developer.Core.Version
            Get
                Return New Belritro.Simplebim.Developer.Core.Version(8, 1, 3, 0)
            End Get
        End Property
    End Class
#End Region
End Namespace
