Imports TORTERIO

Public Class ToolStripTests
    <Fact>
    Public Sub ToolStripPaintsTheGreyGradientAndLabelExLetsKeysThrough()
        Using form As New Form With {.Width = 300, .Height = 120}
            Dim strip As New TORTERIOToolStrip
            strip.Items.Add("Speichern")
            Dim label As New TORTERIOLabelEx With {.Text = "Hinweis", .Top = 50}
            Dim box As New TextBox With {.Top = 80}
            form.Controls.AddRange({strip, label, box})
            form.Show()
            ' The strip uses TORTERIOToolStripRenderer once it is shown.
            Assert.IsType(Of TORTERIOToolStripRenderer)(strip.Renderer)

            Using bmp As New Bitmap(strip.Width, strip.Height)
                strip.DrawToBitmap(bmp, New Rectangle(Point.Empty, bmp.Size))
                ' The sample is taken near the right edge at mid height, away from the item text.
                Dim pixel = bmp.GetPixel(strip.Width - 5, strip.Height \ 2)
                ' Equal red, green and blue between 220 and 250 mean a light grey.
                Assert.InRange(CInt(pixel.R), 220, 250)
                Assert.Equal(pixel.R, pixel.G)
                Assert.Equal(pixel.G, pixel.B)
                ' The top is darker than the bottom, so the gradient lightens downward.
                Assert.True(bmp.GetPixel(strip.Width - 5, 2).R < bmp.GetPixel(strip.Width - 5, strip.Height - 3).R)
            End Using

            ' The message is &H100, WM_KEYDOWN, for key A aimed at the text box. PreFilterMessage
            ' returning False lets it through to the box.
            Dim keyDown As Message = Message.Create(box.Handle, &H100, New IntPtr(Keys.A), IntPtr.Zero)
            Assert.False(label.PreFilterMessage(keyDown))
        End Using
    End Sub
End Class
