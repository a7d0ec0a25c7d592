' Describes one column of a search result: its key name, caption, data type, default value,
' format, display index and visibility. The constructors all chain to the three-argument one and
' each adds one or two optional settings. SearchResult.GetBindableView uses Name, DataType,
' DefaultValue, DisplayName and IsVisible to build its DataTable column; Format and DisplayIndex
' are only stored.
Namespace Search

  Public Class SearchResultColumn
    Implements ISearchResultColumn

#Region "Constructor"

    ''' <summary>
    ''' Base constructor; the others call it first, so any new shared setup belongs here. IsVisible
    ''' stays True and DisplayIndex 0 unless a longer overload sets them.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal DisplayName As String, ByVal DataType As System.Type)
      m_Name = Name
      m_DisplayName = DisplayName
      m_DataType = DataType
    End Sub

    ''' <summary>
    ''' A Boolean fourth argument binds to this overload rather than the DefaultValue one, so
    ''' New("a", "A", GetType(Boolean), False) hides the column and leaves DefaultValue as Nothing.
    ''' </summary>
    Public Sub New(ByVal Name As String,
                   ByVal DisplayName As String, ByVal DataType As System.Type,
                   ByVal IsVisible As Boolean)
      Me.New(Name:=Name, DisplayName:=DisplayName, DataType:=DataType)
      m_IsVisible = IsVisible
    End Sub

    ''' <summary>
    ''' DefaultValue becomes the DataColumn default, so it has to be convertible to DataType.
    ''' </summary>
    Public Sub New(ByVal Name As String,
                  ByVal DisplayName As String, ByVal DataType As System.Type,
                  ByVal DefaultValue As Object)
      Me.New(Name:=Name, DisplayName:=DisplayName, DataType:=DataType)
      m_DefaultValue = DefaultValue
    End Sub

    Public Sub New(ByVal Name As String,
                  ByVal DisplayName As String, ByVal DataType As System.Type,
                  ByVal DefaultValue As Object,
                  ByVal Format As String)
      Me.New(Name:=Name, DisplayName:=DisplayName, DataType:=DataType, DefaultValue:=DefaultValue)
      m_Format = Format
    End Sub

    ''' <summary>
    ''' An Integer fifth argument selects this overload and a String one selects the Format
    ''' overload; this one leaves Format as Nothing.
    ''' </summary>
    Public Sub New(ByVal Name As String,
                  ByVal DisplayName As String, ByVal DataType As System.Type,
                  ByVal DefaultValue As Object,
                  ByVal DisplayIndex As Integer)
      Me.New(Name:=Name, DisplayName:=DisplayName, DataType:=DataType, DefaultValue:=DefaultValue)
      m_DisplayIndex = DisplayIndex
    End Sub

    Public Sub New(ByVal Name As String,
                   ByVal DisplayName As String, ByVal DataType As System.Type,
                   ByVal DefaultValue As Object,
                   ByVal DisplayIndex As Integer,
                   ByVal Format As String)

      Me.New(Name:=Name, DisplayName:=DisplayName, DataType:=DataType, DefaultValue:=DefaultValue)
      m_DisplayIndex = DisplayIndex
      m_Format = Format
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Used as the DataColumn name and as the key for row values, so it must be unique among the
    ''' columns of one SearchResult.
    ''' </summary>
    Public Property Name As String Implements ISearchResultColumn.Name
      Get
        Return m_Name
      End Get
      Set(value As String)
        m_Name = value
      End Set
    End Property

    Public Property DisplayName As String Implements ISearchResultColumn.DisplayName
      Get
        Return m_DisplayName
      End Get
      Set(value As String)
        m_DisplayName = value
      End Set
    End Property

    Public Property DisplayIndex As Integer Implements ISearchResultColumn.DisplayIndex
      Get
        Return m_DisplayIndex
      End Get
      Set(value As Integer)
        m_DisplayIndex = value
      End Set
    End Property

    ''' <summary>
    ''' Becomes the DataColumn type; each entry's GetValue for this column has to return a value of
    ''' this type.
    ''' </summary>
    Public Property DataType As System.Type Implements ISearchResultColumn.DataType
      Get
        Return m_DataType
      End Get
      Set(value As System.Type)
        m_DataType = value
      End Set
    End Property

    Public Property DefaultValue As Object Implements ISearchResultColumn.DefaultValue
      Get
        Return m_DefaultValue
      End Get
      Set(value As Object)
        m_DefaultValue = value
      End Set
    End Property

    Public Property Format As String Implements ISearchResultColumn.Format
      Get
        Return m_Format
      End Get
      Set(value As String)
        m_Format = value
      End Set
    End Property

    Public Property IsVisible As Boolean Implements ISearchResultColumn.IsVisible
      Get
        Return m_IsVisible
      End Get
      Set(value As Boolean)
        m_IsVisible = value
      End Set
    End Property
#End Region

#Region "Private Data"

    Private m_Name As String
    Private m_DisplayName As String
    Private m_DisplayIndex As Integer
    Private m_DataType As System.Type
    Private m_DefaultValue As Object
    Private m_Format As String
    ''' <summary>
    ''' Columns are visible by default; only the IsVisible overload or the property setter hides
    ''' them.
    ''' </summary>
    Private m_IsVisible As Boolean = True

#End Region

  End Class


End Namespace
