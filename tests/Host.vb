Imports Belritro.Simplebim.Developer.Core
Imports Belritro.Simplebim.Developer.Core.DataCube
Imports Belritro.Simplebim.Developer.Desktop.Players
Imports Belritro.Simplebim.Editor.Desktop.Common
Imports Simplebim.mvdXML

''' <summary>
''' The add-in's palette joined as the example host joins it, shown in a host window that each test
''' closes again, and answers to the modal dialogs that a click opens.
''' </summary>
Public MustInherit Class PaletteTest
    Implements IDisposable

    Private ReadOnly _frames As New List(Of Form)
    Protected ReadOnly Palette As New paletteMvdXml()
    Protected ReadOnly Control As controlMvdXml

    ''' <summary>Mono's file dialog falls back to the desktop folder when the folder it remembers is
    ''' gone, and refuses to open any path while that folder is missing too: a desktop has one.</summary>
    Shared Sub New()
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
    End Sub

    Protected Sub New()
        Control = Show(Palette)
    End Sub

    ''' <summary>SetPlayer on an empty model, Load, and the palette's control docked in a new host window.</summary>
    Protected Function Show(palette As paletteMvdXml) As controlMvdXml
        Dim frame As New Form()
        _frames.Add(frame)
        Broker.Frame = frame
        palette.SetPlayer(New SingleModelPlayer(New DataModelView.ModelView(New DataModel.Model())))
        palette.Load()
        Dim shown As controlMvdXml = DirectCast(palette.UserControl, controlMvdXml)
        shown.Dock = DockStyle.Fill
        frame.Controls.Add(shown)
        frame.Show()
        Return shown
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _frames.ForEach(Sub(frame) frame.Dispose())
    End Sub

    Protected Shared Function DataFile(name As String) As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", name)
    End Function

    Protected Shared Function PrivateField(Of T)(instance As Object, name As String) As T
        Return DirectCast(instance.GetType().GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(instance), T)
    End Function

    ''' <summary>
    ''' Clicks the button and hands each modal dialog that opens meanwhile, in turn, to the next
    ''' answer; one beyond the answers is closed. Returns how many dialogs opened.
    ''' </summary>
    Protected Shared Function Click(button As Button, ParamArray answers As Action(Of Form)()) As Integer
        Dim answered As New List(Of Form)
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       Dim dialog As Form = System.Windows.Forms.Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(form) form.Modal AndAlso form.Visible AndAlso Not answered.Contains(form))
                                       If dialog Is Nothing Then Return
                                       answered.Add(dialog)
                                       If answered.Count > answers.Length Then
                                           dialog.Close()
                                       Else
                                           answers(answered.Count - 1)(dialog)
                                       End If
                                   End Sub
            timer.Start()
            button.PerformClick()
        End Using
        Return answered.Count
    End Function

    ''' <summary>Types the path into a file dialog and accepts it.</summary>
    Protected Shared Function ChooseFile(path As String) As Action(Of Form)
        Return Sub(dialog)
                   FileNameBox(dialog).Text = path
                   DirectCast(dialog.AcceptButton, Button).PerformClick()
               End Sub
    End Function

    Protected Shared Function FileNameBox(dialog As Form) As ComboBox
        Return dialog.Controls.OfType(Of ComboBox)().Single(Function(box) box.DropDownStyle = ComboBoxStyle.DropDown)
    End Function

    Protected Shared ReadOnly CloseIt As Action(Of Form) = Sub(dialog) dialog.Close()

    ''' <summary>Loads the mvdXML file the way the user does: "Load file..." and the file dialog.</summary>
    Protected Sub LoadFile(path As String)
        Assert.Equal(1, Click(Control.ucmdLoad, ChooseFile(path)))
    End Sub

End Class

''' <summary>Collects the host's event log items while it lives.</summary>
Friend Class EventLogRecorder
    Implements IDisposable

    Friend ReadOnly Items As New List(Of EventLogItemEventArgs)

    Friend Sub New()
        AddHandler Application.EventLogItemAdded, AddressOf Items.Add
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        RemoveHandler Application.EventLogItemAdded, AddressOf Items.Add
    End Sub
End Class
