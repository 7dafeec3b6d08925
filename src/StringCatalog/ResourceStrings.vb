Namespace StringCatalog
    ''' <summary>
    ''' The program's own string table: sheet names, cell addresses and texts, read by id. The
    ''' table is hidden from a reader and is not part of this build, and none of its strings is
    ''' written out here, so every read fails and says which string was asked for.
    ''' </summary>
    Friend Class ResourceStrings

        Friend Shared Function GetString(id As Integer) As String
            Throw New InvalidOperationException(String.Format("String {0} of the hidden string catalog is not part of this build.", id))
        End Function

    End Class
End Namespace
