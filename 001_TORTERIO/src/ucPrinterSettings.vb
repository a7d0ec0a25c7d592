' A user control that lets the user edit a PrinterSettings object through combo boxes for printer,
' paper, quality and orientation, colour option buttons and four margin fields, and raises
' PrinterSettingsChanged after each change it applies. Setting PrinterSettings copies its values
' into the controls. Control events write the edits back into the same object. The shared flag
' m_RejectEvents keeps these two directions apart, so filling the controls does not write stale
' values back. The driver's own properties dialog is opened through winspool, and its DEVMODE
' result is copied back into the settings before the controls are reloaded.
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Public Class ucPrinterSettings

    ''' <summary>
    ''' The object being edited. Handlers change it in place, so the caller's instance sees each
    ''' change. Handlers that dereference it without a null check expect it to be set before the
    ''' user interacts.
    ''' </summary>
    Private m_PrinterSettings As System.Drawing.Printing.PrinterSettings
    ''' <summary>
    ''' True while code fills the controls, so that change handlers ignore values the code itself
    ''' selected. Every path that sets it True clears it again at its end.
    ''' </summary>
    Private m_RejectEvents As Boolean = False
    ''' <summary>
    ''' Raised after each applied change, usually several times for one user action, because margins
    ''' are rewritten as well.
    ''' </summary>
    Public Event PrinterSettingsChanged As EventHandler


    Public Property PrinterSettings As System.Drawing.Printing.PrinterSettings
        Set(value As System.Drawing.Printing.PrinterSettings)
            m_PrinterSettings = value
            ' Nothing is stored but leaves the controls showing their previous values.
            If Not IsNothing(value) Then
                SetCurrentPrinter()
                LoadSettingsFromSettings()
            End If
        End Set
        Get
            Return m_PrinterSettings
        End Get
    End Property

    Private Sub ucPrinterSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Enumerating installed printers is skipped in the designer, where no real printer list is
        ' wanted.
        If Not DesignMode Then
            LoadInstalledPrinters()
        End If
    End Sub

    ''' <summary>
    ''' Fills the printer combo with installed printer names and then selects the current printer,
    ''' so this must run before SetCurrentPrinter can find a name.
    ''' </summary>
    Private Sub LoadInstalledPrinters()
        For Each PrinterName As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            cmbPrinter.Items.Add(PrinterName)
        Next
        ' A PrinterSettings assigned before Load met an empty list, so the printer and its
        ' settings are selected again now that the names are present.
        SetCurrentPrinter()
        If Not IsNothing(m_PrinterSettings) Then LoadSettingsFromSettings()
    End Sub

    ''' <summary>
    ''' Rebuilds the paper and quality lists and the margin fields from the current printer. It sets
    ''' only the list contents and margins; LoadSettingsFromSettings selects the current entries
    ''' afterwards. It clears m_RejectEvents at its end even when its caller had set the flag.
    ''' </summary>
    Private Sub SetCurrentPrinter()

        If Not IsNothing(m_PrinterSettings) Then
            m_RejectEvents = True
            cmbPrinter.SelectedItem = m_PrinterSettings.PrinterName

            ' Margins are in hundredths of an inch, and multiplying by 0.254 gives millimetres:
            ' 100 (one inch) becomes 25.4 mm.
            numLeft.Value = m_PrinterSettings.DefaultPageSettings.Margins.Left * 0.254
            numTop.Value = m_PrinterSettings.DefaultPageSettings.Margins.Top * 0.254
            numRight.Value = m_PrinterSettings.DefaultPageSettings.Margins.Right * 0.254
            numBottom.Value = m_PrinterSettings.DefaultPageSettings.Margins.Bottom * 0.254

            ' Papers are listed in alphabetical order by name, shown by PaperName, and each item
            ' is the PaperSize object itself.
            cmbPaper.DataSource = m_PrinterSettings.PaperSizes.Cast(Of Object)().Select(Function(papersize) DirectCast(papersize, PaperSize)).Select(Function(papersize) papersize).OrderBy(Function(papersize) papersize.PaperName).ToArray()
            cmbPaper.DisplayMember = "PaperName"

            ' Each quality item is an anonymous object that holds the resolution and its parts.
            ' The label is the kind name plus " (600 dpi)" when X is 600; items whose X is not
            ' positive show only the kind name. Items are ordered by horizontal dpi.
            cmbQuality.DataSource = (From quality As PrinterResolution In m_PrinterSettings.PrinterResolutions
                                     Select dpiX = quality.X, dpiY = quality.Y, kind = quality.Kind, kindName = quality.Kind.ToString() & If(quality.X > 0, " (" & quality.X & " dpi)", ""), quality).OrderBy(Function(a) a.dpiX).ToArray
            cmbQuality.DisplayMember = "kindName"

            ' Colour can be chosen only when the driver reports colour support.
            optColor.Enabled = m_PrinterSettings.SupportsColor
            m_RejectEvents = False
        End If
    End Sub


    Private Sub LoadSettingsFromPrinter()

    End Sub

    ''' <summary>
    ''' Selects the combo entries that match the stored settings, without writing anything back.
    ''' Paper is matched by Kind alone, so the first entry with that kind in the sorted list wins.
    ''' Quality is matched by kind and both dpi values. If nothing matches, the previous selection
    ''' stays.
    ''' </summary>
    Private Sub LoadSettingsFromSettings()
        m_RejectEvents = True
        For Each item In cmbPaper.Items
            Dim pitem = DirectCast(item, PaperSize)
            If pitem.Kind = m_PrinterSettings.DefaultPageSettings.PaperSize.Kind Then
                cmbPaper.SelectedItem = pitem
                Exit For
            End If
        Next
        Dim resolution = m_PrinterSettings.DefaultPageSettings.PrinterResolution
        For Each item In cmbQuality.Items
            ' The items are anonymous types, so kind, dpiX and dpiY are resolved late-bound at run
            ' time.
            If item.kind = resolution.Kind AndAlso item.dpiX = resolution.X AndAlso item.dpiY = resolution.Y Then
                cmbQuality.SelectedItem = item
                Exit For
            End If
        Next
        ' The buttons reflect what the printer supports, not the Color value stored in the page
        ' settings.
        optMono.Checked = Not m_PrinterSettings.SupportsColor
        optColor.Checked = m_PrinterSettings.SupportsColor

        ' Orientation is matched by these exact German strings, so the combo's entries must use
        ' the same text.
        cmbOrientation.SelectedItem = If(m_PrinterSettings.DefaultPageSettings.Landscape, "Querformat", "Hochformat")
        m_RejectEvents = False

    End Sub

    ''' <summary>
    ''' A printer change writes the new name and then reloads both lists, because paper sizes and
    ''' resolutions depend on the printer.
    ''' </summary>
    Private Sub cmbPrinter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPrinter.SelectedIndexChanged
        If Not m_RejectEvents Then
            m_RejectEvents = True
            m_PrinterSettings.PrinterName = cmbPrinter.SelectedItem
            SetCurrentPrinter()
            LoadSettingsFromSettings()
            ' The flag has been cleared by SetCurrentPrinter and LoadSettingsFromSettings, so this
            ' call does rewrite the margins from the fields and raises the event.
            MarginsChanged()
            RaiseEvent PrinterSettingsChanged(Me, EventArgs.Empty)
            m_RejectEvents = False
        End If
    End Sub

    Private Sub cmbPaper_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbPaper.SelectedValueChanged

        If Not m_RejectEvents Then
            m_RejectEvents = True
            ' The selected item is the PaperSize from the list built in SetCurrentPrinter. The
            ' margins are rewritten as well and the event fires for both changes.
            m_PrinterSettings.DefaultPageSettings.PaperSize = DirectCast(cmbPaper.SelectedItem, PaperSize)
            MarginsChanged()
            RaiseEvent PrinterSettingsChanged(Me, EventArgs.Empty)
            m_RejectEvents = False
        End If
    End Sub

    ''' <summary>
    ''' Landscape is true only when the selected text equals "Querformat"; any other entry means
    ''' portrait.
    ''' </summary>
    Private Sub cmbOrientation_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbOrientation.SelectedIndexChanged
        If Not m_RejectEvents Then
            m_PrinterSettings.DefaultPageSettings.Landscape = (cmbOrientation.SelectedItem = "Querformat")
            RaiseEvent PrinterSettingsChanged(Me, EventArgs.Empty)
        End If
    End Sub

    Private Sub cmbQuality_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbQuality.SelectedValueChanged
        If Not m_RejectEvents Then
            ' No ValueMember is set, so SelectedValue is the anonymous item, and its quality field
            ' holds the PrinterResolution.
            m_PrinterSettings.DefaultPageSettings.PrinterResolution = cmbQuality.SelectedValue.quality
            RaiseEvent PrinterSettingsChanged(Me, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Both option buttons share this handler, so the Color value always follows optColor,
    ''' whichever button fired.
    ''' </summary>
    Private Sub optMono_CheckedChanged(sender As Object, e As EventArgs) Handles optMono.CheckedChanged, optColor.CheckedChanged
        If Not m_RejectEvents Then
            If Not IsNothing(m_PrinterSettings) Then m_PrinterSettings.DefaultPageSettings.Color = optColor.Checked
        End If
    End Sub

    ''' <summary>
    ''' Every change to a margin field writes all four margins at once.
    ''' </summary>
    Private Sub numLeft_ValueChanged(sender As Object, e As EventArgs) Handles numRight.ValueChanged, numTop.ValueChanged, numLeft.ValueChanged, numBottom.ValueChanged
        MarginsChanged()
    End Sub

    Private Sub numLeft_KeyUp(sender As Object, e As KeyEventArgs) Handles numLeft.KeyUp, numRight.KeyUp, numLeft.KeyUp, numBottom.KeyUp
        MarginsChanged()
    End Sub

    ''' <summary>
    ''' Converts the millimetre fields back to hundredths of an inch. It applies them only when
    ''' settings exist and no fill is in progress.
    ''' </summary>
    Private Sub MarginsChanged()
        If Not IsNothing(m_PrinterSettings) Then
            If Not m_RejectEvents Then
                Dim printmargins As New System.Drawing.Printing.Margins
                ' Example: 25.4 mm becomes 254 tenths of a millimetre, then 1000 thousandths of an
                ' inch, and dividing by 10 gives 100 hundredths of an inch.
                printmargins.Left = (PrinterUnitConvert.Convert(numLeft.Value * 10, PrinterUnit.TenthsOfAMillimeter, PrinterUnit.ThousandthsOfAnInch) / 10)
                printmargins.Right = (PrinterUnitConvert.Convert(numRight.Value * 10, PrinterUnit.TenthsOfAMillimeter, PrinterUnit.ThousandthsOfAnInch) / 10)
                printmargins.Top = (PrinterUnitConvert.Convert(numTop.Value * 10, PrinterUnit.TenthsOfAMillimeter, PrinterUnit.ThousandthsOfAnInch) / 10)
                printmargins.Bottom = (PrinterUnitConvert.Convert(numBottom.Value * 10, PrinterUnit.TenthsOfAMillimeter, PrinterUnit.ThousandthsOfAnInch) / 10)
                m_PrinterSettings.DefaultPageSettings.Margins = printmargins
                RaiseEvent PrinterSettingsChanged(Me, EventArgs.Empty)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lets outside code raise PrinterSettingsChanged with its own sender and arguments.
    ''' </summary>
    Public Sub OnPrinterSettingsChanged(sender As Object, e As EventArgs)
        RaiseEvent PrinterSettingsChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Shows the driver dialog owned by the parent form and then reloads the controls, whether the
    ''' user confirmed or cancelled. Any exception is logged and shown instead of propagating.
    ''' </summary>
    Private Sub cmdPrinterSettingsDlg_Click(sender As Object, e As EventArgs) Handles cmdPrinterSettingsDlg.Click
        Try
            OpenPrinterPropertiesDialog(m_PrinterSettings, Me.ParentForm.Handle)
            m_RejectEvents = True
            ' LoadSettingsFromSettings clears the flag, so the following MarginsChanged does write
            ' the margins and raise the event.
            LoadSettingsFromSettings()
            MarginsChanged()
            RaiseEvent PrinterSettingsChanged(Me, EventArgs.Empty)
            m_RejectEvents = False
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucPrinterSettings), "Fehler beim öffnen der Druckereigenschaften.", ex)
        End Try

    End Sub

