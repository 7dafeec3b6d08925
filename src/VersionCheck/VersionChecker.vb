' Checks whether the running application's version is new enough for a feature and can warn the
' user through a message box.
Namespace VersionCheck
    Friend Class VersionChecker

        Friend Shared Function CheckVersionCompatibility(requiredVersion As Belritro.Simplebim.Developer.Core.Version, featureName As String, silent As Boolean) As Boolean
            Dim currentVersion As New Belritro.Simplebim.Developer.Core.Version(My.Application.Info.Version)
            Dim result As Boolean = True
            ' Equal versions pass. Only a strictly newer requirement fails, such as 8.2 against a
            ' running 8.1.3, and unless silent it shows a warning naming the feature and both
            ' versions.
            If requiredVersion > currentVersion Then
                If Not silent Then
                    MsgBox(String.Format(StringCatalog.ResourceStrings.GetString(7608), featureName, currentVersion.ToString(), requiredVersion.ToString()), MsgBoxStyle.Exclamation, String.Format(StringCatalog.ResourceStrings.GetString(7878), Belritro.Simplebim.Developer.Core.Application.Name))
                End If
                result = False
            End If
            Return result
        End Function

    End Class
End Namespace
