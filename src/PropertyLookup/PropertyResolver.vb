Imports Belritro.Simplebim.Developer.Core.DataCube.DataModel
Imports Belritro.Simplebim.Developer.Core.DataCube.Identification
Imports System.Text.RegularExpressions

Namespace PropertyLookup
Friend Class PropertyResolver

    Dim _name As String
    Dim _parentClass As String
    Dim _propertyName As String
    Dim _requiredValue As String
    Dim _isFiltered As Boolean
    Dim _isDerived As Boolean
    Dim _isStrict As Boolean
    Dim _isDirectName As Boolean
    Dim _parentTypes As List(Of String)
    Dim _parentPredefinedTypes As List(Of String)
    Dim _itemAttributeSource As String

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
    ''' before the loop because _parentClass is also Nothing then.
    ''' </summary>
    Friend Function HasIncludedPrefix() As Boolean
        If Not HasScope() Then
            Return False
        End If

        For Each prefix In _parentTypes
            If GetScope().StartsWith(prefix, StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' This uses the same guard as HasIncludedPrefix; matching is case-insensitive and only the
    ''' start of the scope is compared.
    ''' </summary>
    Friend Function HasExcludedPrefix() As Boolean
        If Not HasScope() Then
            Return False
        End If

        For Each prefix In _parentPredefinedTypes
            If GetScope().StartsWith(prefix, StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
        Next

        Return False
    End Function

    Friend Function HasScope() As Boolean
        Return Not String.IsNullOrWhiteSpace(_parentClass)
    End Function

    ''' <summary>
    ''' Both the property name and the required value must be non-blank; a rule with only one of
    ''' them has no fallback.
    ''' </summary>
    Friend Function IsProposed() As Boolean
        Return Not String.IsNullOrWhiteSpace(PropertyName) AndAlso Not String.IsNullOrWhiteSpace(GetFallback())
    End Function

    Friend Function GetScope() As String
        Return _parentClass
    End Function

    Friend Property PropertyName As String
        Get
            Return _propertyName
        End Get
        Set(value As String)
            _propertyName = value
        End Set
    End Property

    Public Function GetIncludedPrefixes() As List(Of String)
        Return _parentTypes
    End Function

    Friend Function GetFallback() As String
        Return _requiredValue
    End Function

    ''' <summary>
    ''' Precedence is the override name, then Item1 of the lookup entry, then, for non-derived
    ''' rules, the direct name, the model search, and finally a formatted fallback.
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
            key = String.Format("", _parentClass, _propertyName)
            If lookup.TryGetValue(key, entry) Then
                result = entry.Item1
            ElseIf Not GetIsDerived() Then
                If _isDirectName Then
                    result = PropertyName
                ElseIf CreateMVDXMLRuleChk(GetScope(), PropertyName, model, sourceKey) Then
                    result = sourceKey
                Else
                    result = String.Format("", GetScope(), PropertyName)
                End If
            Else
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
    ''' This uses the same key as ResolveName but returns Item2; a missing key gives String.Empty,
    ''' not Nothing.
    ''' </summary>
    Friend Function GetLookupSecondary(lookup As Dictionary(Of String, Tuple(Of String, String, String))) As String
        Dim result As String
        Dim key As String
        Dim entry As Tuple(Of String, String, String) = Nothing

        If _propertyName = "IfcBuildingStorey.Name" OrElse _propertyName = "" Then
            result = ""
        Else
            key = String.Format("", _parentClass, _propertyName)
            If lookup.TryGetValue(key, entry) Then
                result = entry.Item2
            Else
                result = String.Empty
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' This is the Item3 counterpart of GetLookupSecondary, with the same storey-name and
    ''' missing-key handling.
    ''' </summary>
    Friend Function GetLookupTertiary(lookup As Dictionary(Of String, Tuple(Of String, String, String))) As String
        Dim result As String
        Dim key As String
        Dim entry As Tuple(Of String, String, String) = Nothing

        If _propertyName = "IfcBuildingStorey.Name" OrElse _propertyName = "" Then
            result = ""
        Else
            key = String.Format("", _parentClass, _propertyName)
            If lookup.TryGetValue(key, entry) Then
                result = entry.Item3
            Else
                result = String.Empty
            End If
        End If

        Return result
    End Function

    Friend Function GetOverrideName() As String
        Return _itemAttributeSource
    End Function

    Friend Sub SetOverrideName(value As String)
        _itemAttributeSource = value
    End Sub

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Only _name is set here, so every flag stays False and every other field stays Nothing.
    ''' </summary>
    Friend Sub New()
        _name = String.Empty
    End Sub

    Friend Sub New(n As String,
            p As String,
            dic As Dictionary(Of String, String),
            pTypes As List(Of String),
            pPredTypes As List(Of String))
        _name = n
        _parentClass = p
        _parentTypes = pTypes
        _parentPredefinedTypes = pPredTypes

        ' The first setup that returns True wins, because AndAlso stops at it: primary, then
        ' secondary, then attribute. SetPropertyModel runs only when all three fail, and its
        ' result is ignored.
        If Not SetPrimaryModel() AndAlso Not SetSecondaryModel() AndAlso Not SetAttributeModel(dic) Then
            SetPropertyModel(dic)
        End If

    End Sub

    Private Function SetAttributeModel(dic As Dictionary(Of String, String)) As Boolean
        Dim propValue As String = Nothing

        If ApplyRegEx("(ENTITYREFERENCE)", propValue) Then
            _propertyName = propValue

            ' Key comparison is ordinal and case-sensitive; a name with no entry keeps the matched
            ' text.
            For Each entr In dic
                If entr.Key = _propertyName Then
                    _propertyName = entr.Value
                    Exit For
                End If
            Next

            ' propValue still holds the raw matched reference, not the name mapped from dic, so
            ' the required value is read from the parentheses after the raw text.
            If ApplyRegEx(propValue & "\((\S+)\)", _requiredValue) Then
                _isDerived = False
                _isStrict = False
                Return True
            End If
        End If

        Return False
    End Function

    Private Function SetPropertyModel(dic As Dictionary(Of String, String)) As Boolean
        Dim propValue As String = Nothing

        If _name.IndexOf("", 0, StringComparison.CurrentCultureIgnoreCase) > -1 Then
            _propertyName = ""
            _isDerived = False
            _isFiltered = True
            _isDirectName = True

            Return True

        ElseIf _name.IndexOf("ENTITYREFERENCE", 0, StringComparison.CurrentCultureIgnoreCase) > -1 Then

            ' Setting the override name makes ResolveName return it before any lookup or model
            ' search.
            If ApplyRegEx("Attribute\((\S+)\)", _propertyName) Then
                If _propertyName.Equals("Name", StringComparison.CurrentCultureIgnoreCase) Then

                    _propertyName = "IfcBuildingStorey.Name"
                    _itemAttributeSource = "IfcBuildingStorey.Name"
                    _isDerived = True
                    _isDirectName = True
                End If

            ElseIf ApplyRegEx("Name{0,}\({0,}Property\Set.([\S]+\.[\S]+)\)", propValue) AndAlso propValue.Equals("") Then

                _propertyName = ""
                _itemAttributeSource = ""
                _isDerived = True
                _isDirectName = True

            End If

        ElseIf ApplyRegEx("(\S+\.[\S]+)", _propertyName) Then

            For Each entr In dic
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

    Private Function SetSecondaryModel() As Boolean
        Dim prefixes As String() = New String() {"", ""}
        Dim suffixes As String() = New String() {"", ""}
        Return SetPrefixModel(prefixes, suffixes, True)
    End Function

    ''' <summary>
    ''' Prefixes are tried in order. A matching prefix overwrites _parentClass with the captured
    ''' text and sets _isDerived and _isStrict even when no suffix matches, so a False result can
    ''' still leave the scope and flags changed.
    ''' </summary>
    Private Function SetPrefixModel(prefixes As String(), suffixes As String(), strict As Boolean) As Boolean

        For Each prefix In prefixes
            If ApplyRegEx(prefix & "\((\S+)\)", _parentClass) Then
                _isDerived = Not _parentClass.StartsWith("", StringComparison.OrdinalIgnoreCase)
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
    ''' The first table with an identity named sNa wins, then the first column identity named sPv,
    ''' both compared case-insensitively. It returns False both when no table matches and when no
    ''' column matches.
    ''' </summary>
    Private Function CreateMVDXMLRuleChk(ByVal sNa As String,
                                         ByVal sPv As String,
                                         ByVal model As Model,
                                         ByRef ifcClss As String) As Boolean

        Dim fndItem As Table = Nothing

        For Each _t In model.Tables 'search for the Table. Type = sNa'
            For Each itm In _t.Identities
                If itm.Name.Equals(sNa, StringComparison.OrdinalIgnoreCase) Then
                    fndItem = _t
                    Exit For
                End If
            Next

            If fndItem IsNot Nothing Then
                Exit For
            End If
        Next

        If fndItem IsNot Nothing Then
            For Each col In fndItem.Columns
                For Each cI In col.Identities
                    If cI.Name.Equals(sPv, StringComparison.OrdinalIgnoreCase) Then
                        'Actually: More then one possibility to attach the Value of a Property Set to the Class... 
                        'changing semantic....  we do not care now.

                        ifcClss = cI.SourceKey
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
    ''' The pattern is always matched against _name, never against pv. Groups.Count includes group
    ''' 0, so a pattern with no capture group yields the whole match and one group yields group 1.
    ''' With two or more groups the method returns False and leaves pv unchanged.
    ''' </summary>
    Private Function ApplyRegEx(searchpattern As String, ByRef pv As String) As Boolean

        Dim match As Match = Regex.Match(_name, searchpattern)

        If match.Success Then
            If match.Groups.Count = 1 Then
                pv = match.Value.Trim
                Return True
            ElseIf match.Groups.Count = 2 Then
                pv = match.Groups(1).Value.Trim
                Return True
            End If
        End If

        Return False
    End Function

#End Region

End Class
End Namespace
