Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Windows.Media

Namespace Search

    ''' <summary>
    ''' Contract for one search source. Search receives the parameter list and returns results that
    ''' carry their own column definitions.
    ''' </summary>
    Public Interface ISearchProvider

        ReadOnly Property Id As Guid
        ReadOnly Property Name As String
        ReadOnly Property DisplayName As String
        ReadOnly Property Category As String
        ReadOnly Property Description As String
        ReadOnly Property Parameters As List(Of ISearchParameter)
        ReadOnly Property PluginName As String
        ''' <summary>
        ''' PluginIcon is a WinForms Bitmap while ModulColor is a WPF Color, so implementers
        ''' reference both stacks.
        ''' </summary>
        ReadOnly Property PluginIcon As Bitmap
        ReadOnly Property DisplayText As String
        ReadOnly Property SortDateColumn As String
        ReadOnly Property ItemIDColumn As String 'internal used by extensions, like EGS / MassFilter
        ReadOnly Property ItemTitleColumn As String 'internal used by extensions, like EGS / MassFilter
        ''' <summary>
        ''' Fully qualified because System.Drawing and System.Windows.Media are both imported and
        ''' both define Color.
        ''' </summary>
        ReadOnly Property ModulColor As System.Windows.Media.Color 'HelpInfo: Header Color of Listview

        ''' <summary>
        ''' Calls search with defined parameter
        ''' </summary>
        ''' <returns>Returns a list of result entries</returns>
        ''' <remarks>
        ''' separeted search-result containers are avoided, 
        ''' the ISearchResultList must have an interface to support concatenating of similarly typed containers with internally used serachtext or fullserachstring
        ''' </remarks>
        Function Search(Parameter As List(Of ISearchParameter)) As ISearchResultList

        Function SearchStringMatchesSearchPattern(searchString As String) As KeyValuePair(Of String, String())

    End Interface

End Namespace