#Region "Dialog aufrufen"

    ' Constants
    Private Const DM_DUPLEX As Integer = &H1000
    Private Const DM_IN_BUFFER As Int32 = 8
    Private Const DM_OUT_BUFFER As Int32 = 2
    Private Const PRINTER_ACCESS_ADMINISTER As Int32 = &H4
    ''' <summary>
    ''' 14 combines DM_IN_BUFFER (8), DM_OUT_BUFFER (2) and the Win32 prompt flag (4). The input
    ''' DEVMODE is therefore used, the dialog is shown and the result is written to the output
    ''' buffer.
    ''' </summary>
    Private Const DM_OUT_BUFFER_ALL As Int32 = 14
    Private Const STANDARD_RIGHTS_REQUIRED As Int32 = &HF0000
    ''' <summary>
    ''' 0xF0000 Or 4 Or 8 gives 0xF000C. VB constants may refer to PRINTER_ACCESS_USE even though it
    ''' is declared on a later line.
    ''' </summary>
    Private Const PRINTER_ALL_ACCESS As Int32 = (STANDARD_RIGHTS_REQUIRED Or _
    PRINTER_ACCESS_ADMINISTER Or PRINTER_ACCESS_USE)
    Private Const PRINTER_ACCESS_USE As Int32 = &H8
    Private Const CCDEVICENAME As Int16 = 32
    Private Const CCFORMNAME As Int16 = 32

    ' Structures
    <StructLayout(LayoutKind.Sequential)>
    Public Structure PRINTER_DEFAULTS
        ''' <summary>
        ''' The structure is passed with all fields left at their zero defaults.
        ''' </summary>
        Dim pDatatype As IntPtr
        Dim pDevMode As IntPtr
        Dim DesiredAccess As Int32
    End Structure

    ' Imports
    <DllImport("winspool.Drv", EntryPoint:="OpenPrinterW", SetLastError:=True, CharSet:=CharSet.Ansi, ExactSpelling:=True, CallingConvention:=CallingConvention.StdCall)> _
