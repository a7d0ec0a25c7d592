Imports System.Collections.Generic
Namespace Scripting.Irony
Public Class ScriptStore
    ''' <summary>
    ''' One dictionary is shared across the whole process, keyed by host type.
    ''' </summary>
    Private Shared m_Scripts As New Dictionary(Of System.Type, System.Collections.Generic.List(Of ScriptAPIBase))

    ''' <summary>Liste aller Scripts die in den Plugins zur Verfügung gestellt werden</summary>
    Public Shared ReadOnly Property AllScripts() As Dictionary(Of System.Type, System.Collections.Generic.List(Of ScriptAPIBase))
        Get
            Return m_Scripts
        End Get
    End Property

    ''' <summary>Liste der Scripte, die einen bestimmten Kontext bereitstellen</summary>
    ''' <remarks>Kontext will im Interface besetzt werden, um die Script-Sprache zu erweitern <example>Python.DrawCircle(100,100,200,50);</example>
    ''' </remarks>
    Public Default ReadOnly Property Scripts(ByVal Type As Type) As Generic.List(Of ScriptAPIBase)
        Get
            ' Throws KeyNotFoundException when no script was ever added for this type. This is an
            ' instance indexer, but it reads the shared dictionary.
            Return m_Scripts.Item(Type)
        End Get
    End Property

    ''' <summary>Fügt einen weiteren Kontext zur Liste hinzu</summary>
    ''' <param name="Type">Type: z.B. AutoCAD-Application</param>
    ''' <param name="script">Anzufügendes Script</param>
    Public Shared Sub AddScript(ByVal Type As System.Type, ByVal script As ScriptAPIBase)
        ' The first script for a type creates its list. Later ones are appended in call order, and
        ' duplicates are kept.
        If m_Scripts.ContainsKey(Type) = False Then
            m_Scripts.Add(Type, New Generic.List(Of ScriptAPIBase))
        End If
        m_Scripts.Item(Type).Add(script)
    End Sub
End Class
End Namespace
