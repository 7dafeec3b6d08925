' Stand-in for Infragistics' WinForms controls (Misc, UltraWinEditors, UltraWinTabControl, UltraWinTabs and
' UltraWinToolTip): thin subclasses of the Windows Forms controls they stand for, only the members the
' add-in calls.

Namespace Infragistics.Win.Misc

    Public Class UltraButton
        Inherits System.Windows.Forms.Button
    End Class

    Public Class UltraLabel
        Inherits System.Windows.Forms.Label

        Private _appearance As Infragistics.Win.Appearance

        ''' <summary>Applies the appearance's font size, text alignment and fore color when set.</summary>
        Public Property Appearance As Infragistics.Win.Appearance
            Get
                Return Me._appearance
            End Get
            Set(value As Infragistics.Win.Appearance)
                Me._appearance = value
                If value IsNot Nothing Then
                    Me.Font = value.GetFont(Me.Font)
                    Me.TextAlign = value.GetTextAlign(Me.TextAlign)
                    Me.ForeColor = value.GetForeColor(Me.ForeColor)
                End If
            End Set
        End Property

    End Class

    ''' <summary>A panel whose child controls go into ClientArea, a panel filling it.</summary>
    Public Class UltraPanel
        Inherits System.Windows.Forms.Panel

        Private ReadOnly _clientArea As New System.Windows.Forms.Panel()

        Public Sub New()
            Me._clientArea.Dock = System.Windows.Forms.DockStyle.Fill
            Me.Controls.Add(Me._clientArea)
        End Sub

        Public ReadOnly Property ClientArea As System.Windows.Forms.Panel
            Get
                Return Me._clientArea
            End Get
        End Property

        ''' <summary>Sizes ClientArea at once, not only at the next layout: the designer anchors the
        ''' children while this panel's layout is suspended, so they must see the final size.</summary>
        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            Me._clientArea.Bounds = Me.DisplayRectangle
        End Sub

    End Class

End Namespace

Namespace Infragistics.Win.UltraWinEditors

    Public Class UltraCheckEditor
        Inherits System.Windows.Forms.CheckBox
        Implements System.ComponentModel.ISupportInitialize

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

    End Class

    ''' <summary>A ComboBox listing ValueListItems. SelectionChanged is raised whenever an item gets
    ''' selected, by the user or by code, but not when the selection is lost (e.g. by Items.Clear).</summary>
    Public Class UltraComboEditor
        Inherits System.Windows.Forms.ComboBox
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly _items As Infragistics.Win.ValueListItemsCollection
        Private _dropDownStyle As Infragistics.Win.DropDownStyle
        Private _clearing As Boolean

        Public Event SelectionChanged As EventHandler

        Public Sub New()
            Me._items = New Infragistics.Win.ValueListItemsCollection(Me)
        End Sub

        Public Shadows ReadOnly Property Items As Infragistics.Win.ValueListItemsCollection
            Get
                Return Me._items
            End Get
        End Property

        Public Shadows Property SelectedItem As Infragistics.Win.ValueListItem
            Get
                Return TryCast(MyBase.SelectedItem, Infragistics.Win.ValueListItem)
            End Get
            Set(value As Infragistics.Win.ValueListItem)
                MyBase.SelectedItem = value
            End Set
        End Property

        Public Shadows Property DropDownStyle As Infragistics.Win.DropDownStyle
            Get
                Return Me._dropDownStyle
            End Get
            Set(value As Infragistics.Win.DropDownStyle)
                Me._dropDownStyle = value
                MyBase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
            End Set
        End Property

        ''' <summary>Kept only; the stand-in shows an empty box when nothing is selected.</summary>
        Public Property NullText As String

        Friend ReadOnly Property BaseItems As System.Windows.Forms.ComboBox.ObjectCollection
            Get
                Return MyBase.Items
            End Get
        End Property

        Friend Sub ClearItems()
            Me._clearing = True
            Try
                MyBase.Items.Clear()
                Me.Text = String.Empty
            Finally
                Me._clearing = False
            End Try
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If Not Me._clearing AndAlso MyBase.SelectedIndex >= 0 Then
                RaiseEvent SelectionChanged(Me, EventArgs.Empty)
            End If
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

    End Class

    ''' <summary>A TextBox raising ValueChanged when its text changes; the buttons added to
    ''' ButtonsRight show as small buttons at its right and raise EditorButtonClick.</summary>
    Public Class UltraTextEditor
        Inherits System.Windows.Forms.TextBox
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly _buttonsRight As EditorButtonsCollection

        Public Event ValueChanged As EventHandler
        Public Event EditorButtonClick(sender As Object, e As EditorButtonEventArgs)

        Public Sub New()
            Me._buttonsRight = New EditorButtonsCollection(Me)
        End Sub

        Public ReadOnly Property ButtonsRight As EditorButtonsCollection
            Get
                Return Me._buttonsRight
            End Get
        End Property

        ''' <summary>Kept only; the stand-in shows an empty box when there is no text.</summary>
        Public Property NullText As String

        ''' <summary>Kept only, like NullText.</summary>
        Public Property NullTextAppearance As Infragistics.Win.Appearance

        ''' <summary>The button is as high as the text box's client area; Mono's Button draws no
        ''' caption at that height, so the caption is drawn here, centred.</summary>
        Friend Sub AddButton(button As EditorButton)
            Dim caption As String = If(button.Text, String.Empty)
            Dim control As New System.Windows.Forms.Button()
            control.AccessibleName = caption
            control.BackColor = System.Drawing.SystemColors.Control
            control.ForeColor = System.Drawing.SystemColors.ControlText
            control.Width = System.Windows.Forms.TextRenderer.MeasureText(caption, Me.Font).Width + 12
            control.Dock = System.Windows.Forms.DockStyle.Right
            control.Cursor = System.Windows.Forms.Cursors.Default
            control.TabStop = False
            AddHandler control.Paint, Sub(sender As Object, e As System.Windows.Forms.PaintEventArgs) System.Windows.Forms.TextRenderer.DrawText(e.Graphics, caption, control.Font, control.ClientRectangle, control.ForeColor, System.Windows.Forms.TextFormatFlags.HorizontalCenter Or System.Windows.Forms.TextFormatFlags.VerticalCenter)
            AddHandler control.Click, Sub() RaiseEvent EditorButtonClick(Me, New EditorButtonEventArgs())
            Me.Controls.Add(control)
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

    End Class

    ''' <summary>A button of a text editor, shown with its Text when added to ButtonsRight. Its
    ''' Appearance is kept only: the caption is always centred.</summary>
    Public Class EditorButton

        Public Sub New(key As String)
            Me.Key = key
        End Sub

        Public Property Key As String
        Public Property Text As String
        Public Property Appearance As Infragistics.Win.Appearance

    End Class

    Public Class EditorButtonsCollection

        Private ReadOnly _owner As UltraTextEditor

        Friend Sub New(owner As UltraTextEditor)
            Me._owner = owner
        End Sub

        ''' <summary>Set the button's Text and Appearance before adding it.</summary>
        Public Sub Add(button As EditorButton)
            Me._owner.AddButton(button)
        End Sub

    End Class

    Public Class EditorButtonEventArgs
        Inherits EventArgs
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinTabs

    Public Enum TabOrientation
        TopLeft
    End Enum

End Namespace

Namespace Infragistics.Win.UltraWinTabControl

    ''' <summary>A TabControl showing one tab per UltraTab, each hosting the tab's page control.
    ''' Page controls added through Controls.Add are only shown once a tab in Tabs refers to them.</summary>
    Public Class UltraTabControl
        Inherits System.Windows.Forms.TabControl
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly _tabs As UltraTabsCollection
        Private _tabOrientation As Infragistics.Win.UltraWinTabs.TabOrientation

        Public Sub New()
            Me._tabs = New UltraTabsCollection(Me)
        End Sub

        Public ReadOnly Property Tabs As UltraTabsCollection
            Get
                Return Me._tabs
            End Get
        End Property

        ''' <summary>Kept only; the stand-in shows no shared controls.</summary>
        Public Property SharedControlsPage As UltraTabSharedControlsPage

        Public Property TabOrientation As Infragistics.Win.UltraWinTabs.TabOrientation
            Get
                Return Me._tabOrientation
            End Get
            Set(value As Infragistics.Win.UltraWinTabs.TabOrientation)
                Me._tabOrientation = value
                Me.Alignment = System.Windows.Forms.TabAlignment.Top
            End Set
        End Property

        ''' <summary>The tab page starts at the page control's size, so the page control does not
        ''' shrink to a new TabPage's default size, which would squeeze its anchored children.</summary>
        Friend Sub AddTab(tab As UltraTab)
            Dim host As New System.Windows.Forms.TabPage(tab.Text)
            If tab.TabPage IsNot Nothing Then
                host.Size = tab.TabPage.Size
                tab.TabPage.Dock = System.Windows.Forms.DockStyle.Fill
                host.Controls.Add(tab.TabPage)
            End If
            Me.TabPages.Add(host)
        End Sub

        Protected Overrides Function CreateControlsInstance() As System.Windows.Forms.Control.ControlCollection
            Return New PageControlCollection(Me)
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso Me.SharedControlsPage IsNot Nothing Then
                Me.SharedControlsPage.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ''' <summary>Takes the designer's Controls.Add of page controls, which a TabControl would
        ''' refuse; they are placed into tab pages by Tabs.AddRange instead.</summary>
        Private Class PageControlCollection
            Inherits System.Windows.Forms.TabControl.ControlCollection

            Public Sub New(owner As System.Windows.Forms.TabControl)
                MyBase.New(owner)
            End Sub

            Public Overrides Sub Add(value As System.Windows.Forms.Control)
                If TypeOf value Is System.Windows.Forms.TabPage Then
                    MyBase.Add(value)
                End If
            End Sub

        End Class

    End Class

    Public Class UltraTabsCollection

        Private ReadOnly _owner As UltraTabControl

        Friend Sub New(owner As UltraTabControl)
            Me._owner = owner
        End Sub

        ''' <summary>Set each tab's Text and TabPage before adding it.</summary>
        Public Sub AddRange(tabs As UltraTab())
            For Each tab As UltraTab In tabs
                Me._owner.AddTab(tab)
            Next
        End Sub

    End Class

    Public Class UltraTab
        Public Property Key As String
        Public Property Text As String
        Public Property TabPage As UltraTabPageControl
    End Class

    Public Class UltraTabPageControl
        Inherits System.Windows.Forms.Panel
    End Class

    Public Class UltraTabSharedControlsPage
        Inherits System.Windows.Forms.Panel
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinToolTip

    ''' <summary>Tooltip text and title of a control. The last argument of the constructor is accepted
    ''' and ignored.</summary>
    Public Class UltraToolTipInfo

        Public Sub New(toolTipText As String, toolTipImage As Infragistics.Win.ToolTipImage, toolTipTitle As String, enabled As Infragistics.Win.DefaultableBoolean)
            Me.ToolTipText = toolTipText
            Me.ToolTipImage = toolTipImage
            Me.ToolTipTitle = toolTipTitle
        End Sub

        Public Property ToolTipText As String
        Public Property ToolTipTitle As String
        ''' <summary>Kept only.</summary>
        Public Property ToolTipImage As Infragistics.Win.ToolTipImage

    End Class

    ''' <summary>Shows each control's UltraToolTipInfo through a Windows Forms ToolTip: the title, if
    ''' any, on the first line and the text below it.</summary>
    Public Class UltraToolTipManager
        Inherits System.ComponentModel.Component

        Private ReadOnly _toolTip As New System.Windows.Forms.ToolTip()
        Private ReadOnly _infos As New System.Collections.Generic.Dictionary(Of System.Windows.Forms.Control, UltraToolTipInfo)

        Public Sub New(container As System.ComponentModel.IContainer)
            container.Add(Me)
        End Sub

        Public Property AutoPopDelay As Integer
            Get
                Return Me._toolTip.AutoPopDelay
            End Get
            Set(value As Integer)
                Me._toolTip.AutoPopDelay = value
            End Set
        End Property

        ''' <summary>Kept only.</summary>
        Public Property ContainingControl As System.Windows.Forms.ContainerControl

        ''' <summary>Kept only.</summary>
        Public Property ToolTipImage As Infragistics.Win.ToolTipImage

        ''' <summary>Nothing removes the control's tooltip. The text shown is read from the info now,
        ''' so set the info's text and title first.</summary>
        Public Sub SetUltraToolTip(control As System.Windows.Forms.Control, info As UltraToolTipInfo)
            If info Is Nothing Then
                Me._infos.Remove(control)
                Me._toolTip.SetToolTip(control, Nothing)
                Return
            End If
            Me._infos(control) = info
            Dim lines As New System.Collections.Generic.List(Of String)
            If Not String.IsNullOrEmpty(info.ToolTipTitle) Then lines.Add(info.ToolTipTitle)
            If Not String.IsNullOrEmpty(info.ToolTipText) Then lines.Add(info.ToolTipText)
            Me._toolTip.SetToolTip(control, String.Join(Environment.NewLine, lines))
        End Sub

        ''' <summary>The info last set for the control, or Nothing.</summary>
        Public Function GetUltraToolTip(control As System.Windows.Forms.Control) As UltraToolTipInfo
            Dim info As UltraToolTipInfo = Nothing
            Me._infos.TryGetValue(control, info)
            Return info
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Me._toolTip.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