Private Shared Function OpenPrinter(<MarshalAs(UnmanagedType.LPWStr)> ByVal szPrinter As String, ByRef hPrinter As IntPtr, ByRef pd As PRINTER_DEFAULTS) As Boolean : End Function

    <DllImport("winspool.Drv", EntryPoint:="ClosePrinter", SetLastError:=True, ExactSpelling:=True, CallingConvention:=CallingConvention.StdCall)> _
Private Shared Function ClosePrinter(ByVal hPrinter As IntPtr) As Boolean : End Function

    ''' <summary>
    ''' Called with a zero mode and no buffers, it returns the DEVMODE size in bytes. With
    ''' DM_OUT_BUFFER_ALL it shows the dialog and returns 1 when the user confirms.
    ''' </summary>
    <DllImport("winspool.Drv", EntryPoint:="DocumentPropertiesW", SetLastError:=True, ExactSpelling:=True, CallingConvention:=CallingConvention.StdCall)> _
Private Shared Function DocumentProperties(ByVal hwnd As IntPtr, ByVal hPrinter As IntPtr, _
        <MarshalAs(UnmanagedType.LPWStr)> ByVal pDeviceName As String, ByVal pDevModeOutput As IntPtr, _
        <[In]()> ByVal pDevModeInput As IntPtr, ByVal fMode As Integer) As Integer
    End Function

    <DllImport("winspool.Drv", EntryPoint:="AdvancedDocumentPropertiesW", SetLastError:=True, ExactSpelling:=True, CallingConvention:=CallingConvention.StdCall)> _
