Imports System.Drawing.Printing
Imports TORTERIO

''' <summary>Needs the PDF printer that .ci/run sets up with CUPS.</summary>
Public Class PrinterSettingsTests
    Private Shared Function Find(Of T As Control)(parent As Control, name As String) As T
        Return parent.Controls.Find(name, True).OfType(Of T).Single()
    End Function

    <Fact>
    Public Sub PanelShowsAndChangesTheInstalledPrinter()
        Dim settings As New PrinterSettings With {.PrinterName = "PDF"}
        Assert.True(settings.IsValid)
        ' The PDF printer's own 300 dpi; once another document was printed, Mono's default is a
        ' resolution the printer doesn't list.
        settings.DefaultPageSettings.PrinterResolution = settings.PrinterResolutions.Cast(Of PrinterResolution).Single(Function(r) r.X = 300)
        Using form As New Form
            ' Assigned before the panel is shown, as the example does.
            Dim panel As New ucPrinterSettings With {.PrinterSettings = settings}
            form.Controls.Add(panel)
            form.Show()
            Dim changes = 0
            AddHandler panel.PrinterSettingsChanged, Sub(s, e) changes += 1

            Assert.Equal("PDF", Find(Of ComboBox)(panel, "cmbPrinter").SelectedItem)
            ' The panel opens at the settings' resolution.
            Assert.Equal("Custom (300 dpi)", Find(Of ComboBox)(panel, "cmbQuality").Text)
            Dim paper = Find(Of ComboBox)(panel, "cmbPaper")
            ' Mono lists most CUPS paper sizes with Kind Custom: they are told apart by name here.
            Assert.Contains(paper.Items.Cast(Of PaperSize), Function(p) p.PaperName = "A4")

            Find(Of ComboBox)(panel, "cmbOrientation").SelectedItem = "Querformat"
            Assert.True(settings.DefaultPageSettings.Landscape)
            paper.SelectedItem = paper.Items.Cast(Of PaperSize).First(Function(p) p.PaperName = "A5")
            Assert.Equal("A5", settings.DefaultPageSettings.PaperSize.PaperName)
            Find(Of NumericUpDown)(panel, "numLeft").Value = 20
            Assert.Equal(79, settings.DefaultPageSettings.Margins.Left)
            Assert.True(changes >= 3)
        End Using
    End Sub
End Class
