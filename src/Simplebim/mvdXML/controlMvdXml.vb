' Drives a four-step wizard that turns an mvdXML model view definition into two Excel template
' workbooks and applies them to the open model. The user loads an mvdXML file, which is
' deserialized and whose concept templates are indexed into a rule-to-attribute map. The user then
' picks a model view, then an exchange requirement, and then generates workbooks from an .xlsx
' template through ModelViewExcelExporter. SetState gates each step by enabling or clearing the
' controls of later steps, so the steps must run in order. Options live in a SimplebimConfig that
' LoadSettings fills from stored add-on settings and SaveSettings writes back before releasing all
' state.
Imports Belritro.Simplebim.Developer.Core.DataCube
Imports Belritro.Simplebim.Developer.Core

Namespace Simplebim.mvdXML
Partial Public Class controlMvdXml

    ''' <summary>
    ''' Model view of the open data cube; it is the target when templates are applied and the source
    ''' of the model passed to the exporter.
    ''' </summary>
    Private _dcMv As Belritro.Simplebim.Developer.Core.DataCube.DataModelView.ModelView
    ''' <summary>
    ''' Deserialized mvdXML document, or Nothing before a load or after a failed one.
    ''' </summary>
    Private _mvdXml As mvdXML
    ''' <summary>
    ''' The model view the user chose in step 2, kept for GenerateTemplate.
    ''' </summary>
    Private _modelView As ModelView
    ''' <summary>
    ''' Collects log items only while a generation runs: GenerateTemplate creates it and
    ''' ShowEventLog sets it back to Nothing.
    ''' </summary>
    Private _events As List(Of EventLogItemEventArgs)
    ''' <summary>
    ''' Maps each concept template uuid to a map from rule id to attribute name, built in
    ''' LoadModelViews and handed to the exporter.
    ''' </summary>
    Private _attributeRuleTemplateMap As Dictionary(Of String, Dictionary(Of String, String))
    ''' <summary>
    ''' False until LoadSettings has pushed stored values into the option controls, so their change
    ''' handlers don't write those values straight back into Config while loading.
    ''' </summary>
    Private _eventsEnabled As Boolean
    Private _config As SimplebimConfiguration.SimplebimConfig

    ''' <summary>
    ''' Stores the model view and copies each input control's tooltip onto its step or prefix label,
    ''' so hovering the label shows the same help as the control it describes.
    ''' </summary>
    Friend Sub New(ByVal dataModelView As Belritro.Simplebim.Developer.Core.DataCube.DataModelView.ModelView)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me._dcMv = dataModelView
        Me.ussTemplateGroups.FormulaBar.Visible = False
        Me.uttmMvdXml.SetUltraToolTip(Me.ulblStep1, Me.uttmMvdXml.GetUltraToolTip(Me.ucmdLoad))
        Me.uttmMvdXml.SetUltraToolTip(Me.ulblStep2, Me.uttmMvdXml.GetUltraToolTip(Me.uceModelViews))
        Me.uttmMvdXml.SetUltraToolTip(Me.ulblStep3, Me.uttmMvdXml.GetUltraToolTip(Me.uceExchangeRequirements))
        Me.uttmMvdXml.SetUltraToolTip(Me.ulblStep4, Me.uttmMvdXml.GetUltraToolTip(Me.ucmdGenerate))
        Me.uttmMvdXml.SetUltraToolTip(Me.ulblPsetPrefix, Me.uttmMvdXml.GetUltraToolTip(Me.utxtPsetPrefix))
        Me.uttmMvdXml.SetUltraToolTip(Me.ulblQtoSetPrefix, Me.uttmMvdXml.GetUltraToolTip(Me.utxtQuantitySetPrefix))
        Me._config = New SimplebimConfiguration.SimplebimConfig()

    End Sub

    Friend Sub LoadSettings()
        Dim slModuleAddon As Belritro.Simplebim.Developer.Core.Settings.SettingsNode = Nothing
        Dim slDll As Belritro.Simplebim.Developer.Core.Settings.SettingsNode = Nothing

        ' Each configuration key takes its stored value from the "DLL" child node, and its current
        ' value is the default when nothing is stored; with no stored add-on node the defaults
        ' stay as they are.
        If Belritro.Simplebim.Editor.Core.Common.Settings.TryGetAddonSettingsNode(New System.Guid("00000000-0000-0000-0000-000000000000"), slModuleAddon) Then
            ' Load DLL settings
            If slModuleAddon.TryGetNode("DLL", slDll) Then
                ' ToList iterates a snapshot because the loop body writes into the same
                ' Configuration collection, which a live enumeration would not allow.
                For Each item As ModuleConfigurationItem In Me.Configuration.ToList()
                    Me.Configuration.Add(item.Key, slDll.GetStringValue(item.Key, item.Value).Value)
                Next
            End If
        End If
        ' Copies the options into the controls while _eventsEnabled is still False, then enables
        ' the handlers.
        Me.uchkMissingProperties.Checked = Me.Config.AddMissingProperties
        Me.uchkTrim.Checked = Me.Config.TrimProperties
        Me.uchkValidation.Checked = Me.Config.ValidateSchema
        Me.utxtPsetPrefix.Text = Me.Config.PropertySetPrefix
        Me.utxtQuantitySetPrefix.Text = Me.Config.QuantitySetPrefix
        Me._eventsEnabled = True
    End Sub

    ''' <summary>
    ''' Persists the options and then releases every reference, so it must be the last call on this
    ''' control; Config and Configuration no longer have a configuration behind them afterwards.
    ''' </summary>
    Friend Sub SaveSettings()
        Dim sl As Belritro.Simplebim.Developer.Core.Settings.SettingsNode = Belritro.Simplebim.Editor.Core.Common.Settings.GetOrAddAddonSettingsNode("", New System.Guid("00000000-0000-0000-0000-000000000000")).GetOrAddNode("DLL")
        ' Clearing first means keys no longer in Configuration don't survive in the stored node.
        sl.Values.Clear()
        For Each item As ModuleConfigurationItem In Me.Configuration
            sl.SetOrAddValue(item.Key, item.Value)
        Next
        Me._dcMv = Nothing
        Me._mvdXml = Nothing
        Me._modelView = Nothing
        Me._events = Nothing
        Me._attributeRuleTemplateMap = Nothing
        Me._config = Nothing
    End Sub

    Friend ReadOnly Property Config As SimplebimConfiguration.SimplebimConfig
        Get
            Return Me._config
        End Get
    End Property

    Friend ReadOnly Property Configuration As ModuleConfiguration
        Get
            Return Me._config.Configuration
        End Get
    End Property

    ''' <summary>
    ''' Step 1: reads the chosen file with XmlSerializer and fills the model view list. SetState(0)
    ''' resets every later step before the read, so a failed load leaves the wizard empty rather
    ''' than showing views from an earlier file.
    ''' </summary>
    Private Sub Load_file_Click(sender As System.Object, e As System.EventArgs) Handles ucmdLoad.Click
        Dim sr As IO.StreamReader = Nothing
        Dim ofdOpen As System.Windows.Forms.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()

        ofdOpen.Title = "Open mvdXML model view definitions file"
        ofdOpen.FileName = String.Empty
        ofdOpen.DefaultExt = "xml"
        ofdOpen.Filter = "XML mvdXML File|*.xml"

        If ofdOpen.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            Dim strFileName As String = ofdOpen.FileName

            If IO.File.Exists(strFileName) Then
                Me.SetState(0)
                Try
                    Dim xs As System.Xml.Serialization.XmlSerializer = New System.Xml.Serialization.XmlSerializer(GetType(mvdXML))
                    sr = New IO.StreamReader(strFileName)
                    Me._mvdXml = DirectCast(xs.Deserialize(sr), mvdXML)
                    sr.Close()
                    '
                    ' Add exchange requirement combo boxes by concept templates
                    '
                    Me.LoadModelViews(Me._mvdXml)

                Catch ex As Exception
                    ' The reader may still be open if Deserialize threw, so it is closed here
                    ' before the document is dropped.
                    If sr IsNot Nothing Then sr.Close()
                    Me._mvdXml = Nothing
                    Me.SetState(0)
                    Belritro.Simplebim.Developer.Desktop.Messages.ShowError("An error occurred while importing the selected file.", "The selected file is being locked by another process. Make sure you have closed the file before continuing", "Error message:", ex, Belritro.Simplebim.Editor.Desktop.Common.Broker.Frame)

                End Try

            End If

        End If

    End Sub

    ''' <summary>
    ''' Fills the model view combo and builds _attributeRuleTemplateMap. A template uuid seen twice
    ''' keeps only its first entry, and within a template the first rule with a given RuleID wins.
    ''' Rules with an empty id or name, or whose id equals the attribute name, are skipped: RuleID
    ''' "N" with AttributeName "Name" is stored, while "Name" with "Name" is not.
    ''' </summary>
    Private Sub LoadModelViews(document As mvdXML)

        For Each mv As ModelView In document.Views
            Me.uceModelViews.Items.Add(mv, mv.name)
        Next

        Me._attributeRuleTemplateMap = New Dictionary(Of String, Dictionary(Of String, String))
        For Each item As ConceptTemplate In document.Templates
            If Me._attributeRuleTemplateMap.ContainsKey(item.uuid) = False Then
                Dim attributeMap As New Dictionary(Of String, String)()
                Me._attributeRuleTemplateMap.Add(item.uuid, attributeMap)
                If item.Rules IsNot Nothing Then
                    For Each rule As AttributeRule In item.Rules
                        If Not String.IsNullOrEmpty(rule.RuleID) AndAlso Not String.IsNullOrEmpty(rule.AttributeName) Then
                            If rule.RuleID <> rule.AttributeName Then
                                If attributeMap.ContainsKey(rule.RuleID) = False Then
                                    attributeMap.Add(rule.RuleID, rule.AttributeName)
                                End If
                            End If
                        End If
                    Next
                End If

            End If
        Next

        ' Enables step 2. With a single model view it is selected directly, which raises
        ' SelectionChanged and carries the wizard on to step 3 without user input.
        Me.SetState(1)
        If Me.uceModelViews.Items.Count = 1 Then
            Me.uceModelViews.SelectedItem = Me.uceModelViews.Items(0)
        End If

    End Sub

    ''' <summary>
    ''' Step 2: moves to state 2 before loading, so the generate and apply commands are off while
    ''' the exchange requirements are rebuilt; any failure falls back to state 1 and reports the
    ''' error.
    ''' </summary>
    Private Sub uceModelViews_SelectionChanged(sender As System.Object, e As System.EventArgs) Handles uceModelViews.SelectionChanged
        Try
            Me.SetState(2)
            Me.LoadExchangeRequirements(DirectCast(Me.uceModelViews.SelectedItem.DataValue, ModelView))
        Catch ex As Exception
            Me.SetState(1)
            Belritro.Simplebim.Developer.Desktop.Messages.ShowError("An error occurred when switching to selected model view.", "Error message:" & vbNewLine & "-----------------------------" & vbNewLine & ex.Message, Belritro.Simplebim.Editor.Desktop.Common.Broker.Frame)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the exchange requirement list with the chosen view's entries; as with model views,
    ''' a single entry is auto-selected, moving on to step 4.
    ''' </summary>
    Private Sub LoadExchangeRequirements(modelView As ModelView)
        Me._modelView = modelView
        Me.uceExchangeRequirements.Items.Clear()
        For Each er As ModelViewExchangeRequirement In Me._modelView.ExchangeRequirements
            Me.uceExchangeRequirements.Items.Add(er, er.name)
        Next

        If Me.uceExchangeRequirements.Items.Count = 1 Then
            Me.uceExchangeRequirements.SelectedItem = Me.uceExchangeRequirements.Items(0)
        End If
    End Sub

    Private Sub uceExchangeRequirements_SelectionChanged(sender As System.Object, e As System.EventArgs) Handles uceExchangeRequirements.SelectionChanged
        ' A cleared list can raise this with no selection, so state 3 is entered only when an item
        ' is really selected.
        If Me.uceExchangeRequirements.SelectedItem IsNot Nothing Then Me.SetState(3)
    End Sub

    Private Sub cmdGenerate_Click(sender As System.Object, e As System.EventArgs) Handles ucmdGenerate.Click
        Me.GenerateTemplate(DirectCast(Me.uceExchangeRequirements.SelectedItem.DataValue, ModelViewExchangeRequirement))
    End Sub

    ''' <summary>
    ''' Step 4: loads the template twice to get two independent workbooks, one for groups and one
    ''' for rules, shows them in the two spreadsheets and lets the exporter fill both. Log items
    ''' raised during the report group are captured through the handler attached here and shown
    ''' afterwards by ShowEventLog, which also detaches it.
    ''' </summary>
    Private Sub GenerateTemplate(exchangeRequirement As ModelViewExchangeRequirement)
        Dim wbxDocGroups As Infragistics.Documents.Excel.Workbook = Nothing
        Dim wbxDocRule As Infragistics.Documents.Excel.Workbook = Nothing
        _events = New List(Of EventLogItemEventArgs)
        AddHandler Belritro.Simplebim.Developer.Core.Application.EventLogItemAdded, AddressOf OnEventLogItemAdded
        Belritro.Simplebim.Developer.Core.Application.StartReportGroup("Generating file...")
        Try
            Dim ssfPath As String
            Dim templateExists As Boolean
            ' A non-blank custom template path takes precedence; otherwise the bundled
            ' Templates\COBIEmvdXML.xlsx beside the application is used.
            If Not String.IsNullOrWhiteSpace(utxtCustomTemplateFile.Text) Then
                ssfPath = utxtCustomTemplateFile.Text
                templateExists = System.IO.File.Exists(ssfPath)
            Else
                ssfPath = String.Format("{0}\Templates\COBIEmvdXML.xlsx", My.Application.Info.DirectoryPath)
                If System.IO.File.Exists(ssfPath) Then
                    templateExists = True
                Else
                    ssfPath = String.Format("", My.Application.Info.DirectoryPath)
                    templateExists = System.IO.File.Exists(ssfPath)
                End If
            End If
            If templateExists Then
                wbxDocGroups = Infragistics.Documents.Excel.Workbook.Load(ssfPath)
                wbxDocRule = Infragistics.Documents.Excel.Workbook.Load(ssfPath)
                Me.ussTemplateGroups.Workbook = wbxDocGroups
                Me.ussTemplateRules.Workbook = wbxDocRule
                Dim exporter As ModelViewExport.ModelViewExcelExporter = _
                    New ModelViewExport.ModelViewExcelExporter(Me._dcMv, Me._modelView, exchangeRequirement)
                exporter.WriteWorkbook(wbxDocGroups, wbxDocRule, Me._attributeRuleTemplateMap, Me.Config.AddMissingProperties, Me.Config.TrimProperties _
                                       , Me.Config.ValidateSchema, Me.Config.PropertySetPrefixes, Me.Config.QuantitySetPrefixes, Me._dcMv.Model)
                ' Only a completed export unlocks the apply and save commands; an exception
                ' returns to state 3 so generation can be retried.
                Me.SetState(4)
            Else
                Belritro.Simplebim.Developer.Core.Application.ReportError("Template (COBIEmvdXML.xlsx) file could not be found")
            End If

        Catch ex As Exception
            Belritro.Simplebim.Developer.Core.Application.ReportError("An error occurred while generating the new files", ex)
            Me.SetState(3)
        Finally
            Belritro.Simplebim.Developer.Core.Application.EndReportGroup()
        End Try
        ' Runs after the Finally block so the log includes the closing of the report group; it
        ' relies on _events created at the start of this method.
        Me.ShowEventLog()

    End Sub

    ''' <summary>
    ''' Applies the groups workbook by saving it to a temporary .xlsx and passing that file to the
    ''' template engine, which reads from a file path. The temporary file is deleted on success and,
    ''' when it was created, on failure.
    ''' </summary>
    Private Sub ApplyTemplateToModelClick(sender As System.Object, e As System.EventArgs) Handles ucmdApplyGroups.Click
        Dim tempFile As String = Nothing
        Try
            tempFile = Cube.GetTempFile("xlsx")
            Me.ussTemplateGroups.Workbook.Save(tempFile)
            Belritro.Simplebim.Editor.Core.Template.TemplateEngine.ApplyTemplateFromFile(Me._dcMv, tempFile)
            System.IO.File.Delete(tempFile)
        Catch ex As Exception
            If tempFile IsNot Nothing Then System.IO.File.Delete(tempFile)
            Belritro.Simplebim.Developer.Desktop.Messages.ShowError("", ex.Message, Belritro.Simplebim.Editor.Desktop.Common.Broker.Frame)
        End Try
    End Sub

    ''' <summary>
    ''' Same save, apply and delete sequence as for groups, but for the rules workbook.
    ''' </summary>
    Private Sub ApplyTemplateToRuleClick(sender As System.Object, e As System.EventArgs) Handles ucmdApplyRules.Click
        Dim tempFile As String = Nothing
        Try
            tempFile = Cube.GetTempFile("xlsx")
            Me.ussTemplateRules.Workbook.Save(tempFile)
            Belritro.Simplebim.Editor.Core.Template.TemplateEngine.ApplyTemplateFromFile(Me._dcMv, tempFile)
            System.IO.File.Delete(tempFile)
        Catch ex As Exception
            If tempFile IsNot Nothing Then System.IO.File.Delete(tempFile)
            Belritro.Simplebim.Developer.Desktop.Messages.ShowError("", ex.Message, Belritro.Simplebim.Editor.Desktop.Common.Broker.Frame)
        End Try
    End Sub

    Private Sub ExportGroupsToFileClick(sender As System.Object, e As System.EventArgs) Handles ucmdSaveGroups.Click
        Me.SaveWorkbookToFile(Me.ussTemplateGroups.Workbook)
    End Sub

    Private Sub ExportRulesToFileClick(sender As System.Object, e As System.EventArgs) Handles ucmdSaveRules.Click
        Me.SaveWorkbookToFile(Me.ussTemplateRules.Workbook)
    End Sub

    ''' <summary>
    ''' Saves the given workbook to a user-chosen .xlsx, asking before overwriting; a save error is
    ''' shown and leaves the workbook unchanged in the control.
    ''' </summary>
    Private Sub SaveWorkbookToFile(docExcel As Infragistics.Documents.Excel.Workbook)
        Dim svfSaveFile As System.Windows.Forms.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        svfSaveFile.Title = "Save template file"
        svfSaveFile.OverwritePrompt = True
        svfSaveFile.DefaultExt = "xlsx"
        svfSaveFile.Filter = "Microsoft Excel OpenXml file (*.xlsx)|*.xlsx"
        svfSaveFile.AddExtension = True
        If svfSaveFile.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Try
                docExcel.Save(svfSaveFile.FileName)

            Catch ex As Exception
                Belritro.Simplebim.Developer.Desktop.Messages.ShowError("", "An error occured while saving the template file:" & vbNewLine & ex.Message, Belritro.Simplebim.Editor.Desktop.Common.Broker.Frame)

            End Try
        End If
        svfSaveFile = Nothing
    End Sub

    ''' <summary>
    ''' Shows the log items gathered during generation in a modal viewer, with the application image
    ''' as its icon when one is set. It then drops the list and detaches OnEventLogItemAdded so
    ''' later log items are not collected.
    ''' </summary>
    Private Sub ShowEventLog()
        Dim icoBitmap As System.Drawing.Icon = Nothing
        If Belritro.Simplebim.Editor.Desktop.Common.Override.ApplicationImage IsNot Nothing Then
            icoBitmap = Belritro.Simplebim.Developer.Core.Application.BitmapToIcon(Belritro.Simplebim.Editor.Desktop.Common.Override.ApplicationImage)
        End If
        Dim frmEventLogViewerResults As New Belritro.Simplebim.Developer.Desktop.frmEventLogViewer(_events, _events.Count, icoBitmap)
        frmEventLogViewerResults.ShowDialog(Belritro.Simplebim.Editor.Desktop.Common.Broker.Frame)
        frmEventLogViewerResults.Dispose()
        _events = Nothing
        RemoveHandler Belritro.Simplebim.Developer.Core.Application.EventLogItemAdded, AddressOf OnEventLogItemAdded
    End Sub

    Private Sub OnEventLogItemAdded(ByVal eventItem As EventLogItemEventArgs)
        ' Assumes _events exists, which holds only between the start of GenerateTemplate and
        ' ShowEventLog.
        Me._events.Add(eventItem)
    End Sub

    ''' <summary>
    ''' States 0 to 4 match the wizard steps: 0 nothing loaded, 1 file loaded, 2 view chosen, 3
    ''' requirement chosen, 4 workbooks generated. Each control is switched on at its own state and
    ''' disabled and cleared below it, while higher states leave it as it was. SetState(2), for
    ''' example, disables apply, save and generate, resets the groups workbook and enables the
    ''' requirement list, but keeps the model view list enabled.
    ''' </summary>
    Private Sub SetState(ByVal state As Integer)
        ' Apply and save are available only in state 4, after a successful generation.
        If state = 4 Then
            Me.ucmdApplyGroups.Enabled = True
            Me.ucmdSaveGroups.Enabled = True
            Me.ucmdApplyRules.Enabled = True
            Me.ucmdSaveRules.Enabled = True
        Else
            Me.ucmdApplyGroups.Enabled = False
            Me.ucmdSaveGroups.Enabled = False
            Me.ucmdApplyRules.Enabled = False
            Me.ucmdSaveRules.Enabled = False
        End If

        If state = 3 Then
            Me.ucmdGenerate.Enabled = True
        ElseIf state < 3 Then
            Me.ucmdGenerate.Enabled = False
            ' Only the groups spreadsheet is reset here; the rules spreadsheet keeps its workbook.
            Me.ussTemplateGroups.Workbook = New Infragistics.Documents.Excel.Workbook()
        End If

        If state = 2 Then
            Me.uceExchangeRequirements.Enabled = True
        ElseIf state < 2 Then
            Me.uceExchangeRequirements.Enabled = False
            Me.uceExchangeRequirements.Items.Clear()
        End If

        If state = 1 Then
            Me.uceModelViews.Enabled = True
        ElseIf state < 1 Then
            Me.uceModelViews.Enabled = False
            Me.uceModelViews.Items.Clear()
        End If
    End Sub

    ''' <summary>
    ''' The option handlers copy each control's value into Config once LoadSettings has finished;
    ''' SaveSettings later persists Config.
    ''' </summary>
    Private Sub uchkValidation_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles uchkValidation.CheckedChanged
        If Me._eventsEnabled = False Then Return
        Me.Config.ValidateSchema = Me.uchkValidation.Checked
    End Sub

    Private Sub uchkTrim_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles uchkTrim.CheckedChanged
        If Me._eventsEnabled = False Then Return
        Me.Config.TrimProperties = Me.uchkTrim.Checked
    End Sub

    Private Sub uchkMissingProperties_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles uchkMissingProperties.CheckedChanged
        If Me._eventsEnabled = False Then Return
        Me.Config.AddMissingProperties = Me.uchkMissingProperties.Checked
    End Sub

    Private Sub utxtPsetPrefix_ValueChanged(sender As Object, e As System.EventArgs) Handles utxtPsetPrefix.ValueChanged
        If Me._eventsEnabled = False Then Return
        Me.Config.PropertySetPrefix = Me.utxtPsetPrefix.Text
    End Sub

    Private Sub utxtQuantitySetPrefix_ValueChanged(sender As Object, e As System.EventArgs) Handles utxtQuantitySetPrefix.ValueChanged, utxtCustomTemplateFile.ValueChanged
        If Me._eventsEnabled = True Then
            Me.Config.QuantitySetPrefix = Me.utxtQuantitySetPrefix.Text
        End If
    End Sub

    Private Sub Browse_click(sender As Object, e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles utxtCustomTemplateFile.EditorButtonClick
        Dim ofd As System.Windows.Forms.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        ofd.Title = "Select template file"
        ofd.DefaultExt = "xlsx"
        ofd.Filter = "Microsoft Excel OpenXml file (*.xlsx)|*.xlsx"
        If Not String.IsNullOrWhiteSpace(Me.utxtCustomTemplateFile.Text) Then
            ofd.FileName = Me.utxtCustomTemplateFile.Text
        End If
        If ofd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Me.utxtCustomTemplateFile.Text = ofd.FileName
        End If
    End Sub
End Class
End Namespace