Private Shared Function AdvancedDocumentProperties(ByVal hwnd As IntPtr, ByVal hPrinter As IntPtr, _
        <MarshalAs(UnmanagedType.LPWStr)> ByVal pDeviceName As String, ByVal pDevModeOutput As IntPtr, _
        <[In]()> ByVal pDevModeInput As IntPtr) As Integer
    End Function

    <DllImport("kernel32.dll")> _
    Private Shared Function GlobalLock(ByVal hMem As IntPtr) As IntPtr : End Function

    <DllImport("kernel32.dll")> _
    Private Shared Function GlobalUnlock(ByVal hMem As IntPtr) As Boolean : End Function

    <DllImport("kernel32.dll")> _
    Private Shared Function GlobalFree(ByVal hMem As IntPtr) As Boolean : End Function

    ''' <summary>
    ''' Opens the printer, asks the driver for the DEVMODE size and then shows the dialog, seeded
    ''' with the current settings. Only a confirmed dialog is copied back into the PrinterSettings
    ''' and its page settings. If OpenPrinter fails, it returns without changing anything.
    ''' </summary>
    Public Sub OpenPrinterPropertiesDialog(printerSettings As System.Drawing.Printing.PrinterSettings, pHandle As IntPtr)
        Dim sPrinterName As String = printerSettings.PrinterName
        Dim hPrinter As IntPtr
        Dim bSuccess As Boolean = False
        Dim pdefs As New PRINTER_DEFAULTS
        Dim RetVal As Integer

        bSuccess = OpenPrinter(sPrinterName, hPrinter, pdefs)
        If bSuccess = True Then
            Dim hDevmode As IntPtr
            Dim pDevmodeInMemory As IntPtr
            Dim pDevmode As PrinterSettingsHelper.DEVMODE

            ' GetHdevmode returns a newly allocated global handle that the caller must free, which
            ' happens right after the dialog returns.
            hDevmode = printerSettings.GetHdevmode(printerSettings.DefaultPageSettings)
            pDevmodeInMemory = GlobalLock(hDevmode)


            Dim reserverdmem As Integer
            Dim pdevmodeReserve As IntPtr
            reserverdmem = DocumentProperties(pHandle, hPrinter, printerSettings.PrinterName, IntPtr.Zero, IntPtr.Zero, 0)

            ' The buffer gets 100 bytes beyond the size the driver reports, as spare room.
            pdevmodeReserve = Marshal.AllocHGlobal(reserverdmem + 100)

            ' The locked copy of the current settings is the input, so the dialog opens with those
            ' values.
            RetVal = DocumentProperties(pHandle, hPrinter, printerSettings.PrinterName, pdevmodeReserve, pDevmodeInMemory, DM_OUT_BUFFER_ALL)

            ' The handle is released before the result is checked, because the result lives in its
            ' own buffer.
            GlobalUnlock(hDevmode)
            GlobalFree(hDevmode)

            ' 1 is the OK result. On cancel the settings stay untouched, and the buffer is freed
            ' in both cases.
            If RetVal = 1 Then
                printerSettings.SetHdevmode(pdevmodeReserve)
                printerSettings.DefaultPageSettings.SetHdevmode(pdevmodeReserve)

                pDevmode = DirectCast(Marshal.PtrToStructure(pdevmodeReserve, GetType(PrinterSettingsHelper.DEVMODE)), PrinterSettingsHelper.DEVMODE)
            End If
            Marshal.FreeHGlobal(pdevmodeReserve)

            ClosePrinter(hPrinter)
        End If

    End Sub

    ''' <summary>
    ''' Another way to show the same dialog. A negative size throws a Win32Exception, which is
    ''' caught and logged here, as is any other exception.
    ''' </summary>
    Public Sub OpenPrinterPropertiesDialog2(printerSettings As System.Drawing.Printing.PrinterSettings, pHandle As IntPtr)
        Try
            Dim hDevMode As IntPtr = printerSettings.GetHdevmode(printerSettings.DefaultPageSettings)
            Dim pDevMode As IntPtr = GlobalLock(hDevMode)
            Dim fMode As Integer = 0
            Dim iResult As Integer
            Dim hPrinter As IntPtr
            Dim sPrinterName As String = printerSettings.PrinterName
            Dim bSuccess As Boolean
            Dim pdefs As New PRINTER_DEFAULTS

            bSuccess = OpenPrinter(sPrinterName, hPrinter, pdefs)
            ' Zero mode with a null output asks only for the required buffer size.
            iResult = DocumentProperties(pHandle, hPrinter, printerSettings.PrinterName, IntPtr.Zero, Nothing, fMode)
            If iResult < 0 Then
                Throw New System.ComponentModel.Win32Exception
            End If

            Dim LastError As Integer = Marshal.GetLastWin32Error
            ' Get the required size of the DEVMODE buffer to allocate
            Dim pDevModeOutput As IntPtr = IntPtr.Zero
            ' RetVal starts at 2, so nothing is applied unless the dialog call actually returns 1.
            Dim RetVal As Integer = 2

            If (iResult > 0) Then
                pDevModeOutput = Marshal.AllocHGlobal(iResult)
                fMode = DM_OUT_BUFFER_ALL
                ' This call passes IntPtr.Zero instead of the opened printer handle, so the driver
                ' is located by the device name.
                RetVal = DocumentProperties(pHandle, IntPtr.Zero, printerSettings.PrinterName, pDevModeOutput, pDevMode, fMode)
            Else
                Dim LastError2 As Integer = Marshal.GetLastWin32Error
            End If


            GlobalUnlock(hDevMode)
            ' Settings are copied only when a buffer was allocated and the dialog returned OK.
            If pDevModeOutput <> IntPtr.Zero AndAlso RetVal = 1 Then
                printerSettings.SetHdevmode(pDevModeOutput)
                printerSettings.DefaultPageSettings.SetHdevmode(pDevModeOutput)
                Marshal.FreeHGlobal(pDevModeOutput)
            End If

            GlobalFree(hDevMode)
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucPrinterSettings), "Fehler beim öffnen der Druckereigenschaften.", ex)
        End Try

    End Sub


#End Region

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' PaperSize takes width and height in hundredths of an inch, so this is a 5 by 5 inch
        ' custom size. It is set directly and raises no event.
        Dim a As New System.Drawing.Printing.PaperSize("Custom", 500, 500)
        Me.PrinterSettings.DefaultPageSettings.PaperSize = a
    End Sub
End Class
