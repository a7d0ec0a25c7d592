Imports TORTERIO.CheckBoxComboBox

Public Class CheckBoxComboBoxTests
    ''' <summary>
    ''' Twenty rounds of pumping with short sleeps give the drop-down popup time to open or close.
    ''' </summary>
    Private Shared Sub Pump()
        For i As Integer = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Next
    End Sub

    ''' <summary>What a mouse click on a check box does: CheckBox.OnClick toggles it.</summary>
    Private Shared Sub ClickOn(control As Control)
        ' Invoking the protected OnClick toggles the box as a mouse click would, without needing a
        ' real mouse.
        GetType(CheckBox).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub BoundToRowsTheListOpensAndTickingShowsNames()
        Dim table As New DataTable
        table.Columns.Add("ProjectName")
        table.Columns.Add("ProjectId", GetType(Integer))
        table.Rows.Add("Alpha", 1)
        table.Rows.Add("Beta", 2)
        table.Rows.Add("Gamma", 3)
        Using form As New Form With {.Width = 300, .Height = 200}
            Dim box As New TORTERIO.CheckBoxComboBox.CheckBoxComboBox With {.Width = 200}
            form.Controls.Add(box)
            form.Show()
            ' The wrapper lists the rows by ProjectName. Name is each item's caption,
            ' NameConcatenated is the joined names shown in the box, and Selected is the ticked
            ' state.
            box.DataSource = New ListSelectionWrapper(Of DataRow)(table.Rows, "ProjectName")
            box.DisplayMemberSingleItem = "Name"
            box.DisplayMember = "NameConcatenated"
            box.ValueMember = "Selected"
            Dim raised As New List(Of Object)
            AddHandler box.CheckBoxCheckedChanged, Sub(s, e) raised.Add(s)

            Assert.Equal({"Alpha", "Beta", "Gamma"}, box.CheckBoxItems.Select(Function(i) i.Text).ToArray())
            box.DroppedDown = True
            Pump()
            Assert.True(box.CheckBoxItems(0).Visible, "Kasten sichtbar")
            ' Three parents up from a check box is the popup, which must be visible once the list
            ' is dropped down.
            Assert.True(box.CheckBoxItems(0).Parent.Parent.Parent.Visible, "Popup sichtbar")

            box.CheckBoxItems(0).Checked = True
            box.CheckBoxItems(2).Checked = True
            ' Each tick raises one event, with the ticked check box as the sender.
            Assert.Equal(2, raised.Count)
            Assert.Same(box.CheckBoxItems(2), raised(1))
            Assert.Equal("Alpha, Gamma", box.Text)
            ' ComboBoxItem.Item keeps the original row, so its other columns stay reachable.
            Assert.Equal(3, CType(box.CheckBoxItems(2).ComboBoxItem.Item, DataRow)("ProjectId"))
            Assert.True(CType(box.DataSource, ListSelectionWrapper(Of DataRow))(2).Selected, "Selected")
        End Using
    End Sub

    <Fact>
    Public Sub ABoxClosedAfterItsListWasOpenedLeavesTheNextBoxWorking()
        ' As when a list window whose filter list was open is closed and another one's is opened:
        ' no message may fail on the way (Mono ends a program on such an error).
        Dim errors As New List(Of Exception)
        ' Errors thrown while messages are handled go to Application.ThreadException. The handler
        ' collects them so the test can require none, and it is removed in the Finally.
        Dim handler As Threading.ThreadExceptionEventHandler = Sub(s, e) errors.Add(e.Exception)
        AddHandler Application.ThreadException, handler
        Try
            For i As Integer = 1 To 2
                Using form As New Form
                    Dim box As New TORTERIO.CheckBoxComboBox.CheckBoxComboBox
                    form.Controls.Add(box)
                    form.Show()
                    ' In the second pass, this box opens its list after the first box, with its
                    ' list open, was disposed with its form.
                    box.ShowDropDown()
                    Pump()
                End Using
                Pump()
            Next
        Finally
            RemoveHandler Application.ThreadException, handler
        End Try
        Assert.Empty(errors)
    End Sub

    <Fact>
    Public Sub BoundToStringsTickingByClickChangesItems()
        Using form As New Form
            Dim box As New TORTERIO.CheckBoxComboBox.CheckBoxComboBox
            form.Controls.Add(box)
            form.Show()
            ' The list starts with an all-categories entry.
            box.DataSource = New ListSelectionWrapper(Of String)(New List(Of String) From {"_Alle Kategorien", "Hardware", "Software"})
            box.DisplayMemberSingleItem = "Name"
            box.DisplayMember = "NameConcatenated"
            ClickOn(box.CheckBoxItems(1))
            ClickOn(box.CheckBoxItems(2))
            ' Hardware is ticked, Software is ticked, then Hardware is unticked, so only Software
            ' stays ticked and the box text is that one name.
            ClickOn(box.CheckBoxItems(1))
            Assert.Equal({False, False, True}, box.CheckBoxItems.Select(Function(i) i.Checked).ToArray())
            Assert.Equal("Software", box.Text)
            Assert.Equal("Software", box.CheckBoxItems(2).ComboBoxItem.Name)
        End Using
    End Sub
End Class
