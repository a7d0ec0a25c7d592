''' <summary>
''' Saves an export. With AutoSave it goes into DefaultFolder under its own name, else the user
''' picks the place; with AskOpen the user is then offered to open it.
''' </summary>
Public Class SaveExcelFileDialog
    Public Shared Property DefaultFolder As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments
    Public Shared Property AskOpen As Boolean = True
    Public Shared Property AutoSave As Boolean = False

    ''' <returns>The saved file, or Nothing when the user cancelled.</returns>
    Public Shared Function SaveMemoryStream(stream As IO.MemoryStream, fileName As String, extension As String) As String
        Dim path As String = IO.Path.Combine(DefaultFolder, fileName)
        If Not AutoSave Then
            Using dlg As New SaveFileDialog
                dlg.InitialDirectory = DefaultFolder
                dlg.FileName = fileName
                dlg.DefaultExt = extension
                dlg.Filter = extension.ToUpper() & "-Datei (*." & extension & ")|*." & extension & "|Alle Dateien (*.*)|*.*"
                If dlg.ShowDialog() <> DialogResult.OK Then Return Nothing
                path = dlg.FileName
            End Using
        End If
        IO.File.WriteAllBytes(path, stream.ToArray())
        If AskOpen AndAlso MsgBox("Die Datei wurde gespeichert:" & vbNewLine & path & vbNewLine & vbNewLine & "Soll sie geöffnet werden?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Process.Start(path)
        End If
        Return path
    End Function
End Class
