Imports System.Collections.Generic
Namespace Search
''' <summary>
''' Base for search providers. Subclasses fill the protected fields and must implement Search. Every
''' public property only reads those fields, so nothing outside the subclass can set them.
''' </summary>
Public MustInherit Class SearchProviderBase
  Implements ISearchProvider
#Region "Private Fields"
  ''' <summary>Eindeutige Kennung des Suchanbieters</summary>
  Protected m_Id As Guid
  ''' <summary>Eindeutiger Name des Suchanbieters</summary>
  Protected m_Name As String
  ''' <summary>Name der zur Anzeige verwendet wird (oder Name des Typs)</summary>
  Protected m_DisplayName As String
  ''' <summary>
  ''' Preferred text for DisplayText when it is neither Nothing nor empty.
  ''' </summary>
  Protected m_Description As String
  ''' <summary>Gruppiert die verschiedenen Suchanbieter ISearchProvider.Category</summary>
  Protected m_Category As String
  ''' <summary>Mögliche Suchparameter</summary>
  Protected m_Parameters As List(Of ISearchParameter)
  ''' <summary>Name des Plugins, was diese Suche bereitstellt.</summary>
  Protected m_PluginName As String
  ''' <summary>Icon des Plugins</summary>
  Protected m_PluginIcon As System.Drawing.Bitmap

  ''' <summary>Sortierspaltenname für Sortieren dieses Ergebnisses nach Datum </summary>
  Protected m_SortDateColumn As String
  ''' <summary>Spaltenname des Primärschlüssels eines Suchergebnis</summary>
  Protected m_ItemIDColumn As String
  ''' <summary>Spaltenname der alternativen Anzeige von ItemID</summary>
  Protected m_ItemTitleColumn As String
  ''' <summary>Farbe des Moduls, der zur Suche gehört(Die CAD01-Module)</summary>
  Protected m_ModulColor As System.Windows.Media.Color


