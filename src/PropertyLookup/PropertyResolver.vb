' Parses one source text into a scope, a property name, an optional fallback value and several
' flags, then uses them to give an output name, value type and unit symbol. The constructor tries
' four regex-based parsers in a fixed order, and the first to succeed decides the fields. Each
' parser matches against the stored text through ApplyRegEx. ResolveName, GetValueType and
' GetUnitSymbol then read a shared lookup dictionary keyed by scope and property name. ResolveName
' can also search the model's tables for a column source key.
Imports Belritro.Simplebim.Developer.Core.DataCube.DataModel
Imports Belritro.Simplebim.Developer.Core.DataCube.Identification
Imports System.Text.RegularExpressions

Namespace PropertyLookup
''' <summary>
''' After construction, only the PropertyName setter and SetOverrideName change fields; every other
''' field is written only by the parsers the constructor calls.
''' </summary>
Friend Class PropertyResolver

    ''' <summary>
    ''' Raw source text; every ApplyRegEx pattern is matched against it, and GetSourceText returns
    ''' it unchanged.
    ''' </summary>
    Dim _name As String
    Dim _scope As String
    Dim _propertyName As String
    ''' <summary>
    ''' Returned by GetFallback and set only in SetAttributeModel, so IsProposed can be True only
    ''' for texts that parser matched.
    ''' </summary>
    Dim _requiredValue As String
    Dim _isFiltered As Boolean
    ''' <summary>
    ''' Chooses the upper-cased formatting branch in ResolveName when the lookup has no entry.
    ''' </summary>
    Dim _isDerived As Boolean
    Dim _isStrict As Boolean
    ''' <summary>
    ''' When the lookup has no entry and the text is not derived, ResolveName returns PropertyName
    ''' unchanged.
    ''' </summary>
    Dim _isDirectName As Boolean
    ''' <summary>
    ''' Holds the caller's list instance itself, so GetPropertySetPrefixes exposes that same list.
    ''' </summary>
    Dim _propertySetPrefixes As List(Of String)
    Dim _quantitySetPrefixes As List(Of String)
    ''' <summary>
    ''' Takes precedence over every other source of the name in ResolveName.
    ''' </summary>
    Dim _overrideName As String

#Region " Properties "

    Friend Function GetSourceText() As String
        Return _name
    End Function

    Friend Function GetIsFiltered() As Boolean
        Return _isFiltered
    End Function

    Friend Function GetIsStrict() As Boolean
        Return _isStrict
    End Function

    Friend Function GetIsDerived() As Boolean
        Return _isDerived
    End Function

    ''' <summary>
    ''' The parameterless constructor leaves the prefix lists as Nothing; the HasScope guard returns
    ''' before the loop because _scope is also Nothing then.
    ''' </summary>
    Friend Function HasPropertySetPrefix() As Boolean
        If Not HasScope() Then
            Return False
        End If

        ' The first prefix that starts the scope ends the loop; an empty list gives False.
        For Each prefix In _propertySetPrefixes
            If GetScope().StartsWith(prefix, StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' This uses the same guard as HasPropertySetPrefix; matching is case-insensitive and only
    ''' the start of the scope is compared.
    ''' </summary>
    Friend Function HasQuantitySetPrefix() As Boolean
        If Not HasScope() Then
            Return False
        End If

        For Each prefix In _quantitySetPrefixes
            If GetScope().StartsWith(prefix, StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
        Next

        Return False
    End Function

    Friend Function HasScope() As Boolean
        Return Not String.IsNullOrWhiteSpace(_scope)
    End Function

    ''' <summary>
    ''' Both parts must be non-blank; a scope alone is not enough.
    ''' </summary>
    Friend Function IsProposed() As Boolean
        Return Not String.IsNullOrWhiteSpace(PropertyName) AndAlso Not String.IsNullOrWhiteSpace(GetFallback())
    End Function

    Friend Function GetScope() As String
        Return _scope
    End Function

    Friend Property PropertyName As String
        Get
            Return _propertyName
        End Get
        Set(value As String)
            _propertyName = value
        End Set
    End Property

    Public Function GetPropertySetPrefixes() As List(Of String)
        Return _propertySetPrefixes
    End Function

    Friend Function GetFallback() As String
        Return _requiredValue
    End Function

    ''' <summary>
    ''' Precedence is override name, then lookup Item1, then one of three fallbacks chosen by the
    ''' derived and direct-name flags. For example, with an override set, the lookup and model are
    ''' never read.
    ''' </summary>
    Friend Function ResolveName(lookup As Dictionary(Of String, Tuple(Of String, String, String)), model As Model) As String
        Dim result As String
        Dim key As String
        Dim entry As Tuple(Of String, String, String) = Nothing
        Dim suffix As String
        Dim sourceKey As String = Nothing

        If Not String.IsNullOrEmpty(GetOverrideName()) Then
            result = GetOverrideName()
        Else
            key = String.Format("", _scope, _propertyName)
            ' Item1 holds the resolved name; GetValueType reads Item2 and GetUnitSymbol reads
            ' Item3 from the same entry.
            If lookup.TryGetValue(key, entry) Then
                result = entry.Item1
            ElseIf Not GetIsDerived() Then
                If _isDirectName Then
                    result = PropertyName
                ElseIf TryGetColumnSourceKey(GetScope(), PropertyName, model, sourceKey) Then
                    result = sourceKey
                Else
                    result = String.Format("", GetScope(), PropertyName)
                End If
            Else
                ' The tests run in order and the first hit picks the suffix, so reordering them
                ' changes the result for names that satisfy more than one test.
                If PropertyName.Contains("") Then
                    suffix = ""
                ElseIf PropertyName.Contains("") Then
                    suffix = ""
                ElseIf PropertyName.Contains("") Then
                    suffix = ""
                ElseIf PropertyName.Contains("") Then
                    suffix = ""
                ElseIf PropertyName.Contains("") Then
                    suffix = ""
                ElseIf PropertyName.Contains("") Then
                    suffix = ""
                Else
                    suffix = ""
                End If
                result = String.Format("", GetScope(), PropertyName, suffix).ToUpper()
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' The storey-name case returns a fixed result without reading the lookup; a missing key gives
    ''' String.Empty rather than Nothing.
    ''' </summary>
    Friend Function GetValueType(lookup As Dictionary(Of String, Tuple(Of String, String, String))) As String
        Dim result As String
        Dim key As String
        Dim entry As Tuple(Of String, String, String) = Nothing

        If _propertyName = "IfcBuildingStorey.Name" OrElse _propertyName = "" Then
            result = ""
        Else
            key = String.Format("", _scope, _propertyName)
            If lookup.TryGetValue(key, entry) Then
                result = entry.Item2
            Else
                result = String.Empty
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' This is the Item3 counterpart of GetValueType, with the same storey-name and
    ''' missing-key handling.
    ''' </summary>
    Friend Function GetUnitSymbol(lookup As Dictionary(Of String, Tuple(Of String, String, String))) As String
        Dim result As String
        Dim key As String
        Dim entry As Tuple(Of String, String, String) = Nothing

        If _propertyName = "IfcBuildingStorey.Name" OrElse _propertyName = "" Then
            result = ""
        Else
            key = String.Format("", _scope, _propertyName)
            If lookup.TryGetValue(key, entry) Then
                result = entry.Item3
            Else
                result = String.Empty
            End If
        End If

        Return result
    End Function

    Friend Function GetOverrideName() As String
        Return _overrideName
    End Function

    Friend Sub SetOverrideName(value As String)
        _overrideName = value
    End Sub

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Leaves scope, prefix lists and property name as Nothing, so HasScope and IsProposed both
    ''' return False.
    ''' </summary>
    Friend Sub New()
        _name = String.Empty
    End Sub

    Friend Sub New(sourceText As String,
            scope As String,
            proposedAttributes As Dictionary(Of String, String),
            propertySetPrefixes As List(Of String),
            quantitySetPrefixes As List(Of String))
        _name = sourceText
        _scope = scope
        _propertySetPrefixes = propertySetPrefixes
        _quantitySetPrefixes = quantitySetPrefixes

        ' AndAlso stops at the first parser that returns True; SetPropertyModel runs only if all
        ' three fail, and its result is ignored. A failed parser may already have changed fields
        ' that a later parser then sees or overwrites.
        If Not SetPrimaryModel() AndAlso Not SetSecondaryModel() AndAlso Not SetAttributeModel(proposedAttributes) Then
            SetPropertyModel(proposedAttributes)
        End If

    End Sub

    Private Function SetAttributeModel(proposedAttributes As Dictionary(Of String, String)) As Boolean
        Dim propValue As String = Nothing

        ' The pattern has one capture group, so propValue receives the literal matched text.
        ' Because Regex.Match is case-sensitive by default, only the upper-case form matches.
        If ApplyRegEx("(ENTITYREFERENCE)", propValue) Then
            _propertyName = propValue

            ' Keys are compared exactly, case-sensitively, and the first equal key replaces the
            ' name.
            For Each entr In proposedAttributes
                If entr.Key = _propertyName Then
                    _propertyName = entr.Value
                    Exit For
                End If
            Next

            ' propValue still holds the raw matched reference, not the name mapped from
            ' proposedAttributes, so the required value is read from the parentheses after the raw
            ' text.
            If ApplyRegEx(propValue & "\((\S+)\)", _requiredValue) Then
                ' If this second match fails, _propertyName keeps the mapped value, yet the method
                ' returns False and SetPropertyModel still runs.
                _isDerived = False
                _isStrict = False
                Return True
            End If
        End If

        Return False
    End Function

    Private Function SetPropertyModel(proposedAttributes As Dictionary(Of String, String)) As Boolean
        Dim propValue As String = Nothing

        If _name.IndexOf("", 0, StringComparison.CurrentCultureIgnoreCase) > -1 Then
            _propertyName = ""
            _isDerived = False
            _isFiltered = True
            _isDirectName = True

            Return True

        ElseIf _name.IndexOf("ENTITYREFERENCE", 0, StringComparison.CurrentCultureIgnoreCase) > -1 Then

            ' For example, "Attribute(Name)" captures "Name", which is turned into the storey-name
            ' override. Any other capture stays in _propertyName with its flags unchanged.
            If ApplyRegEx("Attribute\((\S+)\)", _propertyName) Then
                If _propertyName.Equals("Name", StringComparison.CurrentCultureIgnoreCase) Then

                    _propertyName = "IfcBuildingStorey.Name"
                    _overrideName = "IfcBuildingStorey.Name"
                    _isDerived = True
                    _isDirectName = True
                End If

            ElseIf ApplyRegEx("Name{0,}\({0,}Property\Set.([\S]+\.[\S]+)\)", propValue) AndAlso propValue.Equals("") Then

                _propertyName = ""
                _overrideName = ""
                _isDerived = True
                _isDirectName = True

            End If

        ElseIf ApplyRegEx("(\S+\.[\S]+)", _propertyName) Then

            For Each entr In proposedAttributes
                If entr.Key = _propertyName Then
                    _propertyName = entr.Value
                    Exit For
                End If
            Next

            _isDerived = False
            _isFiltered = True

            Return True

        End If

        Return False
    End Function

    Private Function SetPrimaryModel() As Boolean
        Dim prefixes As String() = New String() {"", ""}
        Dim suffixes As String() = New String() {"", ""}
        Return SetPrefixModel(prefixes, suffixes, False)
    End Function

    ''' <summary>
    ''' Same as SetPrimaryModel except that strict is True, so a match makes GetIsStrict return
    ''' True.
    ''' </summary>
    Private Function SetSecondaryModel() As Boolean
        Dim prefixes As String() = New String() {"", ""}
        Dim suffixes As String() = New String() {"", ""}
        Return SetPrefixModel(prefixes, suffixes, True)
    End Function

    ''' <summary>
    ''' Prefixes are tried in order. A matching prefix overwrites _scope with the captured
    ''' text and sets _isDerived and _isStrict even when no suffix matches, so a False result can
    ''' still leave the scope and flags changed.
    ''' </summary>
    Private Function SetPrefixModel(prefixes As String(), suffixes As String(), strict As Boolean) As Boolean

        For Each prefix In prefixes
            ' The prefix is joined into the pattern as raw regex text, so any metacharacters in it
            ' act as syntax. For "X(Wall)" with prefix "X", _scope becomes "Wall".
            If ApplyRegEx(prefix & "\((\S+)\)", _scope) Then
                _isDerived = Not _scope.StartsWith("", StringComparison.OrdinalIgnoreCase)
                _isStrict = strict

                For Each suffix In suffixes
                    If ApplyRegEx(suffix & "\((\S+)\)", _propertyName) Then
                        _isFiltered = _name.Contains("")
                        Return True
                    End If
                Next
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' The first table with an identity named tableName wins, then the first column identity named
    ''' columnName, both compared case-insensitively. It returns False both when no table matches
    ''' and when no column matches.
    ''' </summary>
    Private Function TryGetColumnSourceKey(ByVal tableName As String,
                                           ByVal columnName As String,
                                           ByVal model As Model,
                                           ByRef sourceKey As String) As Boolean

        Dim foundTable As Table = Nothing

        ' Stops at the first table that has any identity with the given name; later tables are not
        ' checked.
        For Each dcTable In model.Tables 'search for the Table. Type = tableName'
            For Each identity In dcTable.Identities
                If identity.Name.Equals(tableName, StringComparison.OrdinalIgnoreCase) Then
                    foundTable = dcTable
                    Exit For
                End If
            Next

            If foundTable IsNot Nothing Then
                Exit For
            End If
        Next

        If foundTable IsNot Nothing Then
            ' Columns and their identities are scanned in order, so when several columns match,
            ' the first one's SourceKey is returned.
            For Each col In foundTable.Columns
                For Each columnIdentity In col.Identities
                    If columnIdentity.Name.Equals(columnName, StringComparison.OrdinalIgnoreCase) Then
                        'Actually: More then one possibility to attach the Value of a Property Set to the Class... 
                        'changing semantic....  we do not care now.

                        sourceKey = columnIdentity.SourceKey
                        Return True
                    End If
                Next
            Next
        Else
            Return False
        End If

        Return False
    End Function

    ''' <summary>
    ''' The pattern is always matched against _name, never against value. Groups.Count includes
    ''' group 0, so a pattern with no capture group yields the whole match and one group yields
    ''' group 1. With two or more groups the method returns False and leaves value unchanged.
    ''' </summary>
    Private Function ApplyRegEx(pattern As String, ByRef value As String) As Boolean

        ' Default options apply: case-sensitive and only the first match in _name.
        Dim match As Match = Regex.Match(_name, pattern)

        If match.Success Then
            If match.Groups.Count = 1 Then
                ' Trim strips the surrounding whitespace that a pattern without a capture group
                ' could take in.
                value = match.Value.Trim
                Return True
            ElseIf match.Groups.Count = 2 Then
                value = match.Groups(1).Value.Trim
                Return True
            End If
        End If

        Return False
    End Function

#End Region

End Class
End Namespace
