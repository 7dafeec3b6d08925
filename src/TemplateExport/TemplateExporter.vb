' Writes template items into an Excel worksheet through the Infragistics Excel library, one row
' per item. Each method first inserts a row at the caller's cursor. It then fills cells whose
' addresses join a resource-string column part to the row number. Finally it advances the cursor
' and any counters passed by reference, so the caller can chain calls to lay items out in
' consecutive rows.
Imports Infragistics.Documents.Excel
Imports Belritro.Simplebim.Editor.Core.Template.TemplateItem

Namespace TemplateExport
    Friend Class TemplateExporter

        ''' <summary>
        ''' Inserting before writing pushes existing rows down instead of overwriting them. For row
        ''' = 5 the cells go to row 5 and row comes back as 6. Only this writer also increments
        ''' itemCount.
        ''' </summary>
        Friend Shared Sub WriteIdentitySourceRows(item As AddIdentitySourceToCube, sheet As Worksheet, ByRef row As Integer, ByRef rowCount As Integer, ByRef itemCount As Integer)
            sheet.Rows.Insert(row, 1)
            sheet.GetCell(StringCatalog.ResourceStrings.GetString(7548) & CStr(row)).Value = item.IdentitySourceKey
            sheet.GetCell(StringCatalog.ResourceStrings.GetString(7554) & CStr(row)).Value = item.Name
            sheet.GetCell(StringCatalog.ResourceStrings.GetString(7560) & CStr(row)).Value = item.LevelString
            row += 1
            rowCount += 1
            itemCount += 1
        End Sub

        ''' <summary>
        ''' Uses the same first three columns as WriteIdentitySourceRows but puts IdentityKey where
        ''' that one puts Name. Five more columns hold the description, reference, property set,
        ''' property and IFC type values. itemCount is not touched here.
        ''' </summary>
        Friend Shared Sub WritePropertySetIdentityRows(item As AddPropertySetIdentityToCube, sheet As Worksheet, ByRef row As Integer, ByRef rowCount As Integer)
            sheet.Rows.Insert(row, 1)
            sheet.GetCell(StringCatalog.ResourceStrings.GetString(7548) & CStr(row)).Value = item.IdentitySourceKey
            sheet.GetCell(StringCatalog.ResourceStrings.GetString(7554) & CStr(row)).Value = item.IdentityKey
            sheet.GetCell(StringCatalog.ResourceStrings.GetString(7560) & CStr(row)).Value = item.Name
            sheet.GetCell(StringCatalog.ResourceStrings.GetString(7566) & CStr(row)).Value = item.Description
            sheet.GetCell(StringCatalog.ResourceStrings.GetString(7572) & CStr(row)).Value = item.Reference
            sheet.GetCell(StringCatalog.ResourceStrings.GetString(7578) & CStr(row)).Value = item.PropertySetNameValue
            sheet.GetCell(StringCatalog.ResourceStrings.GetString(7584) & CStr(row)).Value = item.PropertyNameValue
            sheet.GetCell(StringCatalog.ResourceStrings.GetString(7590) & CStr(row)).Value = item.PropertyIfcTypeValue
            row += 1
            rowCount += 1
        End Sub

        ''' <summary>
        ''' Shares the first five columns with WritePropertySetIdentityRows but takes plain strings,
        ''' so a row can be written without an item object.
        ''' </summary>
        Friend Shared Sub WriteKeyValueRow(identitySourceKey As String, identityKey As String, name As String, description As String, reference As String, sheet As Worksheet, ByRef row As Integer, ByRef rowCount As Integer)
            sheet.Rows.Insert(row, 1)
            sheet.GetCell(StringCatalog.ResourceStrings.GetString(7548) & CStr(row)).Value = identitySourceKey
            sheet.GetCell(StringCatalog.ResourceStrings.GetString(7554) & CStr(row)).Value = identityKey
            sheet.GetCell(StringCatalog.ResourceStrings.GetString(7560) & CStr(row)).Value = name
            sheet.GetCell(StringCatalog.ResourceStrings.GetString(7566) & CStr(row)).Value = description
            sheet.GetCell(StringCatalog.ResourceStrings.GetString(7572) & CStr(row)).Value = reference
            row += 1
            rowCount += 1
        End Sub

        ''' <summary>
        ''' Has no row counter, so these rows are added to no caller total.
        ''' </summary>
        Friend Shared Sub WriteCopyCellValues(item As CopyCellValues, sheet As Worksheet, hideLabel As Boolean, ByRef row As Integer)
            sheet.Rows.Insert(row, 1)
            If Not hideLabel Then
                ' When hideLabel is True the label column stays empty on this row.
                sheet.GetCell(StringCatalog.ResourceStrings.GetString(7596) & CStr(row)).Value = StringCatalog.ResourceStrings.GetString(7602)
            End If
            sheet.GetCell(StringCatalog.ResourceStrings.GetString(7548) & CStr(row)).Value = item.TableKeyOrName
            sheet.GetCell(StringCatalog.ResourceStrings.GetString(7554) & CStr(row)).Value = item.FromColumnKeyOrName
            sheet.GetCell(StringCatalog.ResourceStrings.GetString(7560) & CStr(row)).Value = item.ToColumnKeyOrName
            ' The two Boolean flags are stored as cell values directly, without converting them to
            ' text.
            sheet.GetCell(StringCatalog.ResourceStrings.GetString(7566) & CStr(row)).Value = item.CopyEmptyValues
            sheet.GetCell(StringCatalog.ResourceStrings.GetString(7572) & CStr(row)).Value = item.OverwriteNonEmptyValues
            ' Only the first regular expression is exported. An empty list writes an empty string
            ' so the column still receives a value.
            If item.RegularExpressions.Count <> 0 Then
                sheet.GetCell(StringCatalog.ResourceStrings.GetString(7578) & CStr(row)).Value = item.RegularExpressions(0)
            Else
                sheet.GetCell(StringCatalog.ResourceStrings.GetString(7578) & CStr(row)).Value = String.Empty
            End If
            row += 1
        End Sub

        ''' <summary>
        ''' Like WriteCopyCellValues, this only advances row and counts nothing.
        ''' </summary>
        Friend Shared Sub WriteIncludeExcludeColumns(item As IncludeExcludeColumnView, sheet As Worksheet, ByRef row As Integer)
            sheet.Rows.Insert(row, 1)
            sheet.GetCell(StringCatalog.ResourceStrings.GetString(7548) & CStr(row)).Value = item.TableKeyOrName
            sheet.GetCell(StringCatalog.ResourceStrings.GetString(7554) & CStr(row)).Value = item.ColumnKeyOrName
            sheet.GetCell(StringCatalog.ResourceStrings.GetString(7560) & CStr(row)).Value = item.IncludeOrExclude
            row += 1
        End Sub

    End Class
End Namespace
