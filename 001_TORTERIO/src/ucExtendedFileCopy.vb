' A WinForms user control that lets the user choose a source and a target folder, check the folder
' structure through an ExtendedFileCopy object, fix conflicting paths, and then copy with progress
' shown. Copying is only enabled after CheckFolderStructure or CheckPathlength returns True.
' Otherwise the conflicted elements are bound to the grid, where each one can be edited. Progress
' comes in through the FileCopied and CopyFinished events of the current object, and completion is
' passed on as StukturCopyFinished. The whole object can be saved to and loaded from XML, and
' loading replaces it, so the event handlers have to be moved to the new instance.
Imports TORTERIO.ExtendedFileCopy

Public Class ucExtendedFileCopy

    ''' <summary>
    ''' The one copy object this control drives. It holds the settings, the checked elements and the
    ''' conflict list, and LoadElements swaps it for a deserialized instance.
    ''' </summary>
    Private m_OrdnerCheck As New ExtendedFileCopy

#Region "Properties"
    ''' <summary>
    ''' Both properties read and write the text boxes directly, so the folder check always uses
    ''' whatever the boxes hold when it runs.
    ''' </summary>
    Public Property QuellOrdner As String
        Get
            Return tbQuellOrdner.Text
        End Get
        Set(value As String)
            tbQuellOrdner.Text = value
        End Set
    End Property
    Public Property ZielOrdner As String
        Get
            Return tbZielOrdner.Text
        End Get
        Set(value As String)
            tbZielOrdner.Text = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Raised from CopyFinished after the inputs are re-enabled, with canceled passed through
    ''' unchanged from the copy object.
    ''' </summary>
    Public Event StukturCopyFinished(canceled As Boolean)

    Public Sub New()
        InitializeComponent()

        ' The grid uses designer columns, which are looked up later by name (colPath, colEdit), so
        ' generating columns from the bound list is turned off.
        dgvConflicted.AutoGenerateColumns = False

        ' If these defaults differ from the designer values, the CheckedChanged and ValueChanged
        ' handlers fire and write the same values back into m_OrdnerCheck.
        cbOverwrite.Checked = m_OrdnerCheck.Overwrite
        nudLength.Value = m_OrdnerCheck.PathLength
        ' These handlers are bound to this instance only, which is why LoadElements detaches them
        ' before replacing m_OrdnerCheck and attaches them again afterwards.
        AddHandler m_OrdnerCheck.FileCopied, AddressOf FileCopyied
        AddHandler m_OrdnerCheck.CopyFinished, AddressOf CopyFinished
    End Sub
    Private Sub bCheckFolder_Click(sender As Object, e As EventArgs) Handles bCheckFolder.Click
        Try
            ' Copying is disabled before the check, so if CheckFolderStructure throws, the copy
            ' button stays off.
            bCopy.Enabled = False
            dgvConflicted.Enabled = False
            pCopy.Visible = False

            If m_OrdnerCheck.CheckFolderStructure(tbQuellOrdner.Text, tbZielOrdner.Text) Then
                bCopy.Enabled = True
                MsgBox("Die Ordnerstruktur kann jetzt kopiert werden.", MsgBoxStyle.Information)
            Else ' -> Konflikt
                dgvConflicted.DataSource = m_OrdnerCheck.ConflictedElements
                dgvConflicted.Enabled = True
            End If
        Catch ex As Exception
            MsgBox("Fehler beim prüfen der Struktur!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    Private Sub dgvConflicted_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvConflicted.CellContentClick
        Try
            ' Clicks on a header give an index of -1, and these are ignored here.
            If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then
                If dgvConflicted.Columns(e.ColumnIndex).Name = colEdit.Name Then
                    ' The path shown in the colPath cell of the clicked row is what FEditPath
                    ' receives for editing.
                    Dim path As String = dgvConflicted(colPath.Name, e.RowIndex).Value
                    Dim editor As New FEditPath(path)
                    If editor.ShowDialog = Windows.Forms.DialogResult.OK And editor.EditedPaths IsNot Nothing Then
                        For Each editedPath In editor.EditedPaths
                            ' Each Key/Value pair from the editor is applied as a rename.
                            ' CheckPathLength then rechecks everything and either enables copying
                            ' or leaves the grid active for more edits.
                            m_OrdnerCheck.RenamePath(editedPath.Key, editedPath.Value, False)
                        Next
                        CheckPathLength()
                    End If
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub
    Private Sub nudLength_ValueChanged(sender As Object, e As EventArgs) Handles nudLength.ValueChanged
        Try
            ' NumericUpDown gives a Decimal, and Convert.ToInt32 rounds it to the nearest whole
            ' number before it is stored as the allowed path length.
            m_OrdnerCheck.PathLength = Convert.ToInt32(nudLength.Value)
        Catch ex As Exception
            MsgBox("Fehler beim setzen der Pfadlänge!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    Private Sub bCopy_Click(sender As Object, e As EventArgs) Handles bCopy.Click
        Try
            bCopy.Enabled = False
            ' This locks the inputs and shows the progress panel. The bar's Maximum is the element
            ' count because FileCopied advances it one step per copied element.
            PrepairForCopy(False)
            pbProgress.Maximum = m_OrdnerCheck.Elements.Count
            ' The inputs are re-enabled in CopyFinished, not here.
            m_OrdnerCheck.CopyStructur()
        Catch ex As Exception
            MsgBox("Fehler beim Kopieren der Daten!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    Private Sub bCancelCopy_Click(sender As Object, e As EventArgs) Handles bCancelCopy.Click
        Try
            m_OrdnerCheck.CancelCopy()
        Catch ex As Exception
            MsgBox("Fehler beim Abbrechen des Kopiervorgangs!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    Private Sub bSelectQuellOrdner_Click(sender As Object, e As EventArgs) Handles bSelectQuellOrdner.Click
        Try
            Dim fbd As New FolderBrowserDialog
            ' The dialog opens at the folder currently typed into the box.
            fbd.SelectedPath = tbQuellOrdner.Text
            If fbd.ShowDialog = DialogResult.OK Then
                tbQuellOrdner.Text = fbd.SelectedPath
            End If
        Catch ex As Exception
            MsgBox("Fehler auswählen des Quellordners!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    Private Sub bSelectZeilOrdner_Click(sender As Object, e As EventArgs) Handles bSelectZeilOrdner.Click
        Try
            Dim fbd As New FolderBrowserDialog
            fbd.SelectedPath = tbZielOrdner.Text
            If fbd.ShowDialog = DialogResult.OK Then
                tbZielOrdner.Text = fbd.SelectedPath
            End If
        Catch ex As Exception
            MsgBox("Fehler auswählen des Zielordners!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    Private Sub cbOverwrite_CheckedChanged(sender As Object, e As EventArgs) Handles cbOverwrite.CheckedChanged
        Try
            m_OrdnerCheck.Overwrite = cbOverwrite.Checked
        Catch ex As Exception
        End Try
    End Sub
    Private Sub bSave_Click(sender As Object, e As EventArgs) Handles bSave.Click
        Try
            Dim saveFileDialog1 As New SaveFileDialog()
            saveFileDialog1.Filter = "XML (*.xml)|*.xml"

            If saveFileDialog1.ShowDialog() = DialogResult.OK Then
                SaveElements(saveFileDialog1.FileName)
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Speichern!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    Private Sub bLoad_Click(sender As Object, e As EventArgs) Handles bLoad.Click
        Try
            Dim open As New OpenFileDialog
            open.Filter = "XML (*.xml)|*.xml"
            open.Multiselect = False

            If open.ShowDialog = DialogResult.OK Then
                ' LoadElements catches its own errors, so the folder check below runs even after a
                ' failed load, using whatever paths the boxes hold.
                LoadElements(open.FileName)
                ' Runs the folder check again with the loaded paths, rebuilding the conflict list
                ' that LoadElements cleared.
                bCheckFolder.PerformClick()
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Laden!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Called after path edits. A True result switches from conflict editing to copying, and False
    ''' keeps the grid enabled and copying disabled.
    ''' </summary>
    Public Sub CheckPathLength()
        Try
            If m_OrdnerCheck.CheckPathlength Then
                bCopy.Enabled = True
                dgvConflicted.Enabled = False
                MsgBox("Die Ordnerstruktur kann jetzt kopiert werden.", MsgBoxStyle.Information)
            Else
                dgvConflicted.Enabled = True
                bCopy.Enabled = False
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Prüfen der Pfadlänge!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' False locks the path, length and check inputs and shows pCopy, and True reverses both.
    ''' cbOverwrite, bSave and bLoad are left as they are.
    ''' </summary>
    Private Sub PrepairForCopy(enable As Boolean)
        Try
            tbQuellOrdner.Enabled = enable
            tbZielOrdner.Enabled = enable
            nudLength.Enabled = enable
            bCheckFolder.Enabled = enable
            bSelectQuellOrdner.Enabled = enable
            bSelectZeilOrdner.Enabled = enable
            pCopy.Visible = Not enable
        Catch ex As Exception
        End Try
    End Sub
    Private Sub FileCopyied(element As StrukturElement)
        Try
            pbProgress.PerformStep()
            ' The copied size is added up here from each element's FileSize and reset in
            ' CopyFinished. For example, 1.2345 plus 0.5 is shown as 1.73 MB.
            m_OrdnerCheck.CopiedSize += element.FileSize
            lProgress.Text = pbProgress.Value & " von " & pbProgress.Maximum & " kopiert"
            lSize.Text = Math.Round(m_OrdnerCheck.CopiedSize, 2) & " MB von " & Math.Round(m_OrdnerCheck.FileSize, 2) & " MB kopiert"
        Catch ex As Exception
        End Try
    End Sub
    Private Sub CopyFinished(canceled As Boolean)
        Try
            PrepairForCopy(True)
            ' Resetting the counters here means the next copy starts its progress and size totals
            ' from zero.
            m_OrdnerCheck.CopiedSize = 0
            pbProgress.Value = 0
            lProgress.Text = "0/0"
            RaiseEvent StukturCopyFinished(canceled)
        Catch ex As Exception
        End Try
    End Sub

#Region "Speichern | Laden"
    Private Sub SaveElements(path As String)
        Try
            Using myWriter As New System.IO.StreamWriter(path)
                ' The serializer is built from the object's runtime type, so the XML holds
                ' whatever public state ExtendedFileCopy exposes to XmlSerializer.
                Dim mySerializer As New System.Xml.Serialization.XmlSerializer(m_OrdnerCheck.GetType)

                mySerializer.Serialize(myWriter, m_OrdnerCheck)
            End Using

            MsgBox("Speichern erfolgreich abgeschlossen!", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox("Fehler beim Speichern!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    Private Sub LoadElements(path As String)
        Try
            Using reader As New System.IO.StreamReader(path)
                Dim deserializer As New System.Xml.Serialization.XmlSerializer(m_OrdnerCheck.GetType)
                Dim file As ExtendedFileCopy

                ' Deserialize returns Object, and the assignment converts it implicitly to
                ' ExtendedFileCopy.
                file = deserializer.Deserialize(reader)

                If file IsNot Nothing Then
                    ' The handlers move from the old instance to the new one, so only the loaded
                    ' object drives progress and completion.
                    RemoveHandler m_OrdnerCheck.FileCopied, AddressOf FileCopyied
                    RemoveHandler m_OrdnerCheck.CopyFinished, AddressOf CopyFinished
                    m_OrdnerCheck = file
                    AddHandler m_OrdnerCheck.FileCopied, AddressOf FileCopyied
                    AddHandler m_OrdnerCheck.CopyFinished, AddressOf CopyFinished
                    ' Any saved conflicts are dropped, because the folder check that bLoad_Click
                    ' runs next recomputes them.
                    m_OrdnerCheck.ConflictedElements.Clear()

                    ' Setting these controls fires their change handlers, which write the same
                    ' values back into the new m_OrdnerCheck.
                    nudLength.Value = file.PathLength
                    cbOverwrite.Checked = file.Overwrite
                    tbQuellOrdner.Text = file.OrigStartPath
                    tbZielOrdner.Text = file.NewStartPath

                    MsgBox("Laden erfolgreich abgeschlossen!", MsgBoxStyle.Information)
                Else
                    MsgBox("Laden fehlgeschlagen!", MsgBoxStyle.Information)
                End If
            End Using

        Catch ex As Exception
            MsgBox("Fehler beim Laden!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub
#End Region
End Class
