''' <summary>
''' Does the host's part: loads the settings from the file named as the argument, shows them in a
''' property grid and writes them back to the file when the window is closed.
''' </summary>
Module Program
    Sub Main(args As String())
        Dim FilePath As String = args(0)
        Dim Settings = clsPluginSettings_IBS_Stock.DeserializeFromXML(If(File.Exists(FilePath), File.ReadAllText(FilePath), ""))
        Dim F As New Form With {.Text = "Search Grid Colour settings"}
        F.Controls.Add(New PropertyGrid With {.Dock = DockStyle.Fill, .SelectedObject = Settings})
        AddHandler F.FormClosed, Sub() File.WriteAllText(FilePath, Settings.SerializeToXML())
        Application.Run(F)
    End Sub
End Module
