Imports Xunit

Public Class StartTests
    <Fact>
    Public Sub StartsBehindTheLicenceCheckInSimulationMode()
        Dim f = MainWindow.Open()
        ' The scope stand-in answered, its options hold no licence, so the start says so and simulates.
        Assert.Contains(Ui.Messages, Function(m) m.Contains("No Valid License Located"))
        Assert.Equal(DataInputSource.Simulated, MainWindow.StartInput)
        Ui.Run(Sub()
                   Assert.True(f.Visible)
                   Assert.Same(f.PanelChart, Globals.chart.Parent)
                   Assert.Equal(6, f.DisplaySelect.Items.Count)
                   Assert.True(f.FileToolStripMenuItem.DropDownItems.Count > 0)
               End Sub)
    End Sub
End Class
