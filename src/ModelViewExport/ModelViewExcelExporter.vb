' Fills two Excel workbooks for one exchange requirement of an mvdXML model view: a configuration
' workbook and a DataCube workbook. WriteWorkbook reads the information-units sheet into a lookup
' and then removes that sheet from both workbooks. It writes the information sheets, then walks
' every concept root, turning an abstract root entity into the concrete object types found in the
' DataCube model. For each object type it writes required-measure rows, identity-source and
' property-set rows, key-value and copy-cell rows, column views and DataCube rows, driven by the
' PropertyResolver objects built from the template rules. Row counters shared by reference with
' the helpers, and HashSets that last the whole run, keep the inserted rows in order and write
' each object type, property set and derived attribute once.
Imports CoreApplication = Belritro.Simplebim.Developer.Core.Application
Imports Belritro.Simplebim.Developer.Core.DataCube
Imports Belritro.Simplebim.Developer.Core.Libraries.IFC4
Imports Belritro.Simplebim.Editor.Core.Template
Imports Infragistics.Documents.Excel
Imports PropertyLookup
Imports Simplebim.mvdXML
Imports StringCatalog
Imports TemplateExport

Namespace ModelViewExport

  Friend Class ModelViewExcelExporter
#Region "FIELDS"
    ''' <summary>
    ''' mvdXML model view whose Roots drive the main loop; its name, schema and uuid also go into
    ''' the information sheets.
    ''' </summary>
    Dim _modelView As ModelView
    ''' <summary>
    ''' DataCube model view; its Model is searched by DoesTableExist and is passed to ResolveName
    ''' when property-set names are resolved.
    ''' </summary>
    Dim _dcModelView As DataModelView.ModelView
    ''' <summary>
    ''' Its uuid picks out the mandatory concept requirements that are exported; its name and uuid
    ''' are written into the information sheets.
    ''' </summary>
    Dim _exchangeRequirement As ModelViewExchangeRequirement
    ''' <summary>
    ''' Abstract entity names, filled by IsAbstractEntity on its first call and then reused for the
    ''' lifetime of this exporter.
    ''' </summary>
    Dim _dataObjectTypes As List(Of String)
#End Region

