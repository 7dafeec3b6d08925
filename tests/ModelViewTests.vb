Imports System.Xml.Serialization
Imports Simplebim.mvdXML

Public Class ModelViewTests
    Inherits PaletteTest

    <Fact>
    Public Sub LoadingAFileListsItsModelViewsAndChoosesASingleViewAtOnce()
        LoadFile(DataFile("Views.xml"))
        Assert.True(Control.uceModelViews.Enabled)
        ' Each list item carries its ModelView in DataValue, so the names are read back from
        ' there. Assert.Equal compares the sequences in order, so the views must be listed in file
        ' order: "Handover" before "Maintenance".
        Assert.Equal({"Handover", "Maintenance"}, Enumerable.Range(0, Control.uceModelViews.Items.Count).Select(Function(i) DirectCast(Control.uceModelViews.Items(i).DataValue, ModelView).name))
        ' With two views and none chosen yet, the requirement box is expected to stay empty and
        ' disabled until a view is picked.
        Assert.Equal(0, Control.uceExchangeRequirements.Items.Count)
        Assert.False(Control.uceExchangeRequirements.Enabled)

        ' A second load replaces the first file's views. With only one view, the test expects the
        ' view and its only requirement to be chosen without user action, so Generate is enabled
        ' at once.
        LoadFile(DataFile("OneView.xml"))
        Assert.Equal(1, Control.uceModelViews.Items.Count)
        Assert.Equal("Clash check", DirectCast(Control.uceExchangeRequirements.SelectedItem.DataValue, ModelViewExchangeRequirement).name)
        Assert.True(Control.ucmdGenerate.Enabled)
    End Sub

    <Fact>
    Public Sub ChoosingAViewListsItsRequirementsAndChoosingOneEnablesGenerate()
        LoadFile(DataFile("Views.xml"))
        Control.uceModelViews.SelectedItem = Control.uceModelViews.Items(0)
        Assert.True(Control.uceExchangeRequirements.Enabled)
        Assert.Equal(2, Control.uceExchangeRequirements.Items.Count)
        ' Choosing a view is not enough; Generate stays off until a requirement is chosen.
        Assert.False(Control.ucmdGenerate.Enabled)

        Control.uceExchangeRequirements.SelectedItem = Control.uceExchangeRequirements.Items(1)
        Assert.True(Control.ucmdGenerate.Enabled)
        ' The Apply steps come after Generate, so choosing a requirement must not enable them.
        Assert.False(Control.ucmdApplyGroups.Enabled)

        ' Another view resets the steps below it: a single requirement is chosen at once.
        Control.uceModelViews.SelectedItem = Control.uceModelViews.Items(1)
        Assert.Equal(1, Control.uceExchangeRequirements.Items.Count)
        Assert.True(Control.ucmdGenerate.Enabled)
    End Sub

    <Fact>
    Public Sub AFileThatCannotBeReadShowsAnErrorAndResetsEverything()
        LoadFile(DataFile("OneView.xml"))
        ' A unique temp name keeps parallel or repeated runs from clashing; the Finally below
        ' removes the file even if the assertion fails.
        Dim broken As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xml")
        File.WriteAllText(broken, "<mvdXML>not an mvdXML 1.1 file")
        Try
            ' Two handlers are passed, one choosing the broken file and one closing the error
            ' message that follows. The click is expected to report 2.
            Assert.Equal(2, Click(Control.ucmdLoad, ChooseFile(broken), CloseIt))
        Finally
            File.Delete(broken)
        End Try
        ' OneView.xml was loaded first, so this checks that the failed load cleared the earlier
        ' parsed file instead of keeping it.
        Assert.Null(PrivateField(Of mvdXML)(Control, "_mvdXml"))
        Assert.Equal(0, Control.uceModelViews.Items.Count)
        Assert.False(Control.uceModelViews.Enabled)
        Assert.False(Control.uceExchangeRequirements.Enabled)
        Assert.False(Control.ucmdGenerate.Enabled)
    End Sub

    <Fact>
    Public Sub TheRuleMapKeepsFirstOccurrencesAndSkipsEmptyOrEqualNames()
        LoadFile(DataFile("Views.xml"))
        Dim map As Dictionary(Of String, Dictionary(Of String, String)) = PrivateField(Of Dictionary(Of String, Dictionary(Of String, String)))(Control, "_attributeRuleTemplateMap")
        ' Keys are compared in order. "t1" and "t2" each appear once, even if the file names a
        ' template more than once, because only the first occurrence is kept.
        Assert.Equal({"t1", "t2"}, map.Keys)
        Assert.Equal(New Dictionary(Of String, String) From {{"Props", "IsDefinedBy"}}, map("t1"))
        ' "t2" still gets an entry, but all of its name pairs were skipped, so its inner map is
        ' empty.
        Assert.Empty(map("t2"))
    End Sub

    <Fact>
    Public Sub TheTypesReadNestedTemplateRulesInDocumentOrder()
        Dim file As mvdXML
        Using reader As New StreamReader(DataFile("Views.xml"))
            ' The serializer is used directly, without the control, so this test checks only the
            ' generated mvdXML types.
            file = DirectCast(New XmlSerializer(GetType(mvdXML)).Deserialize(reader), mvdXML)
        End Using
        Dim root As ConceptRoot = file.Views(0).Roots.Single()
        Assert.Equal("IfcWall", root.applicableRootEntity)
        Assert.Equal("t1", root.Applicability.Template.ref)
        ' Items mixes single rules and nested TemplateRules groups in one Object array. Index 1 is
        ' a nested group, so it needs a second cast to reach its rule.
        Dim items As Object() = root.Applicability.TemplateRules.Items
        Assert.Equal("first", DirectCast(items(0), TemplateRulesTemplateRule).Parameters)
        Assert.Equal("nested", DirectCast(DirectCast(items(1), TemplateRules).Items.Single(), TemplateRulesTemplateRule).Parameters)
        Assert.Equal("last", DirectCast(items(2), TemplateRulesTemplateRule).Parameters)

        Dim concept As Concept = root.Concepts.Single()
        Assert.Equal("Wall properties", concept.name)
        ' Requirements keep file order: the first is mandatory and the second notrelevant.
        Assert.Equal(New RequirementsRequirementRequirement() {RequirementsRequirementRequirement.mandatory, RequirementsRequirementRequirement.notrelevant}, concept.Requirements.Select(Function(requirement) requirement.requirement).ToArray())
        Assert.Equal("e1", concept.Requirements(0).exchangeRequirement)
        Assert.Equal("concept", DirectCast(concept.TemplateRules.Items.Single(), TemplateRulesTemplateRule).Parameters)
    End Sub

End Class