#End Region
#Region "Public Properties"
  ''' <summary>Eindeutige Kennung des suchanbieters</summary>
  Public ReadOnly Property Id() As System.Guid Implements ISearchProvider.Id
    Get
      Return m_Id
    End Get
  End Property

  ''' <summary>Gibt den technischen Namen des Anbieters an </summary>
  Public ReadOnly Property Name() As String Implements ISearchProvider.Name
    Get
      Return m_Name
    End Get
  End Property

  ''' <summary>Gibt den bevorzugten Anzeigenamen des Anbieters an</summary>
  Public ReadOnly Property DisplayName() As String Implements ISearchProvider.DisplayName
    Get
      Return m_DisplayName
    End Get
  End Property

  ''' <summary>Eine Beschreibung des Anbieters </summary>
  Public ReadOnly Property Description() As String Implements ISearchProvider.Description
    Get
      Return m_Description
    End Get
  End Property

  ''' <summary>Abruf und Festlegung der Kategorie, zu der dieser Anbieter hinzugefügt wird.</summary>
  Public ReadOnly Property Category() As String Implements ISearchProvider.Category
    Get
      Return m_Category
    End Get
  End Property

  ''' <summary>Liste der möglichen Suchparameter</summary>
  Public ReadOnly Property Parameters() As List(Of ISearchParameter) Implements ISearchProvider.Parameters
    Get
      ' Returns the live list, so callers who add or remove items change this provider's
      ' parameters.
      Return m_Parameters
    End Get
  End Property

  ''' <summary>Name des Plugins, das diese Suchmöglichkeit bereitstellt</summary>
  Public ReadOnly Property PluginName() As String Implements ISearchProvider.PluginName
    Get
      Return m_PluginName
    End Get
  End Property

  ''' <summary>Icon des Plugins, das diese Suche anbietet ( (ModuleInfo.Icon)</summary>
  Public ReadOnly Property PluginIcon() As System.Drawing.Bitmap Implements ISearchProvider.PluginIcon
    Get
      Return m_PluginIcon
    End Get
  End Property

  ''' <summary>Bisher Description, gibt die Beschreibung der Suche an, sonst DisplayName</summary>
  Public ReadOnly Property DisplayText() As String Implements ISearchProvider.DisplayText
    Get
      ' Fallback order is Description, then DisplayName, then the concrete subclass's type name. A
      ' provider with neither text set shows its class name, not SearchProviderBase.
      If Not Me.m_Description Is Nothing AndAlso Not Me.m_Description Is String.Empty Then
        Return Me.m_Description
      ElseIf Not Me.m_DisplayName Is Nothing AndAlso Not Me.m_DisplayName Is String.Empty Then
        Return Me.m_DisplayName
      Else
        Return Me.GetType().Name
      End If
    End Get
  End Property
  ''' <summary>
  ''' <para>Datengetriebene Anbieter: Name des Spaltenamen für den Sortierindex des Suchergebnis nach Datum</para>
  ''' <para>z.B. in ObjektListe die SpaltenID welche die Fremdzüge und den Erstellungstag enthält</para>
  ''' </summary>
  Public ReadOnly Property SortDateColumn() As String Implements ISearchProvider.SortDateColumn
    Get
      Return m_SortDateColumn
    End Get
  End Property
  ''' <summary>
  ''' <para>Datengetriebene Anbieter: Name des Spaltenamen des Primärschlüssel</para>
  ''' <para>z.B. in ObjektListe die SpaltenID welche die Objekt-ID's enthält</para>
  ''' </summary>
  Public ReadOnly Property ItemIDColumn() As String Implements ISearchProvider.ItemIDColumn
    Get
      Return m_ItemIDColumn
    End Get
  End Property
  ''' <summary>Sekundäre/alternative Anzeige von ItemIDColumn</summary>
  Public ReadOnly Property ItemTitleColumn() As String Implements ISearchProvider.ItemTitleColumn
    Get
      Return m_ItemTitleColumn
    End Get
  End Property
  ''' <summary>Farbwert des eigenen CAD-Modul</summary>
  Public ReadOnly Property ModulColor() As System.Windows.Media.Color Implements ISearchProvider.ModulColor
    Get
      Return m_ModulColor
    End Get
  End Property
#End Region


  ''' <summary>
  ''' Prüft auf Suchausdruck und liefert als value bei true eine Liste mit Suchworten zurück
  ''' Fügt Suchparameter, die durch bestimmte Worte ausgelöst werden, in die Suchliste hinzu
  ''' </summary>
  ''' <param name="searchString"></param>
  Public Overridable Function SearchStringMatchesSearchPattern(ByVal searchString As String) As System.Collections.Generic.KeyValuePair(Of String, String()) Implements ISearchProvider.SearchStringMatchesSearchPattern
    ' The default returns an empty pair with Key and Value both Nothing. Override it to recognize
    ' search words and return them.
    Return New System.Collections.Generic.KeyValuePair(Of String, String())
  End Function

  ''' <summary>
  ''' Schätzt die Anzahl der Zeilen, die diese Bedingungen erfüllen
  ''' </summary>
  Public Overridable Function GetValueCount(ByVal column As String, ByVal value As String, ByVal Parameter As System.Collections.Generic.List(Of ISearchParameter)) As Integer
    ' This is not part of ISearchProvider, so code holding only the interface cannot call it. The
    ' default estimate is always 0.
    Return 0
  End Function

  ''' <summary>Konvertiert die Rückgabedatenmenge dieser Suche in die Ergebnisdaten</summary>
  ''' <param name="data">Das Suchergebnis</param>
  ''' <param name="result"></param>
  Public Overridable Sub DataToResult(ByVal data As System.Data.DataTable, ByRef result As SearchResult)
    ' Does nothing when either argument is Nothing. result is ByRef, but only its contents change
    ' here, never the reference.
    If Not data Is Nothing AndAlso Not result Is Nothing Then
      For i = 0 To data.Rows.Count - 1
        ' The row index is used as the insert position, so entries keep the table's row order.
        ' Each entry gets a new Guid.
        result.InsertResultEntry(New SearchResultEntryForDataRow(data.Rows(i)), i)
      Next
    End If
  End Sub

  ''' <summary>Fügt eine Spalte dem Suchergebnis hinzu</summary>
  Public Overridable Sub AddResultColumn(ByVal result As SearchResult, ByVal name As String, ByVal displayName As String, ByVal type As Type, Optional ByVal isVisible As Boolean = True)
    If Not result Is Nothing Then
      ' Columns keep call order, and a repeated name is not rejected.
      result.Columns.Add(New SearchResultColumn(name, displayName, type, isVisible))
    End If
  End Sub

  ''' <summary>
  ''' Führt die Suche für das geg. Parameterset durch
  ''' </summary>
  ''' <param name="Parameter">Suchparameter, nach der Suche gefiltert wird</param>
  ''' <returns>Daten, die die Suche nach filtern entdeckt hat. den Suchkriterium entsprechen</returns>
  Public MustOverride Function Search(ByVal Parameter As System.Collections.Generic.List(Of ISearchParameter)) As ISearchResultList Implements ISearchProvider.Search

End Class
End Namespace
