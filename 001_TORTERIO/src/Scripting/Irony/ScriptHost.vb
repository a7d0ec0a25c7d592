' Hosts an IronPython engine with one long-lived variable scope and an in-memory text sink, all
' created in the constructor; the sink receives both standard output and error output of scripts.
' Code runs from strings or files through RunScript, RunScriptFromFile and EvalExpression, which
' execute in the shared Scope, so names defined by one call stay visible to later calls. The only
' exception is RunScript given variables, which builds a private scope. The indexer reads and
' writes that shared scope, and OutputStream exposes the collected text.
Imports System.IO
Imports Microsoft.Scripting
Imports Microsoft.Scripting.Hosting
Imports IronPython.Hosting
Namespace Scripting.Irony
Public Class ScriptHost

  Private m_Engine As ScriptEngine
  ''' <summary>
  ''' Shared by RunScript, RunScriptFromFile, EvalExpression and the indexer, so script state
  ''' persists for the host's lifetime.
  ''' </summary>
  Private m_Scope As Microsoft.Scripting.Hosting.ScriptScope
  Private m_Language As ScriptLanguage

  ''' <summary>
  ''' One sink serves both output and error, so printed text and error text end up interleaved in
  ''' OutputText.
  ''' </summary>
  Private m_Stream As StringOutputStream

#Region "Public API Classes"

  ''' <summary>Beschreibt den Source Kind als Enum</summary>
  ''' <remarks>Diese Enumeration ist als verkürzte Version von Microsoft.Scripting.SourceCodeKind definiert</remarks>
  Public Enum SourceKind
    ''' <summary>
    ''' Each value matches, by number, the SourceCodeKind member of the same name, because
    ''' FromInternalKind converts by value; renumbering changes which kind the engine sees.
    ''' </summary>
    Expression = 1
    Statements = 2
    SingleStatement = 3
    File = 4
    InteractiveCode = 5
  End Enum

  ''' <summary>Auflistung der zur Verfügung gestellten Scripte</summary>
  Public Enum ScriptLanguage
    IronPython
  End Enum

#End Region

  Public Sub New(ByVal Language As ScriptLanguage)
    m_Language = Language
    ' Any other value throws before the scope and output sink exist.
    If Language = ScriptLanguage.IronPython Then
      m_Engine = IronPython.Hosting.Python.CreateEngine()
    Else
      Throw New System.NotImplementedException("Scriptsprache wird nicht unterstüzt!")
    End If
    m_Scope = m_Engine.CreateScope()

    m_Stream = New StringOutputStream()

    m_Engine.Runtime.IO.SetErrorOutput(m_Stream, System.Text.Encoding.UTF8)
    m_Engine.Runtime.IO.SetOutput(m_Stream, System.Text.Encoding.UTF8)

    'AutoCAD Startup Verzeichnisse hinzufügen (Python-Standardmodule)
    Dim searchPaths = m_Engine.GetSearchPaths()
    ' Lets scripts import modules placed next to the application or in its PlugIns subfolder.
    searchPaths.Add(AppDomain.CurrentDomain.BaseDirectory)
    searchPaths.Add(System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PlugIns"))

    m_Engine.SetSearchPaths(searchPaths)
  End Sub

  Public ReadOnly Property Language() As ScriptLanguage
    Get
      Return m_Language
    End Get
  End Property

  Public ReadOnly Property Scope() As Microsoft.Scripting.Hosting.ScriptScope
    Get
      Return m_Scope
    End Get
  End Property

  Public ReadOnly Property Engine() As ScriptEngine
    Get
      Return m_Engine
    End Get
  End Property

  Public ReadOnly Property OutputStream() As StringOutputStream
    Get
      Return m_Stream
    End Get
  End Property

  Default Public Property Variable(ByVal Name As String) As Object
    Get
      If m_Scope Is Nothing = False Then
        Return m_Scope.GetVariable(Name)
      Else
        Return Nothing
      End If

    End Get
    Set(ByVal value As Object)
      m_Scope.SetVariable(Name, value)
    End Set
  End Property

  Public Function RunScript(ByVal Code As String, ByVal Kind As SourceKind) As Object
    ' Trimming removes whitespace before the first line, which Python would otherwise reject as an
    ' unexpected indent.
    Dim a As Microsoft.Scripting.Hosting.ScriptSource = m_Engine.CreateScriptSourceFromString(Code.Trim, FromInternalKind(Kind))
    Return a.Execute(m_Scope)
  End Function

  Public Function RunScript(ByVal Code As String, ByVal Kind As SourceKind, ByVal Compile As Boolean, ByVal ParamArray Variables() As KeyValuePair(Of String, Object)) As Object
    Dim a As Microsoft.Scripting.Hosting.ScriptSource = m_Engine.CreateScriptSourceFromString(Code.Trim, FromInternalKind(Kind))
    Dim s As Microsoft.Scripting.Hosting.ScriptScope = m_Scope

    ' With variables, a fresh scope holds only them: for example, Code "x*2", Kind Expression and
    ' pair ("x", 21) return 42 while Scope stays unchanged. With no variables, the shared scope is
    ' used.
    If Variables IsNot Nothing AndAlso Variables.Length > 0 Then
      s = m_Engine.CreateScope
      For Each kvp As KeyValuePair(Of String, Object) In Variables
        s.SetVariable(kvp.Key, kvp.Value)
      Next
    End If

    ' Compiling first surfaces syntax errors before anything runs.
    If Compile Then a.Compile()
    Return a.Execute(s)
  End Function

  Public Function RunScriptFromFile(ByVal File As String, ByVal encoding As System.Text.Encoding, ByVal Kind As Microsoft.Scripting.SourceCodeKind) As Object
    Dim a As Microsoft.Scripting.Hosting.ScriptSource = m_Engine.CreateScriptSourceFromFile(File, encoding, Kind)
    Return a.Execute(m_Scope)
  End Function

  Public Function EvalExpression(ByVal Expr As String) As Object
    Dim a As ScriptSource = m_Engine.CreateScriptSourceFromString(Expr.Trim, Microsoft.Scripting.SourceCodeKind.Expression)
    Return a.Execute(m_Scope)
  End Function

  Private Shared Function FromInternalKind(ByVal Kind As SourceKind) As Microsoft.Scripting.SourceCodeKind
    ' Converts by numeric value: SourceKind.File (4) becomes SourceCodeKind.File.
    Return Kind
  End Function

  Public Class StringOutputStream
    Inherits MemoryStream
    Private m_Text As String = ""

    Public Event OnWrite(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Accumulates all written text; assign an empty string to clear it between runs.
    ''' </summary>
    Public Property OutputText() As String
      Get
        Return m_Text
      End Get
      Set(ByVal value As String)
        m_Text = value
      End Set
    End Property

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Decodes each chunk as UTF-8 and appends it to OutputText instead of storing bytes, so the
    ''' underlying MemoryStream stays empty; OnWrite fires after every chunk.
    ''' </summary>
    Public Overrides Sub Write(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer)
      m_Text &= System.Text.Encoding.UTF8.GetString(buffer, offset, count)
      RaiseEvent OnWrite(Me, EventArgs.Empty)
    End Sub

  End Class

End Class
End Namespace
