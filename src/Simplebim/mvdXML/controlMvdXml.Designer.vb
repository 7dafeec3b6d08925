Namespace Simplebim.mvdXML
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class controlMvdXml
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Determine whether the exported model should be validated before the export", Infragistics.Win.ToolTipImage.Info, "Validate against IFC schema", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the concept template package to be exchanged ", Infragistics.Win.ToolTipImage.Info, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Info, "Trim templated properties", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the template file containing model view specifications to exchange", Infragistics.Win.ToolTipImage.Info, "Select a template file", Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(controlMvdXml))
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(resources.GetString("Resource.Text"), Infragistics.Win.ToolTipImage.Info, "Add missing templated properties", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the model view definition to be exchanged", Infragistics.Win.ToolTipImage.Info, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Info, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Apply the concept template on all objects in the current model", Infragistics.Win.ToolTipImage.Info, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(resources.GetString("Resource.Text1"), Infragistics.Win.ToolTipImage.Info, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(resources.GetString("Resource.Text2"), Infragistics.Win.ToolTipImage.Info, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Specify the property set prefix", Infragistics.Win.ToolTipImage.Info, "Property set prefix", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Specify the quantity set prefix", Infragistics.Win.ToolTipImage.Info, "Quantity set prefix", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Info, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Apply the concept template rules on all objects in the current model", Infragistics.Win.ToolTipImage.Info, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Browse")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.tlpGenerate = New System.Windows.Forms.TableLayoutPanel()
        Me.uchkValidation = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.uceExchangeRequirements = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.uchkTrim = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ucmdLoad = New Infragistics.Win.Misc.UltraButton()
        Me.uchkMissingProperties = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.uceModelViews = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.ulblSteps = New Infragistics.Win.Misc.UltraLabel()
        Me.ulblSettings = New Infragistics.Win.Misc.UltraLabel()
        Me.ulblStep1 = New Infragistics.Win.Misc.UltraLabel()
        Me.ulblStep2 = New Infragistics.Win.Misc.UltraLabel()
        Me.ulblStep3 = New Infragistics.Win.Misc.UltraLabel()
        Me.upOptions = New Infragistics.Win.Misc.UltraPanel()
        Me.ulblStep5Or = New Infragistics.Win.Misc.UltraLabel()
        Me.ucmdSaveGroups = New Infragistics.Win.Misc.UltraButton()
        Me.ucmdApplyGroups = New Infragistics.Win.Misc.UltraButton()
        Me.ulblStep4 = New Infragistics.Win.Misc.UltraLabel()
        Me.ulblStep5 = New Infragistics.Win.Misc.UltraLabel()
        Me.ucmdGenerate = New Infragistics.Win.Misc.UltraButton()
        Me.upPsetPrefix = New Infragistics.Win.Misc.UltraPanel()
        Me.utxtPsetPrefix = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.ulblPsetPrefix = New Infragistics.Win.Misc.UltraLabel()
        Me.upQsetPrefix = New Infragistics.Win.Misc.UltraPanel()
        Me.utxtQuantitySetPrefix = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.ulblQtoSetPrefix = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraPanel2 = New Infragistics.Win.Misc.UltraPanel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.ucmdSaveRules = New Infragistics.Win.Misc.UltraButton()
        Me.ucmdApplyRules = New Infragistics.Win.Misc.UltraButton()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.ussTemplateGroups = New Infragistics.Win.UltraWinSpreadsheet.UltraSpreadsheet()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.ussTemplateRules = New Infragistics.Win.UltraWinSpreadsheet.UltraSpreadsheet()
        Me.utcMvdXml = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.uttmMvdXml = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.upTemplateTemplate = New Infragistics.Win.Misc.UltraPanel()
        Me.utxtCustomTemplateFile = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.ulblCustomTemplateFile = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.tlpGenerate.SuspendLayout()
        CType(Me.uchkValidation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uceExchangeRequirements, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkTrim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkMissingProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uceModelViews, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.upOptions.ClientArea.SuspendLayout()
        Me.upOptions.SuspendLayout()
        Me.upPsetPrefix.ClientArea.SuspendLayout()
        Me.upPsetPrefix.SuspendLayout()
        CType(Me.utxtPsetPrefix, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.upQsetPrefix.ClientArea.SuspendLayout()
        Me.upQsetPrefix.SuspendLayout()
        CType(Me.utxtQuantitySetPrefix, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel2.ClientArea.SuspendLayout()
        Me.UltraPanel2.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.ussTemplateGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.ussTemplateRules, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utcMvdXml, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.utcMvdXml.SuspendLayout()
        Me.upTemplateTemplate.ClientArea.SuspendLayout()
        Me.upTemplateTemplate.SuspendLayout()
        CType(Me.utxtCustomTemplateFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.tlpGenerate)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(763, 431)
        '
        'tlpGenerate
        '
        Me.tlpGenerate.ColumnCount = 3
        Me.tlpGenerate.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpGenerate.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpGenerate.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpGenerate.Controls.Add(Me.uchkValidation, 2, 3)
        Me.tlpGenerate.Controls.Add(Me.uceExchangeRequirements, 1, 3)
        Me.tlpGenerate.Controls.Add(Me.uchkTrim, 2, 2)
        Me.tlpGenerate.Controls.Add(Me.ucmdLoad, 1, 1)
        Me.tlpGenerate.Controls.Add(Me.uchkMissingProperties, 2, 1)
        Me.tlpGenerate.Controls.Add(Me.uceModelViews, 1, 2)
        Me.tlpGenerate.Controls.Add(Me.ulblSteps, 0, 0)
        Me.tlpGenerate.Controls.Add(Me.ulblSettings, 2, 0)
        Me.tlpGenerate.Controls.Add(Me.ulblStep1, 0, 1)
        Me.tlpGenerate.Controls.Add(Me.ulblStep2, 0, 2)
        Me.tlpGenerate.Controls.Add(Me.ulblStep3, 0, 3)
        Me.tlpGenerate.Controls.Add(Me.upOptions, 1, 5)
        Me.tlpGenerate.Controls.Add(Me.ulblStep4, 0, 4)
        Me.tlpGenerate.Controls.Add(Me.ulblStep5, 0, 5)
        Me.tlpGenerate.Controls.Add(Me.ucmdGenerate, 1, 4)
        Me.tlpGenerate.Controls.Add(Me.upPsetPrefix, 2, 4)
        Me.tlpGenerate.Controls.Add(Me.upQsetPrefix, 2, 5)
        Me.tlpGenerate.Controls.Add(Me.UltraLabel2, 0, 6)
        Me.tlpGenerate.Controls.Add(Me.UltraPanel2, 1, 6)
        Me.tlpGenerate.Controls.Add(Me.upTemplateTemplate, 2, 6)
        Me.tlpGenerate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpGenerate.Location = New System.Drawing.Point(0, 0)
        Me.tlpGenerate.Name = "tlpGenerate"
        Me.tlpGenerate.RowCount = 8
        Me.tlpGenerate.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpGenerate.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpGenerate.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpGenerate.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpGenerate.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpGenerate.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpGenerate.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpGenerate.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpGenerate.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpGenerate.Size = New System.Drawing.Size(763, 431)
        Me.tlpGenerate.TabIndex = 0
        '
        'uchkValidation
        '
        Me.uchkValidation.AutoSize = True
        Me.uchkValidation.Checked = True
        Me.uchkValidation.CheckState = System.Windows.Forms.CheckState.Checked
        Me.uchkValidation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uchkValidation.Location = New System.Drawing.Point(406, 93)
        Me.uchkValidation.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
        Me.uchkValidation.Name = "uchkValidation"
        Me.uchkValidation.Size = New System.Drawing.Size(354, 25)
        Me.uchkValidation.TabIndex = 2
        Me.uchkValidation.Text = "Validate against IFC schema"
        UltraToolTipInfo1.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo1.ToolTipText = "Determine whether the exported model should be validated before the export"
        UltraToolTipInfo1.ToolTipTitle = "Validate against IFC schema"
        Me.uttmMvdXml.SetUltraToolTip(Me.uchkValidation, UltraToolTipInfo1)
        '
        'uceExchangeRequirements
        '
        Me.uceExchangeRequirements.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uceExchangeRequirements.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.uceExchangeRequirements.Enabled = False
        Me.uceExchangeRequirements.Location = New System.Drawing.Point(33, 95)
        Me.uceExchangeRequirements.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.uceExchangeRequirements.Name = "uceExchangeRequirements"
        Me.uceExchangeRequirements.NullText = ""
        Me.uceExchangeRequirements.Size = New System.Drawing.Size(360, 21)
        Me.uceExchangeRequirements.TabIndex = 2
        UltraToolTipInfo2.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo2.ToolTipText = "Select the concept template package to be exchanged "
        UltraToolTipInfo2.ToolTipTitle = ""
        Me.uttmMvdXml.SetUltraToolTip(Me.uceExchangeRequirements, UltraToolTipInfo2)
        '
        'uchkTrim
        '
        Me.uchkTrim.AutoSize = True
        Me.uchkTrim.Checked = True
        Me.uchkTrim.CheckState = System.Windows.Forms.CheckState.Checked
        Me.uchkTrim.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uchkTrim.Location = New System.Drawing.Point(406, 62)
        Me.uchkTrim.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
        Me.uchkTrim.Name = "uchkTrim"
        Me.uchkTrim.Size = New System.Drawing.Size(354, 25)
        Me.uchkTrim.TabIndex = 1
        Me.uchkTrim.Text = "Trim templated properties"
        UltraToolTipInfo3.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo3.ToolTipText = ""
        UltraToolTipInfo3.ToolTipTitle = "Trim templated properties"
        Me.uttmMvdXml.SetUltraToolTip(Me.uchkTrim, UltraToolTipInfo3)
        '
        'ucmdLoad
        '
        Me.ucmdLoad.AutoSize = True
        Me.ucmdLoad.Location = New System.Drawing.Point(33, 30)
        Me.ucmdLoad.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.ucmdLoad.Name = "ucmdLoad"
        Me.ucmdLoad.Size = New System.Drawing.Size(105, 24)
        Me.ucmdLoad.TabIndex = 0
        Me.ucmdLoad.Text = "Load file..."
        UltraToolTipInfo4.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo4.ToolTipText = "Select the template file containing model view specifications to exchange"
        UltraToolTipInfo4.ToolTipTitle = "Select a template file"
        Me.uttmMvdXml.SetUltraToolTip(Me.ucmdLoad, UltraToolTipInfo4)
        '
        'uchkMissingProperties
        '
        Me.uchkMissingProperties.AutoSize = True
        Me.uchkMissingProperties.Checked = True
        Me.uchkMissingProperties.CheckState = System.Windows.Forms.CheckState.Checked
        Me.uchkMissingProperties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uchkMissingProperties.Location = New System.Drawing.Point(406, 28)
        Me.uchkMissingProperties.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
        Me.uchkMissingProperties.Name = "uchkMissingProperties"
        Me.uchkMissingProperties.Size = New System.Drawing.Size(354, 28)
        Me.uchkMissingProperties.TabIndex = 0
        Me.uchkMissingProperties.Text = "Add missing templated properties"
        UltraToolTipInfo5.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo5.ToolTipText = resources.GetString("Resource.Text3")
        UltraToolTipInfo5.ToolTipTitle = "Add missing templated properties"
        Me.uttmMvdXml.SetUltraToolTip(Me.uchkMissingProperties, UltraToolTipInfo5)
        '
        'uceModelViews
        '
        Me.uceModelViews.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uceModelViews.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.uceModelViews.Enabled = False
        Me.uceModelViews.Location = New System.Drawing.Point(33, 64)
        Me.uceModelViews.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.uceModelViews.Name = "uceModelViews"
        Me.uceModelViews.NullText = ""
        Me.uceModelViews.Size = New System.Drawing.Size(360, 21)
        Me.uceModelViews.TabIndex = 2
        UltraToolTipInfo6.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo6.ToolTipText = "Select the model view definition to be exchanged"
        UltraToolTipInfo6.ToolTipTitle = ""
        Me.uttmMvdXml.SetUltraToolTip(Me.uceModelViews, UltraToolTipInfo6)
        '
        'ulblSteps
        '
        Appearance1.FontData.SizeInPoints = 11.0!
        Me.ulblSteps.Appearance = Appearance1
        Me.ulblSteps.AutoSize = True
        Me.tlpGenerate.SetColumnSpan(Me.ulblSteps, 2)
        Me.ulblSteps.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ulblSteps.Location = New System.Drawing.Point(3, 3)
        Me.ulblSteps.Name = "ulblSteps"
        Me.ulblSteps.Size = New System.Drawing.Size(390, 19)
        Me.ulblSteps.TabIndex = 0
        Me.ulblSteps.Text = "Step 1. Choose groups to exchange"
        '
        'ulblSettings
        '
        Appearance2.FontData.SizeInPoints = 11.0!
        Me.ulblSettings.Appearance = Appearance2
        Me.ulblSettings.AutoSize = True
        Me.ulblSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ulblSettings.Location = New System.Drawing.Point(399, 3)
        Me.ulblSettings.Name = "ulblSettings"
        Me.ulblSettings.Size = New System.Drawing.Size(361, 19)
        Me.ulblSettings.TabIndex = 1
        Me.ulblSettings.Text = " Export settings"
        '
        'ulblStep1
        '
        Appearance3.FontData.SizeInPoints = 11.0!
        Appearance3.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance3.ImageVAlign = Infragistics.Win.VAlign.Middle
        Appearance3.TextHAlignAsString = "Center"
        Appearance3.TextVAlignAsString = "Middle"
        Me.ulblStep1.Appearance = Appearance3
        Me.ulblStep1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ulblStep1.Location = New System.Drawing.Point(3, 28)
        Me.ulblStep1.Name = "ulblStep1"
        Me.ulblStep1.Size = New System.Drawing.Size(24, 28)
        Me.ulblStep1.TabIndex = 2
        Me.ulblStep1.Text = "1."
        '
        'ulblStep2
        '
        Appearance4.FontData.SizeInPoints = 11.0!
        Appearance4.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance4.ImageVAlign = Infragistics.Win.VAlign.Middle
        Appearance4.TextHAlignAsString = "Center"
        Appearance4.TextVAlignAsString = "Middle"
        Me.ulblStep2.Appearance = Appearance4
        Me.ulblStep2.AutoSize = True
        Me.ulblStep2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ulblStep2.Location = New System.Drawing.Point(3, 62)
        Me.ulblStep2.Name = "ulblStep2"
        Me.ulblStep2.Size = New System.Drawing.Size(24, 25)
        Me.ulblStep2.TabIndex = 2
        Me.ulblStep2.Text = "2."
        '
        'ulblStep3
        '
        Appearance5.FontData.SizeInPoints = 11.0!
        Appearance5.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance5.ImageVAlign = Infragistics.Win.VAlign.Middle
        Appearance5.TextHAlignAsString = "Center"
        Appearance5.TextVAlignAsString = "Middle"
        Me.ulblStep3.Appearance = Appearance5
        Me.ulblStep3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ulblStep3.Location = New System.Drawing.Point(3, 93)
        Me.ulblStep3.Name = "ulblStep3"
        Me.ulblStep3.Size = New System.Drawing.Size(24, 25)
        Me.ulblStep3.TabIndex = 2
        Me.ulblStep3.Text = "3."
        '
        'upOptions
        '
        '
        'upOptions.ClientArea
        '
        Me.upOptions.ClientArea.Controls.Add(Me.ulblStep5Or)
        Me.upOptions.ClientArea.Controls.Add(Me.ucmdSaveGroups)
        Me.upOptions.ClientArea.Controls.Add(Me.ucmdApplyGroups)
        Me.upOptions.Location = New System.Drawing.Point(33, 157)
        Me.upOptions.Name = "upOptions"
        Me.upOptions.Size = New System.Drawing.Size(360, 24)
        Me.upOptions.TabIndex = 4
        '
        'ulblStep5Or
        '
        Appearance6.TextHAlignAsString = "Center"
        Appearance6.TextVAlignAsString = "Middle"
        Me.ulblStep5Or.Appearance = Appearance6
        Me.ulblStep5Or.Location = New System.Drawing.Point(111, 0)
        Me.ulblStep5Or.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.ulblStep5Or.Name = "ulblStep5Or"
        Me.ulblStep5Or.Size = New System.Drawing.Size(59, 24)
        Me.ulblStep5Or.TabIndex = 6
        Me.ulblStep5Or.Text = "Or"
        '
        'ucmdSaveGroups
        '
        Me.ucmdSaveGroups.Enabled = False
        Me.ucmdSaveGroups.Location = New System.Drawing.Point(176, 0)
        Me.ucmdSaveGroups.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.ucmdSaveGroups.Name = "ucmdSaveGroups"
        Me.ucmdSaveGroups.Size = New System.Drawing.Size(146, 24)
        Me.ucmdSaveGroups.TabIndex = 3
        Me.ucmdSaveGroups.Text = "Save groups to file..."
        UltraToolTipInfo7.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo7.ToolTipText = ""
        UltraToolTipInfo7.ToolTipTitle = ""
        Me.uttmMvdXml.SetUltraToolTip(Me.ucmdSaveGroups, UltraToolTipInfo7)
        '
        'ucmdApplyGroups
        '
        Me.ucmdApplyGroups.Enabled = False
        Me.ucmdApplyGroups.Location = New System.Drawing.Point(0, 0)
        Me.ucmdApplyGroups.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.ucmdApplyGroups.Name = "ucmdApplyGroups"
        Me.ucmdApplyGroups.Size = New System.Drawing.Size(105, 24)
        Me.ucmdApplyGroups.TabIndex = 5
        Me.ucmdApplyGroups.Text = "Apply groups ->"
        UltraToolTipInfo8.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo8.ToolTipText = "Apply the concept template on all objects in the current model"
        UltraToolTipInfo8.ToolTipTitle = ""
        Me.uttmMvdXml.SetUltraToolTip(Me.ucmdApplyGroups, UltraToolTipInfo8)
        '
        'ulblStep4
        '
        Appearance7.FontData.SizeInPoints = 11.0!
        Appearance7.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance7.ImageVAlign = Infragistics.Win.VAlign.Middle
        Appearance7.TextHAlignAsString = "Center"
        Appearance7.TextVAlignAsString = "Middle"
        Me.ulblStep4.Appearance = Appearance7
        Me.ulblStep4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ulblStep4.Location = New System.Drawing.Point(3, 124)
        Me.ulblStep4.Name = "ulblStep4"
        Me.ulblStep4.Size = New System.Drawing.Size(24, 27)
        Me.ulblStep4.TabIndex = 2
        Me.ulblStep4.Text = "4."
        '
        'ulblStep5
        '
        Appearance8.FontData.SizeInPoints = 11.0!
        Appearance8.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance8.ImageVAlign = Infragistics.Win.VAlign.Middle
        Appearance8.TextHAlignAsString = "Center"
        Appearance8.TextVAlignAsString = "Middle"
        Me.ulblStep5.Appearance = Appearance8
        Me.ulblStep5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ulblStep5.Location = New System.Drawing.Point(3, 157)
        Me.ulblStep5.Name = "ulblStep5"
        Me.ulblStep5.Size = New System.Drawing.Size(24, 24)
        Me.ulblStep5.TabIndex = 2
        Me.ulblStep5.Text = "5."
        UltraToolTipInfo9.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo9.ToolTipText = resources.GetString("Resource.Text4")
        UltraToolTipInfo9.ToolTipTitle = ""
        Me.uttmMvdXml.SetUltraToolTip(Me.ulblStep5, UltraToolTipInfo9)
        '
        'ucmdGenerate
        '
        Me.ucmdGenerate.Enabled = False
        Me.ucmdGenerate.Location = New System.Drawing.Point(33, 126)
        Me.ucmdGenerate.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.ucmdGenerate.Name = "ucmdGenerate"
        Me.ucmdGenerate.Size = New System.Drawing.Size(105, 23)
        Me.ucmdGenerate.TabIndex = 5
        Me.ucmdGenerate.Text = "Generate file..."
        UltraToolTipInfo10.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo10.ToolTipText = resources.GetString("Resource.Text5")
        UltraToolTipInfo10.ToolTipTitle = ""
        Me.uttmMvdXml.SetUltraToolTip(Me.ucmdGenerate, UltraToolTipInfo10)
        '
        'upPsetPrefix
        '
        '
        'upPsetPrefix.ClientArea
        '
        Me.upPsetPrefix.ClientArea.Controls.Add(Me.utxtPsetPrefix)
        Me.upPsetPrefix.ClientArea.Controls.Add(Me.ulblPsetPrefix)
        Me.upPsetPrefix.Dock = System.Windows.Forms.DockStyle.Fill
        Me.upPsetPrefix.Location = New System.Drawing.Point(399, 124)
        Me.upPsetPrefix.Name = "upPsetPrefix"
        Me.upPsetPrefix.Size = New System.Drawing.Size(361, 27)
        Me.upPsetPrefix.TabIndex = 6
        '
        'utxtPsetPrefix
        '
        Me.utxtPsetPrefix.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utxtPsetPrefix.Location = New System.Drawing.Point(155, 3)
        Me.utxtPsetPrefix.Name = "utxtPsetPrefix"
        Me.utxtPsetPrefix.Size = New System.Drawing.Size(203, 21)
        Me.utxtPsetPrefix.TabIndex = 1
        Me.utxtPsetPrefix.Text = "COBie."
        UltraToolTipInfo11.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo11.ToolTipText = "Specify the property set prefix"
        UltraToolTipInfo11.ToolTipTitle = "Property set prefix"
        Me.uttmMvdXml.SetUltraToolTip(Me.utxtPsetPrefix, UltraToolTipInfo11)
        '
        'ulblPsetPrefix
        '
        Appearance9.TextVAlignAsString = "Middle"
        Me.ulblPsetPrefix.Appearance = Appearance9
        Me.ulblPsetPrefix.Location = New System.Drawing.Point(7, 2)
        Me.ulblPsetPrefix.Name = "ulblPsetPrefix"
        Me.ulblPsetPrefix.Size = New System.Drawing.Size(142, 23)
        Me.ulblPsetPrefix.TabIndex = 0
        Me.ulblPsetPrefix.Text = "Property set prefix"
        '
        'upQsetPrefix
        '
        '
        'upQsetPrefix.ClientArea
        '
        Me.upQsetPrefix.ClientArea.Controls.Add(Me.utxtQuantitySetPrefix)
        Me.upQsetPrefix.ClientArea.Controls.Add(Me.ulblQtoSetPrefix)
        Me.upQsetPrefix.Dock = System.Windows.Forms.DockStyle.Fill
        Me.upQsetPrefix.Location = New System.Drawing.Point(399, 157)
        Me.upQsetPrefix.Name = "upQsetPrefix"
        Me.upQsetPrefix.Size = New System.Drawing.Size(361, 24)
        Me.upQsetPrefix.TabIndex = 6
        '
        'utxtQuantitySetPrefix
        '
        Me.utxtQuantitySetPrefix.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utxtQuantitySetPrefix.Location = New System.Drawing.Point(155, 3)
        Me.utxtQuantitySetPrefix.Name = "utxtQuantitySetPrefix"
        Me.utxtQuantitySetPrefix.Size = New System.Drawing.Size(203, 21)
        Me.utxtQuantitySetPrefix.TabIndex = 1
        Me.utxtQuantitySetPrefix.Text = "COBie_Qto_"
        UltraToolTipInfo12.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo12.ToolTipText = "Specify the quantity set prefix"
        UltraToolTipInfo12.ToolTipTitle = "Quantity set prefix"
        Me.uttmMvdXml.SetUltraToolTip(Me.utxtQuantitySetPrefix, UltraToolTipInfo12)
        '
        'ulblQtoSetPrefix
        '
        Appearance10.TextVAlignAsString = "Middle"
        Me.ulblQtoSetPrefix.Appearance = Appearance10
        Me.ulblQtoSetPrefix.Location = New System.Drawing.Point(7, 2)
        Me.ulblQtoSetPrefix.Name = "ulblQtoSetPrefix"
        Me.ulblQtoSetPrefix.Size = New System.Drawing.Size(142, 23)
        Me.ulblQtoSetPrefix.TabIndex = 0
        Me.ulblQtoSetPrefix.Text = "Quantity set prefix"
        '
        'UltraLabel2
        '
        Appearance11.FontData.SizeInPoints = 11.0!
        Appearance11.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance11.ImageVAlign = Infragistics.Win.VAlign.Middle
        Appearance11.TextHAlignAsString = "Center"
        Appearance11.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance11
        Me.UltraLabel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel2.Location = New System.Drawing.Point(3, 187)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(24, 24)
        Me.UltraLabel2.TabIndex = 7
        Me.UltraLabel2.Text = "6."
        '
        'UltraPanel2
        '
        '
        'UltraPanel2.ClientArea
        '
        Me.UltraPanel2.ClientArea.Controls.Add(Me.UltraLabel3)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.ucmdSaveRules)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.ucmdApplyRules)
        Me.UltraPanel2.Location = New System.Drawing.Point(33, 187)
        Me.UltraPanel2.Name = "UltraPanel2"
        Me.UltraPanel2.Size = New System.Drawing.Size(360, 24)
        Me.UltraPanel2.TabIndex = 4
        '
        'UltraLabel3
        '
        Appearance12.TextHAlignAsString = "Center"
        Appearance12.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance12
        Me.UltraLabel3.Location = New System.Drawing.Point(111, 0)
        Me.UltraLabel3.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(59, 24)
        Me.UltraLabel3.TabIndex = 6
        Me.UltraLabel3.Text = "Or"
        '
        'ucmdSaveRules
        '
        Me.ucmdSaveRules.Enabled = False
        Me.ucmdSaveRules.Location = New System.Drawing.Point(176, 0)
        Me.ucmdSaveRules.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.ucmdSaveRules.Name = "ucmdSaveRules"
        Me.ucmdSaveRules.Size = New System.Drawing.Size(146, 24)
        Me.ucmdSaveRules.TabIndex = 3
        Me.ucmdSaveRules.Text = "Save rules to file..."
        UltraToolTipInfo13.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo13.ToolTipText = ""
        UltraToolTipInfo13.ToolTipTitle = ""
        Me.uttmMvdXml.SetUltraToolTip(Me.ucmdSaveRules, UltraToolTipInfo13)
        '
        'ucmdApplyRules
        '
        Me.ucmdApplyRules.Enabled = False
        Me.ucmdApplyRules.Location = New System.Drawing.Point(0, 0)
        Me.ucmdApplyRules.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.ucmdApplyRules.Name = "ucmdApplyRules"
        Me.ucmdApplyRules.Size = New System.Drawing.Size(105, 24)
        Me.ucmdApplyRules.TabIndex = 5
        Me.ucmdApplyRules.Text = "Apply rules ->"
        UltraToolTipInfo14.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo14.ToolTipText = "Apply the concept template rules on all objects in the current model"
        UltraToolTipInfo14.ToolTipTitle = ""
        Me.uttmMvdXml.SetUltraToolTip(Me.ucmdApplyRules, UltraToolTipInfo14)
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.ussTemplateGroups)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(763, 431)
        '
        'ussTemplateGroups
        '
        Me.ussTemplateGroups.AllowAddWorksheet = False
        Me.ussTemplateGroups.AllowDeleteWorksheet = False
        Me.ussTemplateGroups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ussTemplateGroups.Location = New System.Drawing.Point(0, 0)
        Me.ussTemplateGroups.Name = "ussTemplateGroups"
        Me.ussTemplateGroups.Size = New System.Drawing.Size(763, 431)
        Me.ussTemplateGroups.TabIndex = 1
        Me.ussTemplateGroups.TextRenderingMode = Infragistics.Win.TextRenderingMode.GDIPlus
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.ussTemplateRules)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(763, 431)
        '
        'ussTemplateRules
        '
        Me.ussTemplateRules.AllowAddWorksheet = False
        Me.ussTemplateRules.AllowDeleteWorksheet = False
        Me.ussTemplateRules.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ussTemplateRules.Location = New System.Drawing.Point(0, 0)
        Me.ussTemplateRules.Name = "ussTemplateRules"
        Me.ussTemplateRules.Size = New System.Drawing.Size(763, 431)
        Me.ussTemplateRules.TabIndex = 2
        Me.ussTemplateRules.TextRenderingMode = Infragistics.Win.TextRenderingMode.GDIPlus
        '
        'utcMvdXml
        '
        Me.utcMvdXml.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.utcMvdXml.Controls.Add(Me.UltraTabPageControl1)
        Me.utcMvdXml.Controls.Add(Me.UltraTabPageControl2)
        Me.utcMvdXml.Controls.Add(Me.UltraTabPageControl3)
        Me.utcMvdXml.Dock = System.Windows.Forms.DockStyle.Fill
        Me.utcMvdXml.Location = New System.Drawing.Point(0, 0)
        Me.utcMvdXml.Name = "utcMvdXml"
        Me.utcMvdXml.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.utcMvdXml.Size = New System.Drawing.Size(767, 457)
        Me.utcMvdXml.TabIndex = 5
        Me.utcMvdXml.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopLeft
        UltraTab1.Key = ""
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Generate file..."
        UltraTab2.Key = "Template groups"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "Template groups"
        UltraTab3.Key = ""
        UltraTab3.TabPage = Me.UltraTabPageControl3
        UltraTab3.Text = ""
        Me.utcMvdXml.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(763, 431)
        '
        'uttmMvdXml
        '
        Me.uttmMvdXml.AutoPopDelay = 10000
        Me.uttmMvdXml.ContainingControl = Me
        Me.uttmMvdXml.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        '
        'upTemplateTemplate
        '
        '
        'upTemplateTemplate.ClientArea
        '
        Me.upTemplateTemplate.ClientArea.Controls.Add(Me.utxtCustomTemplateFile)
        Me.upTemplateTemplate.ClientArea.Controls.Add(Me.ulblCustomTemplateFile)
        Me.upTemplateTemplate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.upTemplateTemplate.Location = New System.Drawing.Point(399, 187)
        Me.upTemplateTemplate.Name = "upTemplateTemplate"
        Me.upTemplateTemplate.Size = New System.Drawing.Size(361, 24)
        Me.upTemplateTemplate.TabIndex = 6
        '
        'utxtCustomTemplateFile
        '
        Me.utxtCustomTemplateFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance13.TextHAlignAsString = "Center"
        Appearance13.TextVAlignAsString = "Middle"
        EditorButton1.Appearance = Appearance13
        EditorButton1.Key = "Browse"
        EditorButton1.Text = "Browse"
        Me.utxtCustomTemplateFile.ButtonsRight.Add(EditorButton1)
        Me.utxtCustomTemplateFile.Location = New System.Drawing.Point(155, 3)
        Me.utxtCustomTemplateFile.Name = "utxtCustomTemplateFile"
        Me.utxtCustomTemplateFile.NullText = "(optional)"
        Appearance14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.utxtCustomTemplateFile.NullTextAppearance = Appearance14
        Me.utxtCustomTemplateFile.Size = New System.Drawing.Size(203, 21)
        Me.utxtCustomTemplateFile.TabIndex = 1
        '
        'ulblCustomTemplateFile
        '
        Appearance15.TextVAlignAsString = "Middle"
        Me.ulblCustomTemplateFile.Appearance = Appearance15
        Me.ulblCustomTemplateFile.Location = New System.Drawing.Point(7, 2)
        Me.ulblCustomTemplateFile.Name = "ulblCustomTemplateFile"
        Me.ulblCustomTemplateFile.Size = New System.Drawing.Size(142, 23)
        Me.ulblCustomTemplateFile.TabIndex = 0
        Me.ulblCustomTemplateFile.Text = "Custom template file"
        '
        'controlMvdXml
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.utcMvdXml)
        Me.Name = "controlMvdXml"
        Me.Size = New System.Drawing.Size(767, 457)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.tlpGenerate.ResumeLayout(False)
        Me.tlpGenerate.PerformLayout()
        CType(Me.uchkValidation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uceExchangeRequirements, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkTrim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkMissingProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uceModelViews, System.ComponentModel.ISupportInitialize).EndInit()
        Me.upOptions.ClientArea.ResumeLayout(False)
        Me.upOptions.ResumeLayout(False)
        Me.upPsetPrefix.ClientArea.ResumeLayout(False)
        Me.upPsetPrefix.ClientArea.PerformLayout()
        Me.upPsetPrefix.ResumeLayout(False)
        CType(Me.utxtPsetPrefix, System.ComponentModel.ISupportInitialize).EndInit()
        Me.upQsetPrefix.ClientArea.ResumeLayout(False)
        Me.upQsetPrefix.ClientArea.PerformLayout()
        Me.upQsetPrefix.ResumeLayout(False)
        CType(Me.utxtQuantitySetPrefix, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel2.ClientArea.ResumeLayout(False)
        Me.UltraPanel2.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.ussTemplateGroups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        CType(Me.ussTemplateRules, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utcMvdXml, System.ComponentModel.ISupportInitialize).EndInit()
        Me.utcMvdXml.ResumeLayout(False)
        Me.upTemplateTemplate.ClientArea.ResumeLayout(False)
        Me.upTemplateTemplate.ClientArea.PerformLayout()
        Me.upTemplateTemplate.ResumeLayout(False)
        CType(Me.utxtCustomTemplateFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ucmdLoad As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ussTemplateGroups As Infragistics.Win.UltraWinSpreadsheet.UltraSpreadsheet
    Friend WithEvents uceExchangeRequirements As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents uceModelViews As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents ucmdSaveGroups As Infragistics.Win.Misc.UltraButton
    Friend WithEvents upOptions As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents uchkValidation As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents uchkTrim As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents uchkMissingProperties As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents ucmdApplyGroups As Infragistics.Win.Misc.UltraButton
    Friend WithEvents utcMvdXml As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tlpGenerate As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ulblSteps As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ulblSettings As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ulblStep1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ulblStep2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ulblStep3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ulblStep5Or As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ulblStep4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ulblStep5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ucmdGenerate As Infragistics.Win.Misc.UltraButton
    Friend WithEvents uttmMvdXml As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents upPsetPrefix As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents utxtPsetPrefix As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents ulblPsetPrefix As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents upQsetPrefix As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents utxtQuantitySetPrefix As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents ulblQtoSetPrefix As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraPanel2 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ucmdSaveRules As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ucmdApplyRules As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ussTemplateRules As Infragistics.Win.UltraWinSpreadsheet.UltraSpreadsheet
    Friend WithEvents upTemplateTemplate As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents utxtCustomTemplateFile As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents ulblCustomTemplateFile As Infragistics.Win.Misc.UltraLabel

End Class
End Namespace
