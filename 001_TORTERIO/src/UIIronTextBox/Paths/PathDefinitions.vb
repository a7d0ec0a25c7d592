' Collects directory paths as public shared String fields: folders under the current user's
' Documents folder, fixed absolute folders of several CPython installations, and the folder
' holding the scripting hosting assembly. The values are computed when each class is first used,
' and nothing checks that the folders exist. The fields are not ReadOnly, so any caller can
' reassign them for the whole process.
Imports System.IO

Namespace UIIronTextBox.Paths
''' <summary>
''' Pfade die nicht direkt mit Python zusammenhängen.
''' </summary>
Public Class MiscDirs
    ''' <summary>
    ''' The Documents path comes back without a trailing separator, so each fixed suffix begins with
    ''' a backslash.
    ''' </summary>
    Public Shared ConceptNet As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Python Projects\conceptnet2.1"
    Public Shared montylingua As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Python Projects\conceptnet2.1\montylingua"

    Public Shared vs_Projects As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Visual Studio 2008\Projects"
End Class

''' <summary>
''' Verzeichnisse von Python 2.4
''' </summary>
Public Class Python24Dirs
    Public Shared Python24_Lib As String = "C:\Python24\Lib"
    Public Shared Python24_Lib_lib_tk As String = "C:\Python24\Lib\lib-tk"
    Public Shared Python24_libs As String = "C:\Python24\libs"
    Public Shared Python24_DLLs As String = "C:\Python24\DLLs"
    Public Shared Python24_Tools As String = "C:\Python24\Tools"
    Public Shared Python24_Tools_Scripts As String = "C:\Python24\Tools\Scripts"
End Class
''' <summary>
''' Verzeichnisse von Python 2.5
''' </summary>
Public Class Python25Dirs
    Public Shared Python25_Lib As String = "C:\Python25\Lib"
    Public Shared Python25_Lib_lib_tk As String = "C:\Python25\Lib\lib-tk"
    Public Shared Python25_libs As String = "C:\Python25\libs"
    Public Shared Python25_DLLs As String = "C:\Python25\DLLs"
    Public Shared Python25_Tools As String = "C:\Python25\Tools"
    Public Shared Python25_Tools_Scripts As String = "C:\Python25\Tools\Scripts"
End Class
''' <summary>
''' Verzeichnisse von Python 2.6
''' </summary>
Public Class Python26Dirs
    Public Shared Python26_Lib As String = "C:\Python26\Lib"
    Public Shared Python26_Lib_lib_tk As String = "C:\Python26\Lib\lib-tk"
    Public Shared Python26_libs As String = "C:\Python26\libs"
    Public Shared Python26_DLLs As String = "C:\Python26\DLLs"
    Public Shared Python26_Tools As String = "C:\Python26\Tools"
    Public Shared Python26_Tools_Scripts As String = "C:\Python26\Tools\Scripts"
End Class
''' <summary>
''' Verzeichnisse der IronPython- Struktur
''' </summary>
Public Class IronPythonDirs

  ''' <summary>
  ''' Resolves to whatever folder the loaded Microsoft.Scripting hosting assembly came from, so it
  ''' follows the deployment instead of a fixed drive path.
  ''' </summary>
  Public Shared Runtime As String = Path.GetDirectoryName(GetType(Microsoft.Scripting.Hosting.ScriptEngine).Assembly.Location)
  Public Shared IronPython_Tutorial As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Visual Studio 2008\Projects\IronPython-2.0B2\Tutorial"

End Class

End Namespace
