' Exposes a module configuration, inherited from configBase, as typed Friend properties. The
' constructor registers five keys and then calls ResolveDefaults. Three Boolean properties each
' map to one key through IsOn and SetOnOff. The two string keys each back a pair of properties,
' one as raw text and one as a comma-joined list. Both members of a pair share stored state, so
' writing one changes what the other reads, and clearing either one removes the key.
Imports Belritro.Simplebim.Developer.Core.Libraries.DC

Namespace SimplebimConfiguration
Class SimplebimConfig : Inherits configBase

  Friend Sub New()

    ' Event settings

    Configuration.Add("mvdXml.config.events", "Setting how to handle events of the mvdXML package.")
    Call Configuration.Add("mvdXml.import.mappings.fromentry", "Setting how to handle events of the mvdXML package.")
    Call Configuration.Add("mvdXml.update.attributes.set", "Setting how to handle events of the mvdXML package.")

    Call Configuration.Add("mvdXml.server.url", "Setting the server url")
    Call Configuration.Add("mvdXml.import.folder", "Setting the local folder for imports for HTTP usage")

    ' Called only after the five Add calls above, so those keys are already in Configuration when
    ' it runs.
    MyBase.ResolveDefaults()
  End Sub

  ''' <summary>
  ''' Backs the "Add missing templated properties" box: write identity sources and property sets.
  ''' </summary>
  Friend Property AddMissingProperties As Boolean
    Get
      Return Me.IsOn("mvdXml.config.events")
    End Get
    Set(value As Boolean)
      Me.SetOnOff("mvdXml.config.events", value)
    End Set
  End Property

  ''' <summary>
  ''' Reads and writes its on/off state under the "mvdXml.import.mappings.fromentry" key;
  ''' ValidateSchema below does the same with "mvdXml.update.attributes.set".
  ''' </summary>
  Friend Property TrimProperties As Boolean
    Get
      Return Me.IsOn("mvdXml.import.mappings.fromentry")
    End Get
    Set(value As Boolean)
      Me.SetOnOff("mvdXml.import.mappings.fromentry", value)
    End Set
  End Property

  Friend Property ValidateSchema As Boolean
    Get
      Return Me.IsOn("mvdXml.update.attributes.set")
    End Get
    Set(value As Boolean)
      Me.SetOnOff("mvdXml.update.attributes.set", value)
    End Set
  End Property

#Region "Property set prefix"

  ''' <summary>
  ''' PropertySetPrefix and PropertySetPrefixes read and write the same key, one as raw text and
  ''' the other as a comma-split list. A missing key reads as an empty string.
  ''' </summary>
  Friend Property PropertySetPrefix As String
    Get
      Dim onConfig As String = Nothing
      If Configuration.TryGetValue("mvdXml.server.url", onConfig) Then
        Return onConfig
      Else
        Return String.Empty
      End If
    End Get
    Set(value As String)
      ' An empty or Nothing value removes the key instead of storing it, so the getters then
      ' report an empty string or an empty list.
      If String.IsNullOrEmpty(value) Then
        Configuration.Remove("mvdXml.server.url")
      Else
        Configuration.Add("mvdXml.server.url", value)
      End If
    End Set
  End Property

  Friend Property PropertySetPrefixes As List(Of String)
    Get
      Dim strValues As String = Nothing

      If Not Me.Configuration.TryGetValue("mvdXml.server.url", strValues) Then
        Return New List(Of String)
      Else
        ' Split keeps empty pieces and does not trim them, so a stored "A,,B" reads back as three
        ' items with an empty middle one.
        Return New List(Of String)(strValues.Split(","c))
      End If
    End Get
    Set(keys As List(Of String))
      If keys Is Nothing OrElse keys.Count = 0 Then
        Configuration.Remove("mvdXml.server.url")
      Else
        Dim strValue As String = String.Empty
        For Each tmp In keys
          ' The comma check looks at the text built so far, so a blank first entry adds no
          ' separator: {" ", "B"} stores "B", while {" A ", "B"} stores "A,B".
          If Not String.IsNullOrEmpty(strValue) Then
            strValue += "," 'Use this as splitter chars
          End If
          strValue += tmp.Trim
        Next
        Me.Configuration.Add("mvdXml.server.url", strValue)
      End If
    End Set
  End Property

#End Region

#Region "Quantity set prefix"

  ''' <summary>
  ''' Same pattern as the property set prefix, here for the quantity set prefix.
  ''' </summary>
  Friend Property QuantitySetPrefix As String
    Get
      Dim value As String = Nothing

      If Not Configuration.TryGetValue("mvdXml.import.folder", value) Then
        Return String.Empty
      Else
        Return value
      End If
    End Get
    Set(value As String)
      If String.IsNullOrEmpty(value) Then
        Configuration.Remove("mvdXml.import.folder") : Return
      Else
        Configuration.Add("mvdXml.import.folder", value) : Return
      End If
    End Set
  End Property

  ''' <summary>
  ''' Follows the same join and split rules as PropertySetPrefixes, but on the
  ''' "mvdXml.import.folder" key it shares with QuantitySetPrefix.
  ''' </summary>
  Friend Property QuantitySetPrefixes As List(Of String)
    Get
      Dim strValues As String = Nothing

      If Not Me.Configuration.TryGetValue("mvdXml.import.folder", strValues) Then
        Return New List(Of String)
      Else
        Return New List(Of String)(strValues.Split(","c))
      End If
    End Get
    Set(keys As List(Of String))
      If keys Is Nothing OrElse keys.Count = 0 Then
        Configuration.Remove("mvdXml.import.folder")
      Else
        Dim strValue As String = String.Empty
        For Each tmp In keys
          If Not String.IsNullOrEmpty(strValue) Then
            strValue += "," 'Use this as splitter chars
          End If
          strValue += tmp.Trim
        Next
        Me.Configuration.Add("mvdXml.import.folder", strValue)
      End If
    End Set
  End Property

#End Region

End Class
End Namespace
