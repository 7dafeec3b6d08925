' Builds a single controlMvdXml on first use, bound to the model view that is active in the player
' at that moment, and hands it to the host as this palette's user control. SetPlayer must run
' before Load or before UserControl is read, because creating the control reads the player's
' active model view. Load creates the control if needed and restores its settings. Unload saves
' the settings and then drops both the control and the player, so a later Load needs SetPlayer
' again.
Namespace Simplebim.mvdXML
    Public Class paletteMvdXml
        Implements Belritro.Simplebim.Developer.Desktop.IPaletteModule

        Private _instanceGuid As Guid
        Private _control As controlMvdXml
        Private _player As Belritro.Simplebim.Developer.Desktop.Players.SingleModelPlayer

        Friend Function GetOrCreateControl() As controlMvdXml
            ' Keeps one control per load cycle; after Unload clears it, the next call builds a new
            ' one from the current player's view.
            If _control Is Nothing Then
                ' Fails if _player is Nothing, for example after Unload without a new SetPlayer.
                _control = New controlMvdXml(_player.ActiveModelView.ModelView)
            End If
            Return _control
        End Function

        Public ReadOnly Property Guid As Guid Implements Belritro.Simplebim.Developer.Desktop.IModule.Guid
            Get
                ' A fixed identity, the same for every instance, unlike InstanceGuid.
                Return New Guid("CAD8E7AA-981C-48DD-B66C-E52EC411BC3D")
            End Get
        End Property

        Public ReadOnly Property InstanceGuid As Guid Implements Belritro.Simplebim.Developer.Desktop.IModule.InstanceGuid
            Get
                ' Guid.Empty means no value yet; the first read picks a random Guid and later
                ' reads return that same value for this object.
                If _instanceGuid.Equals(Guid.Empty) Then
                    _instanceGuid = Guid.NewGuid
                End If
                Return _instanceGuid
            End Get
        End Property

        Public ReadOnly Property Name As String Implements Belritro.Simplebim.Developer.Desktop.IModule.Name
            Get
                Return "mvdXML"
            End Get
        End Property

        Public ReadOnly Property Description As String Implements Belritro.Simplebim.Developer.Desktop.IModule.Description
            Get
                Return "Tools for working with the Model View Definition in XML format"
            End Get
        End Property

        Public ReadOnly Property Enabled As Boolean Implements Belritro.Simplebim.Developer.Desktop.IModule.Enabled
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property Image As System.Drawing.Bitmap Implements Belritro.Simplebim.Developer.Desktop.IModule.Image
            Get
                Return My.Resources.Icon
            End Get
        End Property

        Public ReadOnly Property UserControl As System.Windows.Forms.UserControl Implements Belritro.Simplebim.Developer.Desktop.IModule.UserControl
            Get
                Return Me.GetOrCreateControl()
            End Get
        End Property

        Public Sub SetPlayer(player As Belritro.Simplebim.Developer.Desktop.Players.SingleModelPlayer) Implements Belritro.Simplebim.Developer.Desktop.IModule.SetPlayer
            _player = player
        End Sub

        Public Sub Load() Implements Belritro.Simplebim.Developer.Desktop.IModule.Load
            GetOrCreateControl().LoadSettings()
        End Sub

        Public Sub Unload() Implements Belritro.Simplebim.Developer.Desktop.IModule.Unload
            ' Skips saving when no control was ever created, so Unload does not build one just to
            ' save its settings.
            If Not _control Is Nothing Then
                _control.SaveSettings()
                _control = Nothing
            End If
            _player = Nothing
        End Sub
    End Class
End Namespace
