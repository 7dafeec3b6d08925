Imports Belritro.Simplebim.Developer.Core
Imports Infragistics.Documents.Excel

Public Class TemplateTests
    Inherits PaletteTest

    ''' <summary>Loads the two views and chooses the one with a single requirement: Generate is enabled.</summary>
    Private Sub ChooseView()
        LoadFile(DataFile("Views.xml"))
        Control.uceModelViews.SelectedItem = Control.uceModelViews.Items(1)
    End Sub

    ''' <summary>
    ''' The recorder collects only the events logged during the Generate click. That click is
    ''' expected to raise one dialog, which CloseIt closes.
    ''' </summary>
    Private Function Generate() As List(Of EventLogItemEventArgs)
        Using log As New EventLogRecorder()
            Assert.Equal(1, Click(Control.ucmdGenerate, CloseIt))
            Return log.Items
        End Using
    End Function

    <Fact>
    Public Sub AMissingCustomTemplateIsReportedInTheEventLog()
        ChooseView()
        Control.utxtCustomTemplateFile.Text = Path.Combine(Path.GetTempPath(), "missing-template.xlsx")
        Dim items As List(Of EventLogItemEventArgs) = Generate()
        ' The missing file is reported as an Error item in the event log, and the Apply step stays
        ' disabled.
        Assert.Contains(items, Function(item) item.Kind = EventLogItemKind.Error AndAlso item.Text.Contains("could not be found"))
        Assert.False(Control.ucmdApplyGroups.Enabled)
    End Sub

    <Fact>
    Public Sub GenerateShowsTheBundledTemplateAndStopsAtTheHiddenCatalog()
        ChooseView()
        Dim items As List(Of EventLogItemEventArgs) = Generate()
        Assert.True(Control.ussTemplateGroups.Workbook.Worksheets.Exists("Sheet1"))
        Assert.True(Control.ussTemplateRules.Workbook.Worksheets.Exists("Sheet1"))
        ' Groups and rules each show the bundled template's Sheet1, in two separate workbook
        ' objects.
        Assert.NotSame(Control.ussTemplateGroups.Workbook, Control.ussTemplateRules.Workbook)
        ' Exactly one error is expected, the one raised where Generate stops.
        Dim stopped As EventLogItemEventArgs = items.Single(Function(item) item.Kind = EventLogItemKind.Error)
        Assert.Contains("hidden string catalog", stopped.ExceptionMessage)
        ' After that stop Generate stays enabled, so the user can retry, and Apply stays disabled.
        Assert.True(Control.ucmdGenerate.Enabled)
        Assert.False(Control.ucmdApplyGroups.Enabled)

        ' Choosing another view goes back below Generate: only the groups workbook is reset.
        Control.uceModelViews.SelectedItem = Control.uceModelViews.Items(0)
        Assert.False(Control.ussTemplateGroups.Workbook.Worksheets.Exists("Sheet1"))
        Assert.True(Control.ussTemplateRules.Workbook.Worksheets.Exists("Sheet1"))
    End Sub

    ''' <summary>Generates, then enables Apply and Save as Generate would past the hidden catalog.</summary>
    Private Sub GenerateAndEnableApplyAndSave()
        ChooseView()
        Generate()
        ' The buttons are enabled by hand because Generate stops before it would enable them
        ' itself.
        For Each button As Button In {Control.ucmdApplyGroups, Control.ucmdApplyRules, Control.ucmdSaveGroups, Control.ucmdSaveRules}
            button.Enabled = True
        Next
    End Sub

    <Fact>
    Public Sub ApplyWritesTheShownWorkbookToATemporaryFileForTheTemplateEngineEachTime()
        GenerateAndEnableApplyAndSave()
        Using log As New EventLogRecorder()
            ' Each Apply button is clicked twice to show that a repeated apply works again, with
            ' no dialog each time.
            For Each apply As Button In {Control.ucmdApplyGroups, Control.ucmdApplyGroups, Control.ucmdApplyRules, Control.ucmdApplyRules}
                Assert.Equal(0, Click(apply))
            Next
            ' Each click logs one item, so four clicks give four items.
            Assert.Equal(4, log.Items.Count)
            For Each item As EventLogItemEventArgs In log.Items
                ' The second space-separated word of each log text is the temporary file that was
                ' applied.
                Dim applied As String = item.Text.Split(" "c)(1)
                Assert.EndsWith(".xlsx", applied)
                ' The temporary file is gone once the apply finishes.
                Assert.False(File.Exists(applied))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub SaveWritesTheShownWorkbooksAsXlsxAfterTheyWereApplied()
        GenerateAndEnableApplyAndSave()
        Dim groups As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xlsx")
        Dim rules As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xlsx")
        Try
            Assert.Equal(0, Click(Control.ucmdApplyGroups))
            Assert.Equal(0, Click(Control.ucmdApplyGroups))
            ' Here the only dialog is the save chooser, which ChooseFile fills with the target
            ' path.
            Assert.Equal(1, Click(Control.ucmdSaveGroups, ChooseFile(groups)))
            Assert.Equal(1, Click(Control.ucmdSaveRules, ChooseFile(rules)))
            ' The saved files are reopened from disk to show that they were written as real
            ' workbooks.
            Assert.True(Workbook.Load(groups).Worksheets.Exists("Sheet1"))
            Assert.True(Workbook.Load(rules).Worksheets.Exists("Sheet1"))
        Finally
            File.Delete(groups)
            File.Delete(rules)
        End Try
    End Sub

    <Fact>
    Public Sub BrowseStartsFromTheCurrentPathAndPutsTheChosenFileInTheBox()
        Dim current As String = DataFile("OneView.xml")
        Dim chosen As String = DataFile("Views.xml")
        Control.utxtCustomTemplateFile.Text = current
        Dim seeded As String = Nothing
        ' The browse button is the only Button placed inside the text box.
        Dim browse As Button = Control.utxtCustomTemplateFile.Controls.OfType(Of Button)().Single()
        Assert.Equal(1, Click(browse, Sub(dialog)
                                          ' The dialog's file name box is read before a file is
                                          ' chosen, to capture where browsing started.
                                          seeded = FileNameBox(dialog).Text
                                          ChooseFile(chosen)(dialog)
                                      End Sub))
        ' Contains is used because the seeded box may hold only part of the path.
        Assert.Contains("OneView.xml", seeded)
        Assert.Equal(chosen, Control.utxtCustomTemplateFile.Text)
    End Sub

End Class
