Imports Belritro.Simplebim.Developer.Core.DataCube
Imports Belritro.Simplebim.Developer.Desktop.Players
Imports Belritro.Simplebim.Editor.Desktop.Common
Imports Simplebim.mvdXML

''' <summary>
''' Example host: does the host's part for the add-in and no more. It creates the main window and
''' a player on an empty model, starts the add-in's modules, and shows the palette in the window.
''' </summary>
Module Program

    Sub Main()
        Application.EnableVisualStyles()
        Dim frame As New Form With {.Text = "mvdXML example host", .Size = New Size(800, 520)}
        Broker.Frame = frame
        Dim player As New SingleModelPlayer(New DataModelView.ModelView(New DataModel.Model()))

        Dim addon As New addonMvdXml()
        addon.ApplicationStartup()
        Dim workspace As New workspaceMvdXml()
        Dim palette As New paletteMvdXml()
        Console.WriteLine("Add-in {0}: enabled {1}", addon.Name, addon.Enabled)
        Console.WriteLine("Workspace {0}: enabled {1}", workspace.Name, workspace.Enabled)
        Console.WriteLine("Palette {0}: enabled {1}", palette.Name, palette.Enabled)
        If workspace.Enabled Then
            Console.WriteLine("Workspace layout {0}", workspace.Layout.Guid)
        End If

        palette.SetPlayer(player)
        palette.Load()
        Dim control As UserControl = palette.UserControl
        control.Dock = DockStyle.Fill
        frame.Controls.Add(control)
        AddHandler frame.FormClosed, Sub(sender, e)
                                         palette.Unload()
                                         addon.ApplicationClose()
                                     End Sub
        Application.Run(frame)
    End Sub

End Module
