Namespace Search
''' <summary>Stellt einen handhabbaren Datensatz eines Suchergebnisses dar</summary>
''' <remarks>Wird zurzeit nur im BrowserTreeView verwendet</remarks>
Public Class ELDATIAElement
    Implements IRKVElement


#Region "Struktur vom Interface des ELDATIAElement"
    ''' <summary>Kennung des Elements wie sie im ELDATIA vorhanden ist</summary>
    Property EldatiaId() As String Implements IRKVElement.EldatiaId
        Get
            Return m_EldatiaId
        End Get
        Set(ByVal value As String)
            m_EldatiaId = value
        End Set
    End Property
    ''' <summary>
    ''' These properties are plain storage without checks; any value, including Nothing, is
    ''' accepted.
    ''' </summary>
    Private m_EldatiaId As String

    ''' <summary>Objekt-Id des Elements (Neben Mutationsindex auch GewerkId Index)</summary>
    Property HID() As String Implements IRKVElement.HID
        Get
            Return m_HID
        End Get
        Set(ByVal value As String)
            m_HID = value
        End Set
    End Property
    Private m_HID As String

    ''' <summary>Kennung des Elements in der AutoCAD-Zeichnung</summary>
    Property AcadHandle() As String Implements IRKVElement.AcadHandle
        Get
            Return m_AcadHandle
        End Get
        Set(ByVal value As String)
            m_AcadHandle = value
        End Set
    End Property
    Private m_AcadHandle As String


    ''' <summary>Name/Titel des Elements, wie er dem Nutzer angezeigt werden soll</summary>
    Property Name() As String Implements IRKVElement.Name
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            m_Name = value
        End Set
    End Property
    Private m_Name As String

    ''' <summary>Gewerk-Index des Elements</summary>
    Property GewerkId() As Integer Implements IRKVElement.GewerkId
        Get
            Return m_GewerkId
        End Get
        Set(ByVal value As Integer)
            m_GewerkId = value
        End Set
    End Property
    Private m_GewerkId As String

    ''' <summary>Optionale Beschreibung, für detailierte Ansicht</summary>
    Property Description() As String Implements IRKVElement.Description
        Get
            Return m_Description
        End Get
        Set(ByVal value As String)
            m_Description = value
        End Set
    End Property
    Private m_Description As String

    ''' <summary>Dateiname der DWF-Datei</summary>
    Property DWFName() As String Implements IRKVElement.DWFName
        Get
            Return m_DWFName
        End Get
        Set(ByVal value As String)
            m_DWFName = value
        End Set
    End Property
    Private m_DWFName As String

    ''' <summary>Dateiname der DWG-Datei</summary>
    Property DWGName() As String Implements IRKVElement.DWGName
        Get
            Return m_DWGName
        End Get
        Set(ByVal value As String)
            m_DWGName = value
        End Set
    End Property
    Private m_DWGName As String

#End Region

#Region "Konstruktoren"
    ''' <summary>
    ''' Sets only Name and EldatiaId. HID, AcadHandle, Description, DWFName and DWGName stay Nothing,
    ''' and GewerkId stays unset until assigned through its property.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal EldatiaId As String)
        m_Name = Name
        m_EldatiaId = EldatiaId
    End Sub
    ''' <summary>
    ''' Same as above, plus GewerkId.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal EldatiaId As String, ByVal GewerkId As Integer)
        m_Name = Name
        m_EldatiaId = EldatiaId
        m_GewerkId = GewerkId
    End Sub
    ''' <summary>
    ''' Sets everything except HID, AcadHandle and the file names, which only the properties assign.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal EldatiaId As String, ByVal GewerkId As Integer, ByVal Description As String)
        m_Name = Name
        m_EldatiaId = EldatiaId
        m_GewerkId = GewerkId
        m_Description = Description
    End Sub
#End Region

#Region "Interface IAttachedBase"
    ''' <summary>
    ''' Holds any object; nothing in this class runs or checks it.
    ''' </summary>
    Public Property ElementCommand() As Object Implements IAttachedBase.ElementCommand
        Get
            Return m_Command
        End Get
        Set(ByVal value As Object)
            m_Command = value
        End Set
    End Property
    ''' <summary>Hält den Hauptbefehl des Element-Datensatzes</summary>
    Private m_Command As Object
#End Region

End Class
End Namespace