#Region "CONSTRUCTOR"
    ''' <summary>
    ''' Only stores the three references; no workbook is touched until WriteWorkbook is called.
    ''' </summary>
    Friend Sub New(dcModelView As DataModelView.ModelView, modelView As ModelView, exchangeRequirement As ModelViewExchangeRequirement)
      _dcModelView = dcModelView
      _modelView = modelView
      _exchangeRequirement = exchangeRequirement
    End Sub
#End Region

#Region "METHODS"

    ''' <summary>
    ''' Changes both workbooks in place and saves neither. The steps run in a fixed order: header
    ''' rows, then the information-units lookup and sheet removal, then the information sheets, then
    ''' one pass per concept root and object type. Every row counter starts at a fixed template row
    ''' and only grows, so each target sheet must already have its template layout at those rows.
    ''' </summary>
    Friend Sub WriteWorkbook(mvdXMLWorkbook As Workbook, datacubeWorkbook As Workbook, proposedAttributes As Dictionary(Of String, Dictionary(Of String, String)), writeIdentities As Boolean,
                             writeColumnViews As Boolean, writeDataCube As Boolean, requiredProperties As List(Of String), requiredQuantities As List(Of String),
                             dcModel As DataModel.Model)
      ' =====================================================================================================================================================================================
      ' INPUTS
      '   mvdXMLWorkbook:          Workbook for the ModelView definition in mvdXML format
      '   datacubeWorkbook:        Workbook for the ModelView in DataCube format
      '   proposedAttributes:      Dictionary where keys are templateDefinition UUIDs and - as values - dictionaries <name, value>
      '   writeIdentities          Write identity sources and property sets
      '   writeColumnViews         Write include/exclude column views
      '   writeDataCube            Write rows to the DataCube workbook
      '   requiredProperties       List of required properties
      '   requiredQuantities       List of required quantities
      '   dcModel                  Reference to the DataCube Model
      ' =====================================================================================================================================================================================

      ' -----------------------------------------------------------------------------------------------------------------------
      ' General Declarations
      ' -----------------------------------------------------------------------------------------------------------------------
      Dim identitySourceAdded As Boolean
      ' Reused for the information sheet of each workbook in turn.
      Dim ws_Information As Worksheet
      Dim worksheet_InformationUnits As Worksheet
      Dim columnName As String = Nothing
      Dim columnIsValid As Boolean
      Dim dataObjectType As String
      Dim dataObjectAbbrev As String
      Dim requirementFound As Boolean
      ' Reset to a new PropertyResolver for each object type; later replaced by the first
      ' applicability rule, and then by each concept's first rule.
      Dim templateRule As PropertyResolver = Nothing
      ' Key is the band and property name joined by a format string; value is (unit name, value
      ' type, unit symbol) from the information-units sheet.
      Dim informationUnits As Dictionary(Of String, Tuple(Of String, String, String))
      Dim informationUnitsRow As Integer
      Dim informationUnitsKey As String
      Dim informationUnitsValueInfo As String
      Dim valueType As String
      Dim informationUnitsValueType As String
      Dim propertyBand As String
      Dim propertyName As String
      Dim unitSymbol As String
      Dim unitName As String
      ' Set by DoesTableExist; its classifications decide whether the current type is treated as a
      ' collection.
      Dim objectTable As DataModel.Table = Nothing
      ' Property-set names already written as identity rows; it spans all roots, so a set shared
      ' by several object types is written once.
      Dim existingPsets As HashSet(Of String)
      Dim propertySetName As String

      ' -----------------------------------------------------------------------------------------------------------------------
      ' Cell and Columns Indices
      ' -----------------------------------------------------------------------------------------------------------------------
      Dim wsRowIndexIS As Integer = 5
      ' The CIP and CE counters point into the same exports sheet as the IS counter; they are
      ' passed by reference so that rows added by one writer move the positions used by the next.
      Dim wsRowIndexCIP As Integer = 17
      Dim wsRowIndexCE As Integer = 23
      ' Shares its start value with the CE counter but indexes the concept-templates sheet, not
      ' the exports sheet.
      Dim wsRowIndexIR As Integer = 23
      ' Next row of the identified-resources sheet used for include/exclude column views.
      Dim wsRowIndexPR As Integer = 11
      ' Next row of the DataCube model-view sheet; only advanced when writeDataCube is set.
      Dim wsRowIndexQ As Integer = 12
      ' Next row of the required-measures sheet; each object type and each proposed column inserts
      ' one or two rows here.
      Dim wsRowIndexPA As Integer = 11
      ' Next row on the concept-templates sheet, shared by the key-value and copy-cell writers.
      Dim wsRowIndexEM As Integer = 59

      ' -----------------------------------------------------------------------------------------------------------------------
      ' Flags and collections to avoid duplicate entries
      ' -----------------------------------------------------------------------------------------------------------------------
      existingPsets = New HashSet(Of String)
      Dim objectTypeName As String
      Dim identifierName As String
      ' Compares case-insensitively and holds both "<type><suffix>" base names and proposed column
      ' names, so a proposed column that repeats any earlier name is rejected at the check further
      ' down.
      Dim commodities As HashSet(Of String) = New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
      ' Keys are object type, separator and property-set name, so each derived key-value row is
      ' written once per pair.
      Dim propertySetParameters As HashSet(Of String) = New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
      Dim properties As Dictionary(Of String, String)
      ' True when the current type counts as a collection; this changes the DataCube column name
      ' and suppresses its column view.
      Dim collectionIsValid As Boolean
      ' Concrete object types for the current root; rebuilt for every root.
      Dim objectTypes As List(Of String)
      Dim listOfPropertiesOrMeasures As List(Of PropertyResolver)
      ' Uses the default case-sensitive comparer, unlike commodities; AddObjectTypeColumns
      ' consults it so a type's columns are written once.
      Dim existingCommodities As New HashSet(Of String)
      ' Keys are source name, separator and object type; AddDerivedAttributeColumns consults it.
      Dim existingAttributes As New HashSet(Of String)

      ' =======================================================================================================================
      ' Configuration Workbooks
      ' =======================================================================================================================
      Dim ws_ExportsCommodities As Worksheet = mvdXMLWorkbook.Worksheets(ResourceStrings.GetString(7924))

      ' Concept-templates sheet; receives key-value and copy-cell rows through the EM and IR
      ' counters.
      Dim ws_ConceptTemplates As Worksheet = mvdXMLWorkbook.Worksheets(ResourceStrings.GetString(7946))

      ' Identified-resources sheet; receives include/exclude column views through the PR counter.
      Dim ws_IdentifiedResources As Worksheet = mvdXMLWorkbook.Worksheets(ResourceStrings.GetString(7960))

      ' -----------------------------------------------------------------------------------------------------------------------
      ' DataCube Workbook
      ' -----------------------------------------------------------------------------------------------------------------------
      Dim ws_DcModelView As Worksheet = datacubeWorkbook.Worksheets(ResourceStrings.GetString(7982))

      ' Taken from the mvdXML workbook; gets the base row of each object type and the rows for
      ' proposed columns.
      Dim ws_RequiredMeasures As Worksheet = mvdXMLWorkbook.Worksheets(ResourceStrings.GetString(8006))

      ' Writes the leading identity source and moves the IS, CIP and CE counters;
      ' EnsureIdentitySource adds a different identity source later, at most once.
      If writeIdentities Then
        TemplateExporter.WriteIdentitySourceRows(New TemplateItem.AddIdentitySourceToCube(ResourceStrings.GetString(8022), ResourceStrings.GetString(8032), ResourceStrings.GetString(8090), Nothing, Nothing), ws_ExportsCommodities, wsRowIndexIS, wsRowIndexCIP, wsRowIndexCE)
      End If
      ' Leading column-view row; every later view row goes below it through the PR counter.
      If writeColumnViews Then
        TemplateExporter.WriteIncludeExcludeColumns(New TemplateItem.IncludeExcludeColumnView(ResourceStrings.GetString(8106), ResourceStrings.GetString(8106), ResourceStrings.GetString(8116)), ws_IdentifiedResources, wsRowIndexPR)
      End If
      ' Fixed header cells of the required-measures sheet, written whatever the model view holds.
      ws_RequiredMeasures.GetCell(ResourceStrings.GetString(8124)).Value = ResourceStrings.GetString(8132)
      ws_RequiredMeasures.GetCell(ResourceStrings.GetString(8178)).Value = ResourceStrings.GetString(8186)

      ' =======================================================================================================================
      'Create Dictionary for Information Units that contains Unit Symbol and Property Value Type of the Information Unit in the dictionary:
      ' =======================================================================================================================
      informationUnits = New Dictionary(Of String, Tuple(Of String, String, String))(5)
      ' If the sheet is absent, the dictionary stays empty and ResolveName and GetUnitSymbol get
      ' an empty lookup.
      If mvdXMLWorkbook.Worksheets.Exists(ResourceStrings.GetString(154)) Then
        ' ----------------------------------------------------------------------------------------------------------
        ' Write all the existing information units to the information units dictionary.
        ' KEY: Property Band and Property Name
        ' VALUE: Tuple of ( 0: UnitName, 1: ValueType, 2: UnitSymbol )
        ' ----------------------------------------------------------------------------------------------------------
        worksheet_InformationUnits = mvdXMLWorkbook.Worksheets(ResourceStrings.GetString(154))
        ' Data starts at row 5; each cell address is a column string from the resource table with
        ' the row number appended.
        informationUnitsRow = 5
        propertyBand = ResourceStrings.GetString(7548) & informationUnitsRow
        propertyName = ResourceStrings.GetString(7554) & informationUnitsRow
        unitSymbol = ResourceStrings.GetString(7560) & informationUnitsRow
        unitName = ResourceStrings.GetString(7566) & informationUnitsRow

        ' Stops at the first row whose band, name or unit-name cell is empty; an empty unit-symbol
        ' cell does not stop the scan.
        Do While worksheet_InformationUnits.GetCell(propertyBand).Value IsNot Nothing AndAlso
          (worksheet_InformationUnits.GetCell(propertyName).Value IsNot Nothing AndAlso
          worksheet_InformationUnits.GetCell(unitName).Value IsNot Nothing)
          ' ----------------------------------------------------------------------------------------------------------------------------------------------
          '   Write all the information units to the information units dictionary
          '       informationUnitsKey       : Property Band and Property Name
          '       informationUnitsValueInfo : Unit Name
          '       informationUnitsValueType : Unit Symbol
          ' ----------------------------------------------------------------------------------------------------------------------------------------------
          informationUnitsKey = String.Format(ResourceStrings.GetString(8232),
            worksheet_InformationUnits.GetCell(propertyBand).Value.ToString().Trim(),
            worksheet_InformationUnits.GetCell(propertyName).Value.ToString().Trim())
          ' The unit name is stored untrimmed, while both key parts are trimmed.
          informationUnitsValueInfo = worksheet_InformationUnits.GetCell(unitName).Value.ToString()
          ' Convert.ToString returns an empty string for an empty cell, so a row without a unit
          ' symbol still gives a usable string.
          informationUnitsValueType = Convert.ToString(worksheet_InformationUnits.GetCell(unitSymbol).Value)
          ' Known symbols map to a value type and any other symbol passes through unchanged, so an
          ' unrecognised symbol is also its own value type.
          valueType = GetPropertyValueType(informationUnitsValueType)

          ' ----------------------------------------------------------------------------------------------------------------------------------------------
          '   FYI: One property can be a value for different information units
          ' ----------------------------------------------------------------------------------------------------------------------------------------------
          If Not informationUnits.ContainsKey(informationUnitsKey) Then
            ' The first row with a given band and name wins; later duplicate rows are ignored, not
            ' merged.
            informationUnits.Add(informationUnitsKey, New Tuple(Of String, String, String)(informationUnitsValueInfo, valueType, informationUnitsValueType))
          End If
          ' ----------------------------------------------------------------------------------------------------------------------------------------------
          '   Determine next line for information unit
          ' ----------------------------------------------------------------------------------------------------------------------------------------------
          informationUnitsRow = informationUnitsRow + 1
          ' Moves all four cell addresses to the next row before the loop condition is tested
          ' again.
          propertyBand = ResourceStrings.GetString(7548) & informationUnitsRow
          propertyName = ResourceStrings.GetString(7554) & informationUnitsRow
          unitSymbol = ResourceStrings.GetString(7560) & informationUnitsRow
          ' The unit-name address is built with a format string rather than by concatenation, so
          ' that format string must hold the row placeholder.
          unitName = String.Format(ResourceStrings.GetString(8250), informationUnitsRow)
        Loop
        ' ------------------------------------------------------------------------------------------------------------------------------------------------
        '   Remove this worksheet from the mvd XML workbook (no need for entries)
        ' ------------------------------------------------------------------------------------------------------------------------------------------------
        mvdXMLWorkbook.Worksheets.Remove(worksheet_InformationUnits)
      End If

      ' The DataCube workbook's copy of the sheet is removed without being read; only the mvdXML
      ' copy feeds the lookup.
      If datacubeWorkbook.Worksheets.Exists(ResourceStrings.GetString(154)) Then
        worksheet_InformationUnits = datacubeWorkbook.Worksheets(ResourceStrings.GetString(154))
        datacubeWorkbook.Worksheets.Remove(worksheet_InformationUnits)
      End If

      ' -----------------------------------------------------------------------------------------------------------------------
      ' Set the document details of both workbooks
      ' -----------------------------------------------------------------------------------------------------------------------
      ws_Information = mvdXMLWorkbook.Worksheets(ResourceStrings.GetString(4582))
      ' The version text differs per workbook; WriteInformationSheet puts it in the title,
      ' identification and key cells.
      WriteInformationSheet(ws_Information, ResourceStrings.GetString(8006))
      ws_Information = datacubeWorkbook.Worksheets(ResourceStrings.GetString(4582))
      WriteInformationSheet(ws_Information, ResourceStrings.GetString(8262))

      ' -----------------------------------------------------------------------------------------------------------------------
      ' Iterate through the ModelView structure of mvdXML
      ' -----------------------------------------------------------------------------------------------------------------------
      For Each root As ConceptRoot In _modelView.Roots
        ' This variable is reused as the loop variable of the inner For Each, so from there on it
        ' holds each concrete type and not the root entity.
        dataObjectType = root.applicableRootEntity
        ' Cleared per root; the Select Case below sets it again for every concrete type it
        ' reaches.
        dataObjectAbbrev = Nothing
        objectTypeName = root.name
        Dim hierarchyString As String
        ' Filled by TryGetIfcIdentity for each candidate table during expansion of an abstract
        ' root.
        Dim objectTypeForRootEntity As Identification.IdentityBase = Nothing
        objectTypes = New List(Of String)
        ' -----------------------------------------------------------------------------------------------------------------------
        ' A supertype is replaced by the object types of the model that are classified below it
        ' -----------------------------------------------------------------------------------------------------------------------
        If Not IsAbstractEntity(dataObjectType) Then
          objectTypes.Add(dataObjectType)
        Else
          ' The hierarchy key is matched against table classifications in the dcModel argument,
          ' not in the model view's own model.
          hierarchyString = Classifications.GetInheritanceHierarchyKey(dataObjectType)
          For Each dcTable As DataModel.Table In dcModel.Tables
            ' A table qualifies only if it is classified under the root, has an IFC4 identity,
            ' that identity is concrete, and its name contains neither excluded substring; if none
            ' qualifies, the root writes nothing.
            If dcTable.Classifications.Contains(hierarchyString) AndAlso
               Identities.TryGetIfcIdentity(dcTable, IfcVersion.IFC4, objectTypeForRootEntity) AndAlso
               Not IsAbstractEntity(objectTypeForRootEntity.Name) AndAlso
               Not objectTypeForRootEntity.Name.Contains(ResourceStrings.GetString(8276)) AndAlso
               Not objectTypeForRootEntity.Name.Contains(ResourceStrings.GetString(8304)) Then
              ' Types are added in table order, so the list follows the order of dcModel.Tables.
              objectTypes.Add(objectTypeForRootEntity.Name)
            End If
          Next
        End If
        For Each dataObjectType In objectTypes
          ' One type keeps the root name; with several, the root name and type are formatted
          ' together so each expanded type gets its own column name.
          If objectTypes.Count = 1 Then
            identifierName = objectTypeName
          Else
            identifierName = String.Format(ResourceStrings.GetString(8334), objectTypeName, dataObjectType)
          End If
          ' These two types are skipped; the warning is raised only when the skipped type is the
          ' root's sole type, so types dropped from an expanded list are skipped silently.
          If dataObjectType.Equals(ResourceStrings.GetString(8356), StringComparison.OrdinalIgnoreCase) OrElse
             dataObjectType.Equals(ResourceStrings.GetString(8394), StringComparison.OrdinalIgnoreCase) Then
            If objectTypes.Count = 1 Then
              CoreApplication.ReportWarning(String.Format(ResourceStrings.GetString(8442), dataObjectType))
            End If
          Else
            ' Some type names are replaced by another table name, and the original is kept in
            ' dataObjectAbbrev; matching uses VB string comparison under the file's Option Compare
            ' setting, not the OrdinalIgnoreCase checks above.
            Select Case dataObjectType
              Case ResourceStrings.GetString(8520)
                dataObjectAbbrev = dataObjectType
                dataObjectType = ResourceStrings.GetString(8958)
              Case ResourceStrings.GetString(8562)
                dataObjectAbbrev = dataObjectType
                dataObjectType = ResourceStrings.GetString(8976)
              Case ResourceStrings.GetString(8608)
                dataObjectAbbrev = dataObjectType
                dataObjectType = ResourceStrings.GetString(8998)
              Case ResourceStrings.GetString(8650)
                dataObjectAbbrev = dataObjectType
                dataObjectType = ResourceStrings.GetString(9016)
              Case ResourceStrings.GetString(8696)
                dataObjectAbbrev = dataObjectType
                dataObjectType = ResourceStrings.GetString(9038)
              ' Two source names share one target table, and the abbreviation still records which
              ' of them occurred.
              Case ResourceStrings.GetString(8740), ResourceStrings.GetString(8782)
                dataObjectAbbrev = dataObjectType
                dataObjectType = ResourceStrings.GetString(9058)
              Case ResourceStrings.GetString(8826), ResourceStrings.GetString(8868)
                dataObjectAbbrev = dataObjectType
                dataObjectType = ResourceStrings.GetString(9076)
              Case ResourceStrings.GetString(8912)
                dataObjectAbbrev = dataObjectType
                dataObjectType = ResourceStrings.GetString(9094)
              Case Else
                ' An empty abbreviation marks an unmapped type and selects the plain branches
                ' below.
                dataObjectAbbrev = String.Empty
            End Select

            ' Compares names case-insensitively against every identity of every table and takes
            ' the first match; a type without a table gets a warning and writes nothing.
            If Not DoesTableExist(dataObjectType, objectTable) Then
              CoreApplication.ReportWarning(ResourceStrings.GetString(9116) & dataObjectType)
            Else
              ' Treated as a collection when the type equals one specific name or its table
              ' carries one specific classification.
              If dataObjectType.Equals(ResourceStrings.GetString(9188), StringComparison.OrdinalIgnoreCase) OrElse
                 objectTable.Classifications.Contains(ResourceStrings.GetString(9208)) Then
                collectionIsValid = True
              Else
                collectionIsValid = False
              End If
              ' =======================================================================================================================
              ' Flag for column being available depends on requirement
              ' =======================================================================================================================
              columnIsValid = True
              Dim isProposedColumn As Boolean = False

              ' A fresh resolver means a type with no applicability rules still has a rule object
              ' for the IsProposed checks further down.
              templateRule = New PropertyResolver()
              ' Rules come from the root's applicability, with proposed attributes looked up by
              ' the applicability template's ref.
              listOfPropertiesOrMeasures = GetTemplateRules(root, dataObjectType, proposedAttributes, requiredProperties, requiredQuantities)
              If listOfPropertiesOrMeasures.Count > 0 Then
                templateRule = listOfPropertiesOrMeasures.First()
                If listOfPropertiesOrMeasures.First().IsProposed() Then
                  isProposedColumn = True
                  ' Special case: exactly three rules, with the first rule's source text starting
                  ' with a given prefix; the column is renamed and the shared identity source and
                  ' this type's columns are written at once.
                  If listOfPropertiesOrMeasures.Count = 3 AndAlso
                    listOfPropertiesOrMeasures.First().GetSourceText().StartsWith(ResourceStrings.GetString(9246), StringComparison.OrdinalIgnoreCase) Then
                    templateRule.SetOverrideName(ResourceStrings.GetString(9296))
                    EnsureIdentitySource(identitySourceAdded, ws_ExportsCommodities, wsRowIndexIS, wsRowIndexCIP, wsRowIndexCE)
                    AddObjectTypeColumns(dataObjectType, existingCommodities, writeColumnViews, ws_ConceptTemplates, ws_IdentifiedResources, wsRowIndexIR, wsRowIndexEM, wsRowIndexPR)
                  End If
                End If
              End If

              ' A mapped type always gets a proposed column, even when its first rule is not
              ' proposed.
              If Not String.IsNullOrEmpty(dataObjectAbbrev) Then
                isProposedColumn = True
              End If
              ' A plain column uses the type's base name, so a second root of the same type finds
              ' it in commodities and skips the base rows without a warning.
              If Not isProposedColumn Then
                columnName = dataObjectType & ResourceStrings.GetString(9348)
              Else
                columnName = identifierName
              End If

              ' A repeated proposed name is rejected with a warning and its concepts are not
              ' exported; a repeated plain name stays valid.
              If commodities.Contains(columnName) Then
                If isProposedColumn Then
                  CoreApplication.ReportWarning(String.Format(ResourceStrings.GetString(9364), columnName))
                  columnIsValid = False
                End If
              Else
                ' Base rows for a type are written once: identity source, object-type columns and
                ' one required-measures row whose band is the base name.
                If Not commodities.Contains(dataObjectType & ResourceStrings.GetString(9348)) Then
                  commodities.Add(dataObjectType & ResourceStrings.GetString(9348))
                  EnsureIdentitySource(identitySourceAdded, ws_ExportsCommodities, wsRowIndexIS, wsRowIndexCIP, wsRowIndexCE)
                  AddObjectTypeColumns(dataObjectType, existingCommodities, writeColumnViews, ws_ConceptTemplates, ws_IdentifiedResources, wsRowIndexIR, wsRowIndexEM, wsRowIndexPR)
                  ws_RequiredMeasures.Rows.Insert(wsRowIndexPA, 1)
                  With ws_RequiredMeasures
                    .GetCell(ResourceStrings.GetString(7548) & wsRowIndexPA).Value = dataObjectType & ResourceStrings.GetString(9348)
                    .GetCell(ResourceStrings.GetString(7554) & wsRowIndexPA).Value = dataObjectType
                    .GetCell(ResourceStrings.GetString(9468) & wsRowIndexPA).Value = ResourceStrings.GetString(9474)
                    .GetCell(ResourceStrings.GetString(9490) & wsRowIndexPA).Value = ResourceStrings.GetString(8132)
                  End With
                  ' Moved past the base row so that the proposed-column row inserted next goes
                  ' below it.
                  wsRowIndexPA = wsRowIndexPA + 1
                End If
                ' The row is inserted before the proposed check; only the proposed branches fill
                ' it and advance the counter.
                ws_RequiredMeasures.Rows.Insert(wsRowIndexPA, 1)
                If isProposedColumn Then
                  commodities.Add(columnName)
                  ' Proposed rule, unmapped type: one row with the resolved set name and the
                  ' rule's fallback.
                  If templateRule.IsProposed() AndAlso String.IsNullOrEmpty(dataObjectAbbrev) Then
                    propertySetName = templateRule.ResolveName(informationUnits, _dcModelView.Model)
                    With ws_RequiredMeasures
                      .GetCell(ResourceStrings.GetString(7548) & wsRowIndexPA).Value = columnName
                      .GetCell(ResourceStrings.GetString(7554) & wsRowIndexPA).Value = dataObjectType
                      .GetCell(ResourceStrings.GetString(7560) & wsRowIndexPA).Value = propertySetName
                      .GetCell(ResourceStrings.GetString(7572) & wsRowIndexPA).Value = ResourceStrings.GetString(9496)
                      .GetCell(ResourceStrings.GetString(7578) & wsRowIndexPA).Value = ResourceStrings.GetString(9512)
                      .GetCell(ResourceStrings.GetString(7584) & wsRowIndexPA).Value = templateRule.GetFallback()
                      .GetCell(ResourceStrings.GetString(9468) & wsRowIndexPA).Value = ResourceStrings.GetString(9474)
                      .GetCell(ResourceStrings.GetString(9522) & wsRowIndexPA).Value = dataObjectType & ResourceStrings.GetString(9348)
                      .GetCell(ResourceStrings.GetString(9490) & wsRowIndexPA).Value = ResourceStrings.GetString(8132)
                    End With
                    wsRowIndexPA = wsRowIndexPA + 1
                  ElseIf Not templateRule.IsProposed() AndAlso Not String.IsNullOrEmpty(dataObjectAbbrev) Then
                    With ws_RequiredMeasures
                      .GetCell(ResourceStrings.GetString(7548) & wsRowIndexPA).Value = columnName
                      .GetCell(ResourceStrings.GetString(7554) & wsRowIndexPA).Value = dataObjectType
                      .GetCell(ResourceStrings.GetString(7560) & wsRowIndexPA).Value = ResourceStrings.GetString(9528)
                      .GetCell(ResourceStrings.GetString(7572) & wsRowIndexPA).Value = ResourceStrings.GetString(9496)
                      .GetCell(ResourceStrings.GetString(7578) & wsRowIndexPA).Value = ResourceStrings.GetString(9512)
                      .GetCell(ResourceStrings.GetString(7584) & wsRowIndexPA).Value = dataObjectAbbrev
                      .GetCell(ResourceStrings.GetString(9468) & wsRowIndexPA).Value = ResourceStrings.GetString(9474)
                      .GetCell(ResourceStrings.GetString(9522) & wsRowIndexPA).Value = dataObjectType & ResourceStrings.GetString(9348)
                      .GetCell(ResourceStrings.GetString(9490) & wsRowIndexPA).Value = ResourceStrings.GetString(8132)
                    End With
                    wsRowIndexPA = wsRowIndexPA + 1
                  Else
                    ' Reached when the rule is proposed and the type is mapped; it writes two
                    ' rows. Example: counter 12 gives the resolved row at 12, the abbreviation row
                    ' at 13, and leaves the counter at 14.
                    propertySetName = templateRule.ResolveName(informationUnits, _dcModelView.Model)
                    With ws_RequiredMeasures
                      .GetCell(ResourceStrings.GetString(7548) & wsRowIndexPA).Value = columnName
                      .GetCell(ResourceStrings.GetString(7554) & wsRowIndexPA).Value = dataObjectType
                      .GetCell(ResourceStrings.GetString(7560) & wsRowIndexPA).Value = propertySetName
                      .GetCell(ResourceStrings.GetString(7572) & wsRowIndexPA).Value = ResourceStrings.GetString(9496)
                      .GetCell(ResourceStrings.GetString(7578) & wsRowIndexPA).Value = ResourceStrings.GetString(9512)
                      .GetCell(ResourceStrings.GetString(7584) & wsRowIndexPA).Value = templateRule.GetFallback()
                      .GetCell(ResourceStrings.GetString(7590) & wsRowIndexPA).Value = ResourceStrings.GetString(9580)
                      .GetCell(ResourceStrings.GetString(9468) & wsRowIndexPA).Value = ResourceStrings.GetString(9474)
                      .GetCell(ResourceStrings.GetString(9522) & wsRowIndexPA).Value = dataObjectType & ResourceStrings.GetString(9348)
                      .GetCell(ResourceStrings.GetString(9490) & wsRowIndexPA).Value = ResourceStrings.GetString(8132)
                    End With
                    wsRowIndexPA = wsRowIndexPA + 1
                    ws_RequiredMeasures.Rows.Insert(wsRowIndexPA, 1)
                    With ws_RequiredMeasures
                      .GetCell(ResourceStrings.GetString(7554) & wsRowIndexPA).Value = dataObjectType
                      .GetCell(ResourceStrings.GetString(7560) & wsRowIndexPA).Value = ResourceStrings.GetString(9528)
                      .GetCell(ResourceStrings.GetString(7572) & wsRowIndexPA).Value = ResourceStrings.GetString(9496)
                      .GetCell(ResourceStrings.GetString(7578) & wsRowIndexPA).Value = ResourceStrings.GetString(9512)
                      .GetCell(ResourceStrings.GetString(7584) & wsRowIndexPA).Value = dataObjectAbbrev
                    End With
                    wsRowIndexPA = wsRowIndexPA + 1
                  End If
                End If
              End If

              ' Root Concepts can be Nothing, in which case only the column rows above are
              ' written.
              If columnIsValid AndAlso (root.Concepts IsNot Nothing) Then
                ' ---------------------------------------------------------------------------------------------------------------------------
                ' Specifications of properties and quantities of the concepts
                ' ---------------------------------------------------------------------------------------------------------------------------
                For Each mvdConcept As Concept In root.Concepts
                  ' Reset for each concept, then set when any requirement matches; the loop does
                  ' not stop at the first match, so a later non-matching requirement cannot clear
                  ' it.
                  requirementFound = False

                  If mvdConcept.Requirements IsNot Nothing Then
                    For Each requirement As RequirementsRequirement In mvdConcept.Requirements
                      ' A concept counts only if it is mandatory for this exchange requirement's
                      ' uuid; optional or other-requirement entries are ignored.
                      If requirement.exchangeRequirement = _exchangeRequirement.uuid AndAlso requirement.requirement = RequirementsRequirementRequirement.mandatory Then
                        requirementFound = True
                      End If
                    Next
                  End If

                  If requirementFound Then
                    ' --------------------------------------------------------------------------------------------------------------
                    '   Get the template definition accordingly
                    ' --------------------------------------------------------------------------------------------------------------
                    If mvdConcept.Template IsNot Nothing AndAlso proposedAttributes.ContainsKey(mvdConcept.Template.ref) Then
                      properties = proposedAttributes.Item(mvdConcept.Template.ref)
                    Else
                      properties = New Dictionary(Of String, String)
                    End If

                    ' Both a missing rule block and a block that yields no rule give the same
                    ' warning, and the concept is skipped.
                    If mvdConcept.TemplateRules Is Nothing Then
                      ' ====================================================================================================================================
                      ' If template rule not found then report warning
                      ' ====================================================================================================================================
                      CoreApplication.ReportWarning(String.Format(ResourceStrings.GetString(9590), mvdConcept.name))
                    ElseIf Not TryGetTemplateRule(mvdConcept.TemplateRules, dataObjectType, properties, requiredProperties, requiredQuantities, templateRule) Then
                      CoreApplication.ReportWarning(String.Format(ResourceStrings.GetString(9590), mvdConcept.name))
                    Else
                      ' The set name and unit symbol both come from the information-units lookup
                      ' built earlier.
                      propertySetName = templateRule.ResolveName(informationUnits, _dcModelView.Model)
                      informationUnitsValueType = templateRule.GetUnitSymbol(informationUnits)

                      ' The identity, derived, column-view and DataCube writes below all sit under
                      ' this flag, so with writeIdentities off no DataCube rows are written
                      ' either.
                      If writeIdentities Then
                        ' The name is recorded before the prefix check, so a set with neither
                        ' prefix is also never retried.
                        If Not existingPsets.Contains(propertySetName) Then
                          existingPsets.Add(propertySetName)
                          ' The set prefix uses the shared writer; the quantity-set prefix writes
                          ' its row by hand at the CE counter; a name with neither prefix writes
                          ' no identity row.
                          If templateRule.HasPropertySetPrefix() Then
                            TemplateExporter.WritePropertySetIdentityRows(New TemplateItem.AddPropertySetIdentityToCube(ResourceStrings.GetString(8022), propertySetName, templateRule.PropertyName, String.Empty, String.Empty, templateRule.GetScope(), templateRule.PropertyName, informationUnitsValueType), ws_ExportsCommodities, wsRowIndexCIP, wsRowIndexCE)
                          ElseIf templateRule.HasQuantitySetPrefix() Then
                            ' ---------------------------------------------------------------------------
                            ' Establish new row in worksheet
                            ' ---------------------------------------------------------------------------
                            ws_ExportsCommodities.Rows.Insert(wsRowIndexCE, 1)
                            ' ---------------------------------------------------------------------------
                            ' Establish the property set by add new line in worksheet
                            ' ---------------------------------------------------------------------------
                            ws_ExportsCommodities.GetCell(ResourceStrings.GetString(7548) & wsRowIndexCE).Value = ResourceStrings.GetString(8022)
                            ' The row uses the same column pattern as the shared property-set
                            ' writer: source, set name, property, scope, property again and unit
                            ' symbol.
                            ws_ExportsCommodities.GetCell(ResourceStrings.GetString(7554) & wsRowIndexCE).Value = propertySetName
                            ws_ExportsCommodities.GetCell(ResourceStrings.GetString(7560) & wsRowIndexCE).Value = templateRule.PropertyName
                            ws_ExportsCommodities.GetCell(ResourceStrings.GetString(7578) & wsRowIndexCE).Value = templateRule.GetScope()
                            ws_ExportsCommodities.GetCell(ResourceStrings.GetString(7584) & wsRowIndexCE).Value = templateRule.PropertyName
                            ws_ExportsCommodities.GetCell(ResourceStrings.GetString(7590) & wsRowIndexCE).Value = informationUnitsValueType

                            ' Advanced by hand here because this branch inserts its own row
                            ' without the shared writer.
                            wsRowIndexCE = wsRowIndexCE + 1
                          End If
                        End If

                        ' Derived rules also get a key-value row, with a value type name worked
                        ' out from the unit symbol.
                        If templateRule.GetIsDerived() Then
                          Dim valueTypeName As String = GetValueTypeName(informationUnitsValueType)
                          ' GetValueTypeName returns this marker for a non-blank unrecognised
                          ' symbol; the marker is replaced by the unit's name plus a suffix.
                          If valueTypeName = ResourceStrings.GetString(9656) Then
                            valueTypeName = GetUnitName(informationUnitsValueType) & ResourceStrings.GetString(9674)
                          End If
                          ' Written once per type and set-name pair, even when several concepts
                          ' resolve to the same set.
                          If Not propertySetParameters.Contains(dataObjectType & ResourceStrings.GetString(9694) & propertySetName) Then
                            propertySetParameters.Add(dataObjectType & ResourceStrings.GetString(9694) & propertySetName)
                            ' Two property names are routed to derived attribute columns, which
                            ' also need the shared identity source; any other name writes a plain
                            ' key-value row.
                            If templateRule.PropertyName = ResourceStrings.GetString(9704) Then
                              EnsureIdentitySource(identitySourceAdded, ws_ExportsCommodities, wsRowIndexIS, wsRowIndexCIP, wsRowIndexCE)
                              AddDerivedAttributeColumns(ResourceStrings.GetString(9734), ResourceStrings.GetString(9750), dataObjectType, existingAttributes, writeColumnViews, ws_ConceptTemplates, ws_IdentifiedResources, wsRowIndexIR, wsRowIndexEM, wsRowIndexPR)
                            ElseIf templateRule.PropertyName = ResourceStrings.GetString(9788) Then
                              EnsureIdentitySource(identitySourceAdded, ws_ExportsCommodities, wsRowIndexIS, wsRowIndexCIP, wsRowIndexCE)
                              AddDerivedAttributeColumns(ResourceStrings.GetString(9842), ResourceStrings.GetString(9882), dataObjectType, existingAttributes, writeColumnViews, ws_ConceptTemplates, ws_IdentifiedResources, wsRowIndexIR, wsRowIndexEM, wsRowIndexPR)
                            Else
                              TemplateExporter.WriteKeyValueRow(dataObjectType, propertySetName, valueTypeName, ResourceStrings.GetString(9948), String.Empty, ws_ConceptTemplates, wsRowIndexIR, wsRowIndexEM)
                            End If
                          End If
                        End If

                        ' Collection types get no per-set column view here.
                        If writeColumnViews AndAlso Not collectionIsValid Then
                          TemplateExporter.WriteIncludeExcludeColumns(New TemplateItem.IncludeExcludeColumnView(dataObjectType, propertySetName, ResourceStrings.GetString(9512)), ws_IdentifiedResources, wsRowIndexPR)
                        End If

                        If writeDataCube Then
                          ' Each concept with a resolved rule inserts one DataCube row at the Q
                          ' counter.
                          ws_DcModelView.Rows.Insert(wsRowIndexQ, 1)
                          If collectionIsValid Then
                            ' For a collection, a substring of the column name is replaced before
                            ' the name is formatted into the first cell.
                            ws_DcModelView.GetCell(ResourceStrings.GetString(7548) & wsRowIndexQ).Value = String.Format(ResourceStrings.GetString(9964), columnName.Replace(ResourceStrings.GetString(9978), ResourceStrings.GetString(9988)))
                          Else
                            ws_DcModelView.GetCell(ResourceStrings.GetString(7548) & wsRowIndexQ).Value = columnName
                          End If
                          ws_DcModelView.GetCell(ResourceStrings.GetString(7554) & wsRowIndexQ).Value = propertySetName
                          ws_DcModelView.GetCell(ResourceStrings.GetString(7560) & wsRowIndexQ).Value = ResourceStrings.GetString(9512)
                          wsRowIndexQ = wsRowIndexQ + 1
                        End If
                      End If
                    End If
                  End If
                Next
              End If
            End If
          End If
        Next
      Next

    End Sub

    ''' <summary>
    ''' Writes fixed cells of one information sheet, using the exchange requirement and model view
    ''' fields together with the version text.
    ''' </summary>
    Private Sub WriteInformationSheet(ws As Worksheet, version As String)
      ' =====================================================================================================================================================================================
      ' INPUTS
      '   ws                  : information worksheet of the MVD XML or Datacube workbook
      '   version             : text written to the title and identification cells
      ' =====================================================================================================================================================================================
      ' Adds title and version to the mvdXML or the datacube workbook.
      ' -----------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
      ws.GetCell(ResourceStrings.GetString(10000)).Value = String.Format(ResourceStrings.GetString(10008), _exchangeRequirement.name, version)
      ws.GetCell(ResourceStrings.GetString(8178)).Value = String.Format(ResourceStrings.GetString(10030), _exchangeRequirement.name, _modelView.name, _modelView.applicableSchema, version)
      ' The identification cell uses both uuids and the uppercased version text, so the two
      ' workbooks differ only in their version part.
      ws.GetCell(ResourceStrings.GetString(10158)).Value = String.Format(ResourceStrings.GetString(10166), _modelView.uuid, _exchangeRequirement.uuid, version.ToUpper())
      ws.GetCell(ResourceStrings.GetString(10200)).Value = ResourceStrings.GetString(10208)
      ws.GetCell(ResourceStrings.GetString(10218)).Value = ResourceStrings.GetString(4656)
      ws.GetCell(ResourceStrings.GetString(10226)).Value = ResourceStrings.GetString(10236)
      ws.GetCell(ResourceStrings.GetString(10304)).Value = ResourceStrings.GetString(10314)

    End Sub

    ''' <summary>
    ''' Inserts a row for a new name at rowIndex; followingRowIndex also grows because the insert
    ''' pushes the rows below down. Example: rowIndex 11 and following 20 end as 12 and 21. An
    ''' existing name changes nothing.
    ''' </summary>
    Private Sub AddUniqueRow(ws As Worksheet, name As String, existingNames As HashSet(Of String), ByRef rowIndex As Integer, ByRef followingRowIndex As Integer)
      If Not existingNames.Contains(name) Then
        existingNames.Add(name)
        ws.Rows.Insert(rowIndex, 1)
        ws.GetCell(ResourceStrings.GetString(7548) & rowIndex).Value = name
        ws.GetCell(ResourceStrings.GetString(7554) & rowIndex).Value = ResourceStrings.GetString(10342)
        rowIndex = rowIndex + 1
        followingRowIndex = followingRowIndex + 1
      End If
    End Sub

