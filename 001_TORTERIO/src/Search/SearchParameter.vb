' Describes one search criterion: its technical and display names, data type, default, lookup
' list, entered Value and matching options such as search type, case sensitivity, inversion and
' the Datax flags. The many constructor overloads all chain back to the three-argument one and
' then set one or two more fields. Copy builds a new parameter carrying every setting. Only
' assigning Value raises PropertyChanged; all other setters change fields silently, so bound views
' are notified only of value changes.
Imports System.Collections.Generic
Imports System.ComponentModel
Namespace Search
Public Class SearchParameter
    Implements ISearchParameter
    Implements INotifyPropertyChanged

#Region "Private Fields"
    Private m_Name As String
    Private m_DisplayName As String
    Private m_Description As String
    Private m_DataType As Type
    Private m_DefaultValue As Object
    ''' <summary>
    ''' Starts as an empty list. Constructors with a lookups argument replace it with the caller's
    ''' list instance, so later changes to that list show here, and passing Nothing makes
    ''' LookupValues return Nothing.
    ''' </summary>
    Private m_LookupValues As New List(Of KeyValuePair(Of Object, Object))
    Private m_Value As Object
    ''' <summary>Suchart dieses Parameters (Like, Equal, NotEqual etc.)</summary>
    Private m_SearchType As SearchTypeEnum = SearchTypeEnum.WildChar
    Private m_IsEssential As Boolean = False
    ''' <summary>Groß-/Kleinschreibung bei der Suche beachten</summary>
    Private m_CaseSensitive As Boolean = False
    ''' <summary>Kennzeichnet die Eigenschaften des Suchparameters</summary>
    Private m_Datax As ISearchParameter.Dataxs
    ''' <summary>Invertieren des Suchparameters in Suchoberfläche anbieten?</summary>
    Private m_IsInvertible As Boolean = False
    Private m_IsInverted As Boolean = False

    ''' <summary>
    ''' These texts only describe placeholder tokens such as $PNR$ or $JAHR$; nothing in this class
    ''' replaces them.
    ''' </summary>
    Public Const PNRDescription As String = "Geben Sie eine PNR oder $PNR$ für die ausführende PNR ein"
    Public Const YearDescription As String = "Geben Sie ein Jahr oder $JAHR$ für das aktuelle Jahr, $VORJAHR$ für das vorherige Jahr, $NACHJAHR$ für das nächste Jahr ein"
    Public Const NowDescription As String = "Geben Sie eine Datum oder $NOW$ für das aktuelle Datum ein"
    Public Const BooleanDescription As String = "Geben Sie ""1"" für Ja und ""0"" für Nein ein"

#End Region

#Region "Properties"
    Public Property Name() As String Implements ISearchParameter.Name
        Get
            Return m_Name
        End Get
        Set(ByVal Value As String)
            m_Name = Value
        End Set
    End Property

    Public Property DisplayName() As String Implements ISearchParameter.DisplayName
        Get
            Return m_DisplayName
        End Get
        Set(ByVal Value As String)
            m_DisplayName = Value
        End Set
    End Property

    Public Property Description() As String Implements ISearchParameter.Description
        Get
            Return m_Description
        End Get
        Set(ByVal Value As String)
            m_Description = Value
        End Set
    End Property

    Public Property DataType() As Type Implements ISearchParameter.DataType
        Get
            Return m_DataType
        End Get
        Set(ByVal value As Type)
            m_DataType = value
        End Set
    End Property

    Public Property DefaultValue() As Object Implements ISearchParameter.DefaultValue
        Get
            Return m_DefaultValue
        End Get
        Set(ByVal Value As Object)
            m_DefaultValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Read-only only as to the reference: callers add and remove entries on the returned list
    ''' directly.
    ''' </summary>
    Public ReadOnly Property LookupValues() As System.Collections.Generic.List(Of System.Collections.Generic.KeyValuePair(Of Object, Object)) Implements ISearchParameter.LookupValues
        Get
            Return m_LookupValues
        End Get
    End Property

    Public Property Value() As Object Implements ISearchParameter.Value
        Get
            Return m_Value
        End Get
        Set(ByVal Value As Object)
            m_Value = Value
            ' Raised on every assignment, even when the new value equals the old one.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("Value"))
        End Set
    End Property

    ''' <summary>Die Art der Suche bei string-Parametern (Equal, Like, beginnt mit,...)</summary>
    Public Property SearchType() As SearchTypeEnum Implements ISearchParameter.SearchType
        Get
            Return m_SearchType
        End Get
        Set(ByVal Value As SearchTypeEnum)
            m_SearchType = Value
        End Set
    End Property


    ''' <summary>
    ''' Ist der Parameter essential für die Suche?
    ''' <list type="bullet">
    ''' <item>Wenn keine Suchstring gefunden wurde, und der Parameter keinen Defaultwert hat, füge eine Bindung in die UI ein</item>
    ''' <item>In porgrammierten Suchanfragen ist True nicht unbedingt von immer gesetzten Wert zu Unterscheiden</item>
    ''' </list>
    ''' </summary>
    Public Property IsEssential() As Boolean Implements ISearchParameter.IsEssential
        Get
            Return m_IsEssential
        End Get
        Set(ByVal Value As Boolean)
            m_IsEssential = Value
        End Set
    End Property
    Public Property CaseSensitive() As Boolean Implements ISearchParameter.CaseSensitive
        Get
            Return m_CaseSensitive
        End Get
        Set(ByVal value As Boolean)
            m_CaseSensitive = value
        End Set
    End Property

    Public Property Datax() As ISearchParameter.Dataxs Implements ISearchParameter.Datax
        Get
            Return m_Datax
        End Get
        Set(ByVal value As ISearchParameter.Dataxs)
            m_Datax = value
        End Set
    End Property

    Public Property IsInvertible() As Boolean Implements ISearchParameter.IsInvertible
        Get
            Return m_IsInvertible
        End Get
        Set(ByVal value As Boolean)
            m_IsInvertible = value
        End Set
    End Property
    Public Property IsInverted() As Boolean Implements ISearchParameter.IsInverted
        Get
            Return m_IsInverted
        End Get
        Set(ByVal value As Boolean)
            m_IsInverted = value
        End Set
    End Property
#End Region

#Region "Konstruktoren"
    ''' <summary>
    ''' Base of every constructor chain; fields not set here keep their declared defaults (WildChar,
    ''' not essential, not case sensitive, not invertible, not inverted).
    ''' </summary>
    Public Sub New(ByVal name As String, ByVal displayName As String, ByVal dataType As Type)
        m_Name = name
        m_DisplayName = displayName
        m_DataType = dataType
    End Sub

    ''' <summary>
    ''' Overload choice follows the static type of the fourth argument. A String picks this
    ''' overload, so New SearchParameter("n", "N", GetType(String), "abc") sets Description, not
    ''' DefaultValue; pass CObj("abc") to reach the defaultValue overload.
    ''' </summary>
    Public Sub New(ByVal name As String, ByVal displayName As String, ByVal dataType As Type, ByVal description As String)
        Me.New(name, displayName, dataType)
        m_Description = description
    End Sub

    ''' <summary>
    ''' Likewise, a String plus a Boolean lands here rather than on the defaultValue/isEssential
    ''' overload: ("abc", True) makes the parameter invertible with description "abc" and leaves
    ''' IsEssential False.
    ''' </summary>
    Public Sub New(ByVal name As String, ByVal displayName As String, ByVal dataType As Type, ByVal description As String, ByVal isInvertible As Boolean)
        Me.New(name, displayName, dataType, description)
        m_IsInvertible = isInvertible
    End Sub

    Public Sub New(ByVal name As String, ByVal displayName As String, ByVal dataType As Type, ByVal datax As ISearchParameter.Dataxs)
        Me.New(name, displayName, dataType)
        m_Datax = datax
    End Sub

    Public Sub New(ByVal name As String, ByVal displayName As String, ByVal dataType As Type, ByVal datax As ISearchParameter.Dataxs, ByVal isInvertible As Boolean)
        Me.New(name, displayName, dataType, datax)
        m_IsInvertible = isInvertible
    End Sub

    Public Sub New(ByVal name As String, ByVal displayName As String, ByVal dataType As Type, ByVal datax As ISearchParameter.Dataxs, ByVal description As String)
        Me.New(name, displayName, dataType, datax)
        m_Description = description
    End Sub

    Public Sub New(ByVal name As String, ByVal displayName As String, ByVal dataType As Type, ByVal datax As ISearchParameter.Dataxs, ByVal description As String, ByVal isInvertible As Boolean)
        Me.New(name, displayName, dataType, datax, description)
        m_IsInvertible = isInvertible
    End Sub

    Public Sub New(ByVal name As String, ByVal displayName As String, ByVal dataType As Type, ByVal searchType As SearchTypeEnum)
        Me.New(name, displayName, dataType)
        m_SearchType = searchType
    End Sub

    ''' <summary>
    ''' Reached by a fourth argument whose static type is Object or only widens to Object, such as
    ''' an Integer default.
    ''' </summary>
    Public Sub New(ByVal name As String, ByVal displayName As String, ByVal dataType As Type, ByVal defaultValue As Object)
        Me.New(name, displayName, dataType)
        m_DefaultValue = defaultValue
    End Sub

    Public Sub New(ByVal name As String, ByVal displayName As String, ByVal dataType As Type, ByVal defaultValue As Object, ByVal lookups As List(Of KeyValuePair(Of Object, Object)))
        Me.New(name, displayName, dataType, defaultValue)
        ' Stores the passed list reference itself, so caller and parameter share one list.
        m_LookupValues = lookups
    End Sub

    Public Sub New(ByVal name As String, ByVal displayName As String, ByVal dataType As Type, ByVal isEssential As Boolean)
        Me.New(name, displayName, dataType)
        m_IsEssential = isEssential
    End Sub

    Public Sub New(ByVal name As String, ByVal displayName As String, ByVal dataType As Type, ByVal searchType As SearchTypeEnum, ByVal isEssential As Boolean)
        Me.New(name, displayName, dataType, searchType)
        m_IsEssential = isEssential
    End Sub

    Public Sub New(ByVal name As String, ByVal displayName As String, ByVal dataType As Type, ByVal defaultValue As Object, ByVal searchType As SearchTypeEnum)
        ' Chains through the searchType overload, then sets the default, so both fields end up
        ' set.
        Me.New(name, displayName, dataType, searchType)
        m_DefaultValue = defaultValue
    End Sub
    Public Sub New(ByVal name As String, ByVal displayName As String, ByVal dataType As Type, ByVal defaultValue As Object, ByVal isEssential As Boolean)
        Me.New(name, displayName, dataType, defaultValue)
        m_IsEssential = isEssential
    End Sub
    ''' <summary>
    ''' Chains through the defaultValue/isEssential overload and only then replaces the lookup list.
    ''' </summary>
    Public Sub New(ByVal name As String, ByVal displayName As String, ByVal dataType As Type, ByVal defaultValue As Object, ByVal lookups As List(Of KeyValuePair(Of Object, Object)), ByVal isEssential As Boolean)
        Me.New(name, displayName, dataType, defaultValue, isEssential)
        m_LookupValues = lookups
    End Sub
#End Region

#Region "Public Functions"
    Public Function Copy() As ISearchParameter Implements ISearchParameter.Copy
        ' Only the six-argument lookups overload fits these arguments. It hands over the
        ' original's lookup list, so the copy and the original share one list and lookup edits on
        ' either appear in both.
        Dim result As New SearchParameter(Me.Name,
                                  Me.DisplayName,
                                  Me.DataType,
                                  Me.DefaultValue,
                                  Me.LookupValues,
                                  Me.IsEssential)
        result.Description = Me.Description
        result.CaseSensitive = Me.CaseSensitive
        result.Datax = Me.Datax
        result.SearchType = Me.SearchType

        ' Assigning through the property raises PropertyChanged on the copy, which has no handlers
        ' yet; handlers of the original are not carried over.
        result.Value = Me.Value
        result.IsInvertible = Me.IsInvertible
        result.IsInverted = Me.IsInverted
        Return result
    End Function
#End Region

#Region "Events"
    ''' <summary>
    ''' Consumers subscribe here to react to Value changes.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
#End Region
End Class
End Namespace
