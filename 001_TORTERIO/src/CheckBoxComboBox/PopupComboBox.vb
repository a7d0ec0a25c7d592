' Replaces a combo box's native item list with any control shown in a Popup. Setting
' DropDownControl wraps that control in a new Popup, which ShowDropDown and HideDropDown open and
' close. A request to open the list is caught in WndProc or, where that message never arrives, in
' OnDropDown. Both paths delay the opening and skip it within 500 ms of the popup's last close.
Imports System.ComponentModel
Imports System.Security.Permissions
Namespace CheckBoxComboBox
<ToolboxBitmap(GetType(System.Windows.Forms.ComboBox))>
<ToolboxItem(True)>
<ToolboxItemFilter("System.Windows.Forms")>
<Description("Displays an editable text box with a drop-down list of permitted values.")>
Partial Public Class PopupComboBox
    ''' <summary>
    ''' Nothing until DropDownControl is first set, so ShowDropDown and HideDropDown do nothing
    ''' before then.
    ''' </summary>
    Protected dropDown As Popup
    Private m_dropDownControl As Control

    Public Sub New()
        InitializeComponent()
        ' Sets the base DropDownWidth and DropDownHeight both to 1, so the native list stays at 1
        ' pixel and the Popup shows the content.
        MyBase.DropDownWidth = 1
        MyBase.DropDownHeight = 1
        MyBase.IntegralHeight = False
    End Sub

    Public Property DropDownControl As Control
        Get
            Return m_dropDownControl
        End Get
        Set(value As Control)
            ' Assigning the same control again keeps the existing Popup instead of building a new
            ' one.
            If m_dropDownControl Is value Then Return
            m_dropDownControl = value
            dropDown = New Popup(value)
        End Set
    End Property

    Public Sub ShowDropDown()
        If dropDown IsNot Nothing Then dropDown.Show(Me)
    End Sub

    Public Sub HideDropDown()
        If dropDown IsNot Nothing Then dropDown.Hide()
    End Sub

    <SecurityPermission(SecurityAction.LinkDemand, Flags:=SecurityPermissionFlag.UnmanagedCode)>
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' A message with this ID and high word 7 is consumed here; the early return keeps the base
        ' handler from opening the native list.
        If m.Msg = &H2111 Then
            If NativeMethods.HIWORD(m.WParam) = 7 Then
                Dim span As TimeSpan = DateTime.Now.Subtract(dropDown.LastClosedTimeStamp)
                ' BeginInvoke runs ShowDropDown after this message is handled. The guard stops a
                ' click that has just closed the popup from reopening it: closed at 0 ms and
                ' message at 300 ms gives 300, which is not above 500, so nothing opens.
                If span.TotalMilliseconds > 500 Then Me.BeginInvoke(New MethodInvoker(AddressOf ShowDropDown))
                Return
            End If
        End If
        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' Where the notification above never arrives (Mono), the base list opens instead: it is
    ''' closed again and the popup shown.
    ''' </summary>
    Protected Overrides Sub OnDropDown(e As EventArgs)
        MyBase.OnDropDown(e)
        If dropDown Is Nothing Then Return
        Me.BeginInvoke(New MethodInvoker(
            Sub()
                ' The native list is closed first, so only the popup stays visible; the same 500
                ' ms guard as in WndProc applies.
                DroppedDown = False
                If DateTime.Now.Subtract(dropDown.LastClosedTimeStamp).TotalMilliseconds > 500 Then ShowDropDown()
            End Sub))
    End Sub

    ''' <summary>
    ''' These shadowed properties pass straight through to the base but are hidden from the
    ''' designer, from serialization and from IntelliSense.
    ''' </summary>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Shadows Property DropDownWidth As Integer
        Get
            Return MyBase.DropDownWidth
        End Get
        Set(value As Integer)
            MyBase.DropDownWidth = value
        End Set
    End Property

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Shadows Property DropDownHeight As Integer
        Get
            Return MyBase.DropDownHeight
        End Get
        Set(value As Integer)
            ' The popup gets the same height as the base value.
            dropDown.Height = value
            MyBase.DropDownHeight = value
        End Set
    End Property

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Shadows Property IntegralHeight As Boolean
        Get
            Return MyBase.IntegralHeight
        End Get
        Set(value As Boolean)
            MyBase.IntegralHeight = value
        End Set
    End Property

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Shadows ReadOnly Property Items As ComboBox.ObjectCollection
        Get
            Return MyBase.Items
        End Get
    End Property

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Shadows Property ItemHeight As Integer
        Get
            Return MyBase.ItemHeight
        End Get
        Set(value As Integer)
            MyBase.ItemHeight = value
        End Set
    End Property
End Class
End Namespace
