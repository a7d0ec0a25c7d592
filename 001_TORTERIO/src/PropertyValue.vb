''' <summary>
''' Holds one named value together with the metadata used to show and edit it: display name,
''' category, description, colour, hatch style, publisher, converter and enabled and visible flags.
''' The data type is kept as a type name string, which is what gets serialized. DataType turns that
''' name into a Type on first read and caches it in a non-serialized field, so after deserialization
''' it is simply resolved again. The colour is stored once as an ARGB integer and exposed both as a
''' Color and as that raw integer.
''' </summary>
<Serializable()> _
Public Class PropertyValue
    Private m_Name As String
    Private m_Value As Object
    Private m_Category, m_CategoryDisplayName As String
    Private m_DisplayName As String
    Private m_Description As String
    ''' <summary>
    ''' ARGB integer; the default 0 reads back through Color as fully transparent black.
    ''' </summary>
    Private m_Color As Integer
    Private m_HatchStyle As Integer
    ''' <summary>
    ''' Shared fields are initialized before any instance, so an object made with the parameterless
    ''' constructor has the data type name "System.String" and DataType resolves to String.
    ''' </summary>
    Private m_DataType As String = CStr(m_DataTypeString)
    ''' <summary>
    ''' Cache for DataType; left out of serialization and empty after construction, then filled on
    ''' the first successful read.
    ''' </summary>
    <NonSerialized()> Private m_DataTypeCurrent As Type
    Private m_Converter As Object
    Private m_Publisher As String = String.Empty
    Private m_Enabled As Boolean = True
    Private m_Visible As Boolean = True

    Private Const TYP_STRING_NAME As String = "System.String"
    Private Const TYP_DOUBLE_NAME As String = "System.Double"
    Private Const TYP_BOOLEAN_NAME As String = "System.Boolean"
    Private Shared m_DataTypeString As Object = GetType(String).FullName
    ''' <summary>
    ''' Cached Type objects for the three common names, so DataType avoids a lookup by name for
    ''' them.
    ''' </summary>
    Private Shared ReadOnly TYP_STRING As Object = GetType(String)
    Private Shared ReadOnly TYP_DOUBLE As Object = GetType(Double)
    Private Shared ReadOnly TYP_BOOLEAN As Object = GetType(Boolean)

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Only the type name is stored here; DataType has no setter, so the cached Type can never
    ''' disagree with this name.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal Value As Object, ByVal DisplayName As String, _
                   ByVal Category As String, ByVal Description As String, ByVal DataType As String)

        Me.m_Name = Name
        Me.m_Value = Value
        Me.m_DisplayName = DisplayName
        Me.m_Category = Category
        Me.m_Description = Description
        Me.m_DataType = DataType

    End Sub

    ''' <summary>
    ''' Chosen over the Object overload when the value is statically a String; it stores exactly the
    ''' same fields.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal Value As String, ByVal DisplayName As String, _
                   ByVal Category As String, ByVal Description As String, ByVal DataType As String)

        Me.m_Name = Name
        Me.m_Value = Value
        Me.m_DisplayName = DisplayName
        Me.m_Category = Category
        Me.m_Description = Description
        Me.m_DataType = DataType

    End Sub

    Public Sub New(ByVal Name As String, ByVal Value As Object, ByVal DisplayName As String, _
                   ByVal Category As String, ByVal Description As String, ByVal DataType As String, ByVal converter As Object)

        Me.m_Name = Name
        Me.m_Value = Value
        Me.m_DisplayName = DisplayName
        Me.m_Category = Category
        Me.m_Description = Description
        Me.m_DataType = DataType
        Me.m_Converter = converter

    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return m_Name
        End Get
    End Property

    Public Property Value() As Object
        Get
            Return m_Value
        End Get
        Set(ByVal value As Object)
            m_Value = value
        End Set
    End Property

    Public Property Category() As String
        Get
            Return m_Category
        End Get
        Set(ByVal value As String)
            m_Category = value
        End Set
    End Property

    Public Property CategoryDisplayName() As String
        Get
            ' In VB a Nothing string compares equal to String.Empty, so an unset display name also
            ' falls back: with category "Layout" and no display name this returns "Layout".
            Return If(m_CategoryDisplayName = String.Empty, m_Category, m_CategoryDisplayName)
        End Get
        Set(ByVal value As String)
            m_CategoryDisplayName = value
        End Set
    End Property

    Public Property DisplayName() As String
        Get
            Return m_DisplayName
        End Get
        Set(ByVal value As String)
            m_DisplayName = value
        End Set
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return m_Description
        End Get
    End Property

    Public ReadOnly Property DataType() As Type
        Get
            Try
                ' A name that Type.GetType cannot find returns Nothing, which leaves the cache
                ' empty, so the lookup is retried on every read.
                If m_DataTypeCurrent Is Nothing Then

                    Select Case m_DataType
                        Case TYP_STRING_NAME
                            m_DataTypeCurrent = CType(TYP_STRING, Type)
                        Case TYP_DOUBLE_NAME
                            m_DataTypeCurrent = CType(TYP_DOUBLE, Type)
                        Case TYP_BOOLEAN_NAME
                            m_DataTypeCurrent = CType(TYP_BOOLEAN, Type)
                        Case Else
                            ' Without an assembly-qualified name, Type.GetType only finds types in
                            ' the core library or the calling assembly.
                            m_DataTypeCurrent = System.Type.GetType(m_DataType)
                    End Select

                End If

                Return m_DataTypeCurrent
            Catch ex As Exception

                ' For example a Nothing type name reaches Type.GetType, throws, and ends here as
                ' Nothing instead of an exception.
                Return Nothing
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Returns the stored name even when DataType cannot resolve it to a Type.
    ''' </summary>
    Public ReadOnly Property DataTypeName() As String
        Get
            Return m_DataType
        End Get
    End Property

    Public Property Color() As Color
        Get
            ' The Color is rebuilt from the integer, so a named colour such as Color.Red comes
            ' back with the same ARGB but without its name.
            Return System.Drawing.Color.FromArgb(m_Color)
        End Get
        Set(ByVal value As Color)
            m_Color = value.ToArgb
        End Set
    End Property

    ''' <summary>
    ''' Shares the field with Color; a value written through either is read back by both.
    ''' </summary>
    Public Property Color_Int() As Integer
        Get
            Return m_Color
        End Get
        Set(ByVal value As Integer)
            m_Color = value
        End Set
    End Property

    Public Property HatchStyle() As Integer
        Get
            Return m_HatchStyle
        End Get
        Set(ByVal value As Integer)
            m_HatchStyle = value
        End Set
    End Property


    Public Property Publisher() As String
        Get
            Return m_Publisher
        End Get
        Set(ByVal value As String)
            m_Publisher = value
        End Set
    End Property

    Public Property Converter() As Object
        Get
            Return m_Converter
        End Get
        Set(ByVal value As Object)
            m_Converter = value
        End Set
    End Property


    Public Property Enabled() As Boolean
        Get
            Return m_Enabled
        End Get
        Set(ByVal value As Boolean)
            m_Enabled = value
        End Set
    End Property

    Public Property Visible() As Boolean
        Get
            Return m_Visible
        End Get
        Set(ByVal value As Boolean)
            m_Visible = value
        End Set
    End Property
End Class
