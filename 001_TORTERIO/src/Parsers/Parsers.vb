' Validators behind the IParser interface decide whether an input value can be read as a number
' and report only success or failure, not the parsed value. DoubleParser and IntParser take their
' error text and their null rule from the constructor, and expose both read-only. Every exception
' thrown while parsing is caught inside Parse and turned into False, so callers only have to test
' the Boolean and show ErrorText.
Namespace Parsers
''' <summary>
''' Datentyp Date
''' </summary>
''' <remarks></remarks>
Public Class DateParser
    Implements IParser

    Public ReadOnly Property AllowNull As Boolean Implements IParser.AllowNull
        Get

        End Get
    End Property

    Public ReadOnly Property ErrorText As String Implements IParser.ErrorText
        Get
            Return "DateError"
        End Get
    End Property

    Public Function Parse(val As Object) As Boolean Implements IParser.Parse


    End Function
End Class


''' <summary>
''' Parser lässt nur Kommazahlen zu
''' </summary>
''' <remarks></remarks>
Public Class DoubleParser
    Implements IParser

    Private m_ErrorText As String
    ''' <summary>
    ''' When True, Nothing or a value whose ToString is empty counts as valid without being parsed;
    ''' the two shorter constructors set it to True.
    ''' </summary>
    Private m_AllowNull As Boolean
    Sub New()
        m_ErrorText = "Keine gültige Kommazahl!"
        m_AllowNull = True
    End Sub
    Sub New(ErrText As String)
        m_ErrorText = ErrText
        m_AllowNull = True
    End Sub
    Sub New(ErrText As String, AllowNull As Boolean)
        m_ErrorText = ErrText
        m_AllowNull = AllowNull
    End Sub


    Function Parse(val As Object) As Boolean Implements IParser.Parse
        Try

            ' With AllowNull False, an empty or missing value falls through to Double.Parse, which
            ' throws, so the Catch returns False.
            If (val Is Nothing OrElse val.ToString = String.Empty) AndAlso m_AllowNull Then
                Return True
            Else
                ' The parsed number is thrown away; only whether Double.Parse throws matters.
                ' Parsing follows the current thread culture, so which decimal separator is
                ' accepted depends on it.
                Double.Parse(CStr(val))
            End If

        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function
    ReadOnly Property ErrorText As String Implements IParser.ErrorText
        Get
            Return m_ErrorText
        End Get
    End Property

    ReadOnly Property AllowNull As Boolean Implements IParser.AllowNull
        Get
            Return m_AllowNull
        End Get
    End Property
End Class

''' <summary>
''' Parser lässt nur Ganzzahlen zu
''' </summary>
''' <remarks></remarks>
Public Class IntParser
    Implements IParser

    Private m_ErrorText As String
    Private m_AllowNull As Boolean
    Public Sub New()
        m_ErrorText = "Keine gültige Ganzzahl!"
        m_AllowNull = True
    End Sub
    Public Sub New(ErrText As String)
        m_ErrorText = ErrText
        m_AllowNull = True
    End Sub
    Public Sub New(ErrText As String, AllowNull As Boolean)
        m_ErrorText = ErrText
        m_AllowNull = AllowNull
    End Sub

    Public Function Parse(val As Object) As Boolean Implements IParser.Parse
        Try

            If (val Is Nothing OrElse val.ToString = String.Empty) AndAlso m_AllowNull Then
                Return True
            Else
                ' Int32.Parse rejects fractions such as "2.5" and values outside the Int32 range
                ' such as "3000000000"; both end in the Catch and give False.
                Int32.Parse(CStr(val))
            End If
        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function
    ReadOnly Property ErrorText As String Implements IParser.ErrorText
        Get
            Return m_ErrorText
        End Get
    End Property

    ReadOnly Property AllowNull As Boolean Implements IParser.AllowNull
        Get
            Return m_AllowNull
        End Get
    End Property
End Class


End Namespace
