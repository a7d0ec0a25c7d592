Imports TORTERIO.UIIronTextBox

''' <summary>The IronPython console window, typed into as a user types.</summary>
Public Class IronConsoleTests
    ''' <summary>Types a line and presses Enter; returns what the console shows from there on.</summary>
    Private Shared Function Enter(console As IronTextBoxControl, line As String) As String
        Dim box = Part(Of TextBox)(console, "txtConsole")
        Dim before = box.TextLength
        box.AppendText(line)
        GetType(IronTextBoxControl).GetMethod("txtConsole_KeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(console, {box, New KeyEventArgs(Keys.Enter)})
        Return box.Text.Substring(before).Replace(Environment.NewLine, vbLf)
    End Function

    <Fact>
    Public Sub TypedLinesRunAndShowTheirOutputOrErrorThenANewPrompt()
        Using window As New FIpyIW
            window.Show()
            Application.DoEvents()
            Dim console = window.IpyConsole
            Assert.Equal("print(6*7)" & vbLf & "42" & vbLf & ">>> ", Enter(console, "print(6*7)"))
            ' TORTERIO was loaded into the engine when the window opened.
            Assert.Contains(vbLf & "x" & vbLf, Enter(console, "from TORTERIO.UIIronTextBox import CommandEnteredEventArgs; print(CommandEnteredEventArgs('x').Command)"))
            Dim failed = Enter(console, "1/0")
            Assert.Contains("ZeroDivisionError", failed)
            Assert.EndsWith(vbLf & ">>> ", failed)
            ' A block runs after the empty line that ends it; the console goes on after the error.
            Assert.EndsWith("... ", Enter(console, "def twice(n):"))
            Enter(console, "    return 2 * n")
            Assert.Equal(vbLf & ">>> ", Enter(console, ""))
            Assert.Equal("twice(7)" & vbLf & "14" & vbLf & ">>> ", Enter(console, "twice(7)"))
        End Using
    End Sub
End Class
