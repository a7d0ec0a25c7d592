' Extends RichTextBox so its formatted content can be rendered onto a Graphics surface, either a
' printed page or a given rectangle, by sending the Win32 EM_FORMATRANGE message. Print and Draw
' both convert GDI+ coordinates from hundredths of an inch to twips. They copy a FORMATRANGE
' structure into unmanaged memory and borrow the Graphics object's device context only for the
' duration of the message. SendMessage targets Me.Handle, so the control's window handle is used.
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing

Public Class RTFRenderer : Inherits RichTextBox
'http://msdn.microsoft.com/en-us/library/aa287728.aspx


    <StructLayout(LayoutKind.Sequential)>
    Private Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Private Structure CHARRANGE
        Public cpMin As Integer '                  First character of range (0 for start of doc)
        Public cpMax As Integer '                  Last character of range (-1 for end of doc)
    End Structure

    ''' <summary>
    ''' Sequential layout and field order let the structure be marshalled byte for byte as the
    ''' native FORMATRANGE.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Private Structure FORMATRANGE
        Public hdc As IntPtr '                     HDC (printer DC for EM_FORMATRANGE)
        Public hdcTarget As IntPtr '               Actual printer DC, can differ from above when previewing
        Public rc As RECT '                        Region of the DC to draw on, in twips
        Public rcPage As RECT '                    Region of the entire DC, in twips
        Public chrg As CHARRANGE '                 Range of text to draw
    End Structure

    ''' <summary>
    ''' The return value is the index of the first character that did not fit, so it can serve as
    ''' charFrom for the next page.
    ''' </summary>
    Public Function Print(charFrom As Int32, charTo As Int32, ByVal e As PrintPageEventArgs) As Int32
        'Prints from start to end character
        Const anInch As Double = 14.4

        Dim cr As RECT
        ' Page bounds are in hundredths of an inch and twips are 1440 per inch, hence the factor
        ' of 14.4. Fix truncates, so a margin of 4 gives 57.6 and becomes 57.
        cr.Top = CInt(Fix(e.MarginBounds.Top * anInch))
        cr.Bottom = CInt(Fix(e.MarginBounds.Bottom * anInch))
        cr.Left = CInt(Fix(e.MarginBounds.Left * anInch))
        cr.Right = CInt(Fix(e.MarginBounds.Right * anInch))

        Dim pa As RECT
        ' rc limits the text to the margins, while rcPage describes the whole page.
        pa.Top = CInt(Fix(e.PageBounds.Top * anInch))
        pa.Bottom = CInt(Fix(e.PageBounds.Bottom * anInch))
        pa.Left = CInt(Fix(e.PageBounds.Left * anInch))
        pa.Right = CInt(Fix(e.PageBounds.Right * anInch))

        Dim hdc As IntPtr
        ' While the HDC is held, the Graphics object must not be used for drawing until
        ' ReleaseHdc.
        hdc = e.Graphics.GetHdc

        Dim fr As FORMATRANGE
        fr.chrg.cpMax = charTo
        fr.chrg.cpMin = charFrom
        fr.hdc = hdc
        ' Using the same DC for target and rendering makes the text measured for the device it is
        ' drawn on.
        fr.hdcTarget = hdc
        fr.rc = cr
        fr.rcPage = pa

        Dim res As IntPtr = IntPtr.Zero
        Dim wpar As IntPtr = IntPtr.Zero
        ' A nonzero wParam makes the control actually render; zero would only measure.
        wpar = New IntPtr(1)
        Dim lpar As IntPtr = IntPtr.Zero
        ' SendMessage takes a pointer, so the structure is copied into CoTaskMem, which is freed
        ' right after the call.
        lpar = Marshal.AllocCoTaskMem(Marshal.SizeOf(fr))
        Marshal.StructureToPtr(fr, lpar, False)

        res = SendMessage(Me.Handle, EM_FORMATRANGE, wpar, lpar)

        Marshal.FreeCoTaskMem(lpar)
        e.Graphics.ReleaseHdc(hdc)

        Return res.ToInt32
    End Function

    ''' <summary>
    ''' Renders the whole text from 0 to Text.Length. Anything that does not fit the rectangle is
    ''' not drawn, and the returned index is discarded.
    ''' </summary>
    Public Sub Draw(bounds As Rectangle, g As Graphics)
        'Draws the text into a specified rectangle
        Const anInch As Double = 14.4 '1 inch = 1440 /100


        Dim rect As RECT
        ' CInt rounds rather than truncates, so a coordinate of 4 gives 57.6 and becomes 58.
        rect.Left = CInt(bounds.Left * anInch)
        rect.Right = CInt(bounds.Right * anInch)
        rect.Top = CInt(bounds.Top * anInch)
        rect.Bottom = CInt(bounds.Bottom * anInch)

        Dim hdc As IntPtr
        hdc = g.GetHdc

        Dim fr As FORMATRANGE
        fr.chrg.cpMax = Text.Length
        fr.chrg.cpMin = 0
        fr.hdc = hdc
        fr.hdcTarget = hdc
        fr.rc = rect
        fr.rcPage = rect

        Dim res As IntPtr = IntPtr.Zero
        Dim wpar As IntPtr = IntPtr.Zero
        wpar = New IntPtr(1)
        Dim lpar As IntPtr = IntPtr.Zero
        lpar = Marshal.AllocCoTaskMem(Marshal.SizeOf(fr))
        Marshal.StructureToPtr(fr, lpar, False)

        res = SendMessage(Me.Handle, EM_FORMATRANGE, wpar, lpar)

        Marshal.FreeCoTaskMem(lpar)
        g.ReleaseHdc(hdc)
    End Sub

    <DllImport("USER32.dll")>
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wp As IntPtr, ByVal lp As IntPtr) As IntPtr
    End Function
    Const WM_USER As Integer = &H400S
    ''' <summary>
    ''' WM_USER (&amp;H400 = 1024) plus 57 gives 1081.
    ''' </summary>
    Const EM_FORMATRANGE As Integer = (WM_USER + 57)
End Class