#End Region

    ''' <summary>
    ''' Returns the first applicability rule of a root; templateRule is left as it was when the list
    ''' is empty.
    ''' </summary>
    Private Function TryGetTemplateRule(
      ByVal root As ConceptRoot,
      ByVal applicableEntity As String,
      ByVal proposedAttributes As Dictionary(Of String, Dictionary(Of String, String)),
      ByVal requiredProperties As List(Of String),
      ByVal requiredQuantities As List(Of String),
      ByRef templateRule As PropertyResolver) As Boolean
      Dim lstTemplateRule As List(Of PropertyResolver) = GetTemplateRules(root, applicableEntity, proposedAttributes, requiredProperties, requiredQuantities)
      If lstTemplateRule.Count = 0 Then
        Return False
      Else
        templateRule = lstTemplateRule.First()
        Return True
      End If

    End Function

    ''' <summary>
    ''' Returns an empty list when the root has no applicability or no rules, so callers can test
    ''' Count without null checks.
    ''' </summary>
    Private Function GetTemplateRules(
      ByVal root As ConceptRoot,
      ByVal applicableEntity As String,
      ByVal proposedAttributes As Dictionary(Of String, Dictionary(Of String, String)),
      ByVal requiredProperties As List(Of String),
      ByVal requiredQuantities As List(Of String)) As List(Of PropertyResolver)

      Dim listOfAllTemplateRules As New List(Of PropertyResolver)
      If root.Applicability Is Nothing OrElse
         root.Applicability.TemplateRules Is Nothing Then Return listOfAllTemplateRules

      Dim properties = New Dictionary(Of String, String)
      ' Proposed attributes are used only for a non-blank template ref found in the dictionary;
      ' otherwise rules resolve against an empty dictionary.
      If root.Applicability.Template IsNot Nothing AndAlso
         Not String.IsNullOrWhiteSpace(root.Applicability.Template.ref) AndAlso
         proposedAttributes.ContainsKey(root.Applicability.Template.ref) Then
        properties = proposedAttributes.Item(root.Applicability.Template.ref)
      End If

      ' Nested rule groups are flattened into one list in document order.
      GetPartsTemplateRules(root.Applicability.TemplateRules, applicableEntity, properties, requiredProperties, requiredQuantities, listOfAllTemplateRules)

      Return listOfAllTemplateRules
    End Function

    ''' <summary>
    ''' Same as the root overload but takes a rule block directly; used for concept rules, whose
    ''' null check is done by the caller.
    ''' </summary>
    Private Function TryGetTemplateRule(
      ByVal rules As TemplateRules,
      ByVal applicableEntity As String,
      ByVal proposedAttributes As Dictionary(Of String, String),
      ByVal requiredProperties As List(Of String),
      ByVal requiredQuantities As List(Of String),
      ByRef templateRule As PropertyResolver) As Boolean
      Dim lstTemplateRule As New List(Of PropertyResolver)
      GetPartsTemplateRules(rules, applicableEntity, proposedAttributes, requiredProperties, requiredQuantities, lstTemplateRule)
      If lstTemplateRule.Count = 0 Then
        Return False
      Else
        templateRule = lstTemplateRule.First()
        Return True
      End If

    End Function

    ''' <summary>
    ''' Walks the rule items depth first: each rule becomes a PropertyResolver appended to the list,
    ''' each nested group recurses, and any other item type is ignored. A block with no Items adds
    ''' nothing; a Nothing block must not be passed in.
    ''' </summary>
    Private Sub GetPartsTemplateRules(
      ByVal rules As TemplateRules,
      ByVal applicableEntity As String,
      ByVal proposedAttributes As Dictionary(Of String, String),
      ByVal requiredProperties As List(Of String),
      ByVal requiredQuantities As List(Of String),
      ByVal lstTemplateRule As List(Of PropertyResolver))
      If Not rules.Items Is Nothing Then
        For Each item In rules.Items
          If TypeOf item Is TemplateRulesTemplateRule Then
            Dim templateRule As New PropertyResolver(CType(item, TemplateRulesTemplateRule).Parameters,
            applicableEntity, proposedAttributes, requiredProperties, requiredQuantities)
            lstTemplateRule.Add(templateRule)
          ElseIf TypeOf item Is TemplateRules Then
            GetPartsTemplateRules(CType(item, TemplateRules), applicableEntity, proposedAttributes, requiredProperties, requiredQuantities, lstTemplateRule)
          End If
        Next
      End If

    End Sub

    ''' <summary>
    ''' Searches tables in model order and returns the first one with an identity whose name matches
    ''' case-insensitively; foundTable keeps its old value when nothing matches.
    ''' </summary>
    Private Function DoesTableExist(name As String, ByRef foundTable As DataModel.Table) As Boolean

      For Each dcTable As DataModel.Table In _dcModelView.Model.Tables
        For Each identity As Identification.IdentityBase In dcTable.Identities
          If identity.Name.Equals(name, StringComparison.OrdinalIgnoreCase) Then
            foundTable = dcTable
            Return True
          End If
        Next
      Next
      Return False

    End Function

    ''' <summary>
    ''' Exact match on the unit symbol; an unrecognised symbol is returned unchanged as its own
    ''' value type.
    ''' </summary>
    Private Function GetPropertyValueType(ByVal unitSymbol As String) As String

      Dim valueType As String

      Select Case unitSymbol
        Case ResourceStrings.GetString(10380)
          valueType = ResourceStrings.GetString(10538)
        Case ResourceStrings.GetString(10404)
          valueType = ResourceStrings.GetString(10556)
        Case ResourceStrings.GetString(10422)
          valueType = ResourceStrings.GetString(10572)
        ' Three symbols share one value type.
        Case ResourceStrings.GetString(10446), ResourceStrings.GetString(10476), ResourceStrings.GetString(10494)
          valueType = ResourceStrings.GetString(10590)
        Case ResourceStrings.GetString(10514)
          valueType = ResourceStrings.GetString(10606)
        Case Else
          valueType = unitSymbol
      End Select

      Return valueType

    End Function

    ''' <summary>
    ''' Uses the same symbol set as GetPropertyValueType, with its own outputs; for unrecognised
    ''' input it separates non-blank symbols from blank or Nothing ones.
    ''' </summary>
    Private Function GetValueTypeName(ByVal unitSymbol As String) As String

      Dim valueTypeName As String

      Select Case unitSymbol
        Case ResourceStrings.GetString(10380)
          valueTypeName = ResourceStrings.GetString(10624)
        Case ResourceStrings.GetString(10404)
          valueTypeName = ResourceStrings.GetString(10652)
        Case ResourceStrings.GetString(10422)
          valueTypeName = ResourceStrings.GetString(10668)
        Case ResourceStrings.GetString(10446), ResourceStrings.GetString(10476), ResourceStrings.GetString(10494)
          valueTypeName = ResourceStrings.GetString(10684)
        Case ResourceStrings.GetString(10514)
          valueTypeName = ResourceStrings.GetString(10606)
        Case Else
          If Not String.IsNullOrWhiteSpace(unitSymbol) Then
            ' Marker that WriteWorkbook checks to switch to GetUnitName plus a suffix.
            valueTypeName = ResourceStrings.GetString(9656)
          Else
            ' Blank or missing symbols get the same name as the three-symbol group above.
            valueTypeName = ResourceStrings.GetString(10684)
          End If
      End Select

      Return valueTypeName

    End Function

    ''' <summary>
    ''' The symbol is uppercased before matching, so the keys must be stored in upper case; an
    ''' unmatched symbol comes back in its original case. Its only caller reaches it with a
    ''' non-blank symbol, so ToUpper always has a value.
    ''' </summary>
    Private Function GetUnitName(ByVal unitSymbol As String) As String

      Dim unitName As String

      Select Case unitSymbol.ToUpper()
        Case ResourceStrings.GetString(10696), ResourceStrings.GetString(10732), ResourceStrings.GetString(10790), ResourceStrings.GetString(10842)
          unitName = ResourceStrings.GetString(11790)
        Case ResourceStrings.GetString(10880), ResourceStrings.GetString(10912)
          unitName = ResourceStrings.GetString(11806)
        Case ResourceStrings.GetString(10946), ResourceStrings.GetString(10982)
          unitName = ResourceStrings.GetString(11818)
        Case ResourceStrings.GetString(11020)
          unitName = ResourceStrings.GetString(11834)
        Case ResourceStrings.GetString(11084)
          unitName = ResourceStrings.GetString(11880)
        Case ResourceStrings.GetString(11136)
          unitName = ResourceStrings.GetString(11914)
        Case ResourceStrings.GetString(11196)
          unitName = ResourceStrings.GetString(11956)
        Case ResourceStrings.GetString(11268), ResourceStrings.GetString(11312)
          unitName = ResourceStrings.GetString(11982)
        Case ResourceStrings.GetString(11372)
          unitName = ResourceStrings.GetString(11996)
        Case ResourceStrings.GetString(11406)
          unitName = ResourceStrings.GetString(12010)
        Case ResourceStrings.GetString(11446)
          unitName = ResourceStrings.GetString(12030)
        Case ResourceStrings.GetString(11496), ResourceStrings.GetString(11528)
          unitName = ResourceStrings.GetString(12062)
        Case ResourceStrings.GetString(11562), ResourceStrings.GetString(11594)
          unitName = ResourceStrings.GetString(12074)
        Case ResourceStrings.GetString(11632), ResourceStrings.GetString(11666)
          unitName = ResourceStrings.GetString(12086)
        Case ResourceStrings.GetString(11702)
          unitName = ResourceStrings.GetString(12100)
        Case ResourceStrings.GetString(11756)
          unitName = ResourceStrings.GetString(12136)
        Case Else
          unitName = unitSymbol
      End Select

      Return unitName

    End Function

    ''' <summary>
    ''' Returns True if the entity is one of the supertypes whose subtypes are exported instead.
    ''' </summary>
    Private Function IsAbstractEntity(ByVal name As String) As Boolean

      ' Built on the first call and kept; each later call only searches it.
      If _dataObjectTypes Is Nothing Then
        _dataObjectTypes = New List(Of String)
        ' Holds 122 names; adding a name here makes that root entity expand into its concrete
        ' tables instead of being exported as itself.
        _dataObjectTypes.Add(ResourceStrings.GetString(12150))
        _dataObjectTypes.Add(ResourceStrings.GetString(12174))
        _dataObjectTypes.Add(ResourceStrings.GetString(12218))
        _dataObjectTypes.Add(ResourceStrings.GetString(12264))
        _dataObjectTypes.Add(ResourceStrings.GetString(12294))
        _dataObjectTypes.Add(ResourceStrings.GetString(12342))
        _dataObjectTypes.Add(ResourceStrings.GetString(12402))
        _dataObjectTypes.Add(ResourceStrings.GetString(12450))
        _dataObjectTypes.Add(ResourceStrings.GetString(12494))
        _dataObjectTypes.Add(ResourceStrings.GetString(12540))
        _dataObjectTypes.Add(ResourceStrings.GetString(12596))
        _dataObjectTypes.Add(ResourceStrings.GetString(12624))
        _dataObjectTypes.Add(ResourceStrings.GetString(12664))
        _dataObjectTypes.Add(ResourceStrings.GetString(12706))
        _dataObjectTypes.Add(ResourceStrings.GetString(12760))
        _dataObjectTypes.Add(ResourceStrings.GetString(12802))
        _dataObjectTypes.Add(ResourceStrings.GetString(12850))
        _dataObjectTypes.Add(ResourceStrings.GetString(12888))
        _dataObjectTypes.Add(ResourceStrings.GetString(12930))
        _dataObjectTypes.Add(ResourceStrings.GetString(12978))
        _dataObjectTypes.Add(ResourceStrings.GetString(13024))
        _dataObjectTypes.Add(ResourceStrings.GetString(13062))
        _dataObjectTypes.Add(ResourceStrings.GetString(13106))
        _dataObjectTypes.Add(ResourceStrings.GetString(13150))
        _dataObjectTypes.Add(ResourceStrings.GetString(13194))
        _dataObjectTypes.Add(ResourceStrings.GetString(13246))
        _dataObjectTypes.Add(ResourceStrings.GetString(13302))
        _dataObjectTypes.Add(ResourceStrings.GetString(13350))
        _dataObjectTypes.Add(ResourceStrings.GetString(13396))
        _dataObjectTypes.Add(ResourceStrings.GetString(13446))
        _dataObjectTypes.Add(ResourceStrings.GetString(13472))
        _dataObjectTypes.Add(ResourceStrings.GetString(13510))
        _dataObjectTypes.Add(ResourceStrings.GetString(13548))
        _dataObjectTypes.Add(ResourceStrings.GetString(13578))
        _dataObjectTypes.Add(ResourceStrings.GetString(13608))
        _dataObjectTypes.Add(ResourceStrings.GetString(13660))
        _dataObjectTypes.Add(ResourceStrings.GetString(13706))
        _dataObjectTypes.Add(ResourceStrings.GetString(13770))
        _dataObjectTypes.Add(ResourceStrings.GetString(13816))
        _dataObjectTypes.Add(ResourceStrings.GetString(13888))
        _dataObjectTypes.Add(ResourceStrings.GetString(13926))
        _dataObjectTypes.Add(ResourceStrings.GetString(13946))
        _dataObjectTypes.Add(ResourceStrings.GetString(13980))
        _dataObjectTypes.Add(ResourceStrings.GetString(14014))
        _dataObjectTypes.Add(ResourceStrings.GetString(14034))
        _dataObjectTypes.Add(ResourceStrings.GetString(14066))
        _dataObjectTypes.Add(ResourceStrings.GetString(14094))
        _dataObjectTypes.Add(ResourceStrings.GetString(14114))
        _dataObjectTypes.Add(ResourceStrings.GetString(14144))
        _dataObjectTypes.Add(ResourceStrings.GetString(14188))
        _dataObjectTypes.Add(ResourceStrings.GetString(14226))
        _dataObjectTypes.Add(ResourceStrings.GetString(14250))
        _dataObjectTypes.Add(ResourceStrings.GetString(14288))
        _dataObjectTypes.Add(ResourceStrings.GetString(14326))
        _dataObjectTypes.Add(ResourceStrings.GetString(14370))
        _dataObjectTypes.Add(ResourceStrings.GetString(14404))
        _dataObjectTypes.Add(ResourceStrings.GetString(14444))
        _dataObjectTypes.Add(ResourceStrings.GetString(14490))
        _dataObjectTypes.Add(ResourceStrings.GetString(14558))
        _dataObjectTypes.Add(ResourceStrings.GetString(14618))
        _dataObjectTypes.Add(ResourceStrings.GetString(14636))
        _dataObjectTypes.Add(ResourceStrings.GetString(14678))
        _dataObjectTypes.Add(ResourceStrings.GetString(14702))
        _dataObjectTypes.Add(ResourceStrings.GetString(14724))
        _dataObjectTypes.Add(ResourceStrings.GetString(14748))
        _dataObjectTypes.Add(ResourceStrings.GetString(14780))
        _dataObjectTypes.Add(ResourceStrings.GetString(14804))
        _dataObjectTypes.Add(ResourceStrings.GetString(14828))
        _dataObjectTypes.Add(ResourceStrings.GetString(14852))
        _dataObjectTypes.Add(ResourceStrings.GetString(14892))
        _dataObjectTypes.Add(ResourceStrings.GetString(14934))
        _dataObjectTypes.Add(ResourceStrings.GetString(14980))
        _dataObjectTypes.Add(ResourceStrings.GetString(15018))
        _dataObjectTypes.Add(ResourceStrings.GetString(15072))
        _dataObjectTypes.Add(ResourceStrings.GetString(15132))
        _dataObjectTypes.Add(ResourceStrings.GetString(15150))
        _dataObjectTypes.Add(ResourceStrings.GetString(15188))
        _dataObjectTypes.Add(ResourceStrings.GetString(15260))
        _dataObjectTypes.Add(ResourceStrings.GetString(15316))
        _dataObjectTypes.Add(ResourceStrings.GetString(15362))
        _dataObjectTypes.Add(ResourceStrings.GetString(15404))
        _dataObjectTypes.Add(ResourceStrings.GetString(15442))
        _dataObjectTypes.Add(ResourceStrings.GetString(15492))
        _dataObjectTypes.Add(ResourceStrings.GetString(15534))
        _dataObjectTypes.Add(ResourceStrings.GetString(15560))
        _dataObjectTypes.Add(ResourceStrings.GetString(15610))
        _dataObjectTypes.Add(ResourceStrings.GetString(15642))
        _dataObjectTypes.Add(ResourceStrings.GetString(15674))
        _dataObjectTypes.Add(ResourceStrings.GetString(15722))
        _dataObjectTypes.Add(ResourceStrings.GetString(15792))
        _dataObjectTypes.Add(ResourceStrings.GetString(15856))
        _dataObjectTypes.Add(ResourceStrings.GetString(15918))
        _dataObjectTypes.Add(ResourceStrings.GetString(15964))
        _dataObjectTypes.Add(ResourceStrings.GetString(16004))
        _dataObjectTypes.Add(ResourceStrings.GetString(16054))
        _dataObjectTypes.Add(ResourceStrings.GetString(16094))
        _dataObjectTypes.Add(ResourceStrings.GetString(16146))
        _dataObjectTypes.Add(ResourceStrings.GetString(16188))
        _dataObjectTypes.Add(ResourceStrings.GetString(16244))
        _dataObjectTypes.Add(ResourceStrings.GetString(16294))
        _dataObjectTypes.Add(ResourceStrings.GetString(16348))
        _dataObjectTypes.Add(ResourceStrings.GetString(16394))
        _dataObjectTypes.Add(ResourceStrings.GetString(16458))
        _dataObjectTypes.Add(ResourceStrings.GetString(16492))
        _dataObjectTypes.Add(ResourceStrings.GetString(16550))
        _dataObjectTypes.Add(ResourceStrings.GetString(16596))
        _dataObjectTypes.Add(ResourceStrings.GetString(16648))
        _dataObjectTypes.Add(ResourceStrings.GetString(16700))
        _dataObjectTypes.Add(ResourceStrings.GetString(16732))
        _dataObjectTypes.Add(ResourceStrings.GetString(16794))
        _dataObjectTypes.Add(ResourceStrings.GetString(16836))
        _dataObjectTypes.Add(ResourceStrings.GetString(16870))
        _dataObjectTypes.Add(ResourceStrings.GetString(16900))
        _dataObjectTypes.Add(ResourceStrings.GetString(16936))
        _dataObjectTypes.Add(ResourceStrings.GetString(16968))
        _dataObjectTypes.Add(ResourceStrings.GetString(17004))
        _dataObjectTypes.Add(ResourceStrings.GetString(17034))
        _dataObjectTypes.Add(ResourceStrings.GetString(17072))
        _dataObjectTypes.Add(ResourceStrings.GetString(17140))
        _dataObjectTypes.Add(ResourceStrings.GetString(17178))
        _dataObjectTypes.Add(ResourceStrings.GetString(17232))
        _dataObjectTypes.Add(ResourceStrings.GetString(17282))
      End If

      ' Linear, case-insensitive search; Nothing or an unlisted name returns False.
      For Each dataObjectTypeName As String In _dataObjectTypes
        If dataObjectTypeName.Equals(name, StringComparison.OrdinalIgnoreCase) Then
          Return True
        End If
      Next
      Return False

    End Function

    ''' <summary>
    ''' Adds the identity source and its property sets to the exports worksheet once.
    ''' </summary>
    Private Sub EnsureIdentitySource(ByRef identitySourceAdded As Boolean, ByVal ws As Worksheet, ByRef rowIndexIS As Integer, ByRef rowIndexCIP As Integer, ByRef rowIndexCE As Integer)
      ' The flag is a local of WriteWorkbook passed by reference, so the first caller in a run
      ' writes the rows and every later call returns at once.
      If identitySourceAdded Then
        Return
      End If
      identitySourceAdded = True
      ' Writes the identity source, then three property-set identity rows, one per property name
      ' later used for columns and derived attributes.
      TemplateExporter.WriteIdentitySourceRows(New TemplateItem.AddIdentitySourceToCube(ResourceStrings.GetString(17312), ResourceStrings.GetString(17344), ResourceStrings.GetString(17412), Nothing, Nothing), ws, rowIndexIS, rowIndexCIP, rowIndexCE)
      ' The set name wraps the uppercased property name in a fixed prefix and suffix.
      TemplateExporter.WritePropertySetIdentityRows(New TemplateItem.AddPropertySetIdentityToCube(ResourceStrings.GetString(17312), ResourceStrings.GetString(17440) & ResourceStrings.GetString(9296).ToUpper() & ResourceStrings.GetString(17492), ResourceStrings.GetString(9296), ResourceStrings.GetString(17510), String.Empty, ResourceStrings.GetString(17710), ResourceStrings.GetString(9296), ResourceStrings.GetString(10494)), ws, rowIndexCIP, rowIndexCE)
      TemplateExporter.WritePropertySetIdentityRows(New TemplateItem.AddPropertySetIdentityToCube(ResourceStrings.GetString(17312), ResourceStrings.GetString(17440) & ResourceStrings.GetString(9704).ToUpper() & ResourceStrings.GetString(17492), ResourceStrings.GetString(9704), ResourceStrings.GetString(17742), String.Empty, ResourceStrings.GetString(17710), ResourceStrings.GetString(9704), ResourceStrings.GetString(10494)), ws, rowIndexCIP, rowIndexCE)
      TemplateExporter.WritePropertySetIdentityRows(New TemplateItem.AddPropertySetIdentityToCube(ResourceStrings.GetString(17312), ResourceStrings.GetString(17440) & ResourceStrings.GetString(9788).ToUpper() & ResourceStrings.GetString(17492), ResourceStrings.GetString(9788), ResourceStrings.GetString(17832), String.Empty, ResourceStrings.GetString(17710), ResourceStrings.GetString(9788), ResourceStrings.GetString(10494)), ws, rowIndexCIP, rowIndexCE)
    End Sub

    ''' <summary>
    ''' Adds the columns of an object type once.
    ''' </summary>
    Private Sub AddObjectTypeColumns(ByVal dataObjectType As String, ByVal existingCommodities As HashSet(Of String), ByVal writeColumnViews As Boolean,
                                     ByVal ws_ConceptTemplates As Worksheet, ByVal ws_IdentifiedResources As Worksheet,
                                     ByRef rowIndexIR As Integer, ByRef rowIndexEM As Integer, ByRef rowIndexPR As Integer)
      ' Once per type: a key-value row, an optional column view and three copy-cell rows, all on
      ' the counters passed by reference.
      If Not existingCommodities.Contains(dataObjectType) Then
        existingCommodities.Add(dataObjectType)
        TemplateExporter.WriteKeyValueRow(dataObjectType, ResourceStrings.GetString(9296), ResourceStrings.GetString(10684), ResourceStrings.GetString(9948), String.Empty, ws_ConceptTemplates, rowIndexIR, rowIndexEM)
        If writeColumnViews Then
          TemplateExporter.WriteIncludeExcludeColumns(New TemplateItem.IncludeExcludeColumnView(dataObjectType, ResourceStrings.GetString(9296), ResourceStrings.GetString(9512)), ws_IdentifiedResources, rowIndexPR)
        End If
        ' The three copy-cell rows differ only in their source and in the values of the last three
        ' arguments.
        TemplateExporter.WriteCopyCellValues(New TemplateItem.CopyCellValues(dataObjectType, ResourceStrings.GetString(17944), ResourceStrings.GetString(9296), ResourceStrings.GetString(9512), ResourceStrings.GetString(9512), String.Empty), ws_ConceptTemplates, False, rowIndexEM)
        TemplateExporter.WriteCopyCellValues(New TemplateItem.CopyCellValues(dataObjectType, ResourceStrings.GetString(17970), ResourceStrings.GetString(9296), ResourceStrings.GetString(8116), ResourceStrings.GetString(8116), ResourceStrings.GetString(18004)), ws_ConceptTemplates, False, rowIndexEM)
        TemplateExporter.WriteCopyCellValues(New TemplateItem.CopyCellValues(dataObjectType, ResourceStrings.GetString(18072), ResourceStrings.GetString(9296), ResourceStrings.GetString(8116), ResourceStrings.GetString(8116), ResourceStrings.GetString(18004)), ws_ConceptTemplates, False, rowIndexEM)
      End If
    End Sub

    ''' <summary>
    ''' Adds the columns of a derived attribute of an object type once.
    ''' </summary>
    Private Sub AddDerivedAttributeColumns(ByVal attributeName As String, ByVal sourceName As String, ByVal dataObjectType As String,
                                           ByVal existingAttributes As HashSet(Of String), ByVal writeColumnViews As Boolean,
                                           ByVal ws_ConceptTemplates As Worksheet, ByVal ws_IdentifiedResources As Worksheet,
                                           ByRef rowIndexIR As Integer, ByRef rowIndexEM As Integer, ByRef rowIndexPR As Integer)
      ' Keyed by source, separator and type, so the same derived attribute is written once per
      ' object type.
      If Not existingAttributes.Contains(sourceName & ResourceStrings.GetString(18120) & dataObjectType) Then
        existingAttributes.Add(sourceName & ResourceStrings.GetString(18120) & dataObjectType)
        ' The column name wraps the attribute name in fixed text; the key-value row, the column
        ' view and the copy-cell row all use it.
        Dim attributeColumn As String = ResourceStrings.GetString(18126) & attributeName & ResourceStrings.GetString(18142)
        TemplateExporter.WriteKeyValueRow(dataObjectType, attributeColumn, ResourceStrings.GetString(10684), ResourceStrings.GetString(9948), String.Empty, ws_ConceptTemplates, rowIndexIR, rowIndexEM)
        If writeColumnViews Then
          TemplateExporter.WriteIncludeExcludeColumns(New TemplateItem.IncludeExcludeColumnView(dataObjectType, attributeColumn, ResourceStrings.GetString(9512)), ws_IdentifiedResources, rowIndexPR)
        End If
        ' Copies values from the named source into the attribute column, with no extra options.
        TemplateExporter.WriteCopyCellValues(New TemplateItem.CopyCellValues(dataObjectType, ResourceStrings.GetString(18148) & sourceName & ResourceStrings.GetString(18166), attributeColumn, String.Empty, String.Empty, String.Empty), ws_ConceptTemplates, False, rowIndexEM)
      End If
    End Sub

  End Class

End Namespace
