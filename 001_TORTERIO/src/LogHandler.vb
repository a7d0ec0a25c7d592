' Static front over log4net. Each method gets a logger named after the caller's type, writes the
' message at its level, and raises the shared Log event with the level, the action, the source,
' the message, the title and the exception. Show methods also open a modal message box after the
' event. Log methods only log and pass an empty title. The shared constructor runs before any of
' these, so a console fallback is in place on first use.
Imports log4net
Imports Microsoft.VisualBasic
Imports log4net.Appender
Imports log4net.Layout

Public Class LogHandler

    Public Enum LogLevel
        Debug
        Info
        Warning
        [Error]
    End Enum

    ''' <summary>
    ''' Log means the message was only written. Show means it was also shown to the user in a
    ''' message box.
    ''' </summary>
    Public Enum LogAction
        Log
        Show
    End Enum

    ''' <summary>
    ''' Shared, so a handler attached once hears every call from the whole application. It is raised
    ''' after log4net has written the entry.
    ''' </summary>
    Public Shared Event Log(loglevel As LogLevel, action As LogAction, src As Type, msg As String,
                            title As String, ex As Exception)

    ''' <summary>
    ''' log4net writes nothing until its repository is configured: unless the host has done so,
    ''' the log goes to the console.
    ''' </summary>
    Shared Sub New()
        If Not LogManager.GetRepository().Configured Then
            log4net.Config.BasicConfigurator.Configure(New ConsoleAppender With {.Layout = New PatternLayout("%date %-5level %logger - %message%newline")})
        End If
    End Sub

    Public Shared Sub ShowError(src As Type, Msg As String, ex As Exception)

        ' The one-argument overloads only add a German default title and delegate.
        ShowError(src, Msg, "Fehler...", ex)

    End Sub

    Public Shared Sub ShowError(src As Type, Msg As String, Title As String, ex As Exception)

        Dim log = LogManager.GetLogger(src)
        log.Error(Msg, ex)
        RaiseEvent Log(LogLevel.Error, LogAction.Show, src, Msg, Title, ex)
        ' MsgBox blocks the calling thread until the user closes it. The style flags are distinct
        ' bits, so adding them combines icon and button set.
        MsgBox(Msg, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Title)

    End Sub

    Public Shared Sub LogError(src As Type, Msg As String, ex As Exception)

        Dim log = LogManager.GetLogger(src)
        ' Without an exception, the message-only log4net overload is used.
        If (Not ex Is Nothing) Then
            log.Error(Msg, ex)
        Else
            log.Error(Msg)
        End If
        RaiseEvent Log(LogLevel.Error, LogAction.Log, src, Msg, String.Empty, ex)

    End Sub

    ''' <summary>
    ''' Delegates with Nothing, which takes the message-only branch above.
    ''' </summary>
    Public Shared Sub LogError(src As Type, Msg As String)

        LogError(src, Msg, Nothing)

    End Sub

    Public Shared Sub LogWarn(src As Type, Msg As String)

        Dim log = LogManager.GetLogger(src)
        log.Warn(Msg)
        RaiseEvent Log(LogLevel.Warning, LogAction.Log, src, Msg, String.Empty, Nothing)

    End Sub

    Public Shared Sub ShowWarn(src As Type, Msg As String, ex As Exception)

        ShowWarn(src, Msg, "Warnung...", ex)

    End Sub

    Public Shared Sub ShowWarn(src As Type, Msg As String, Title As String, ex As Exception)

        Dim log = LogManager.GetLogger(src)
        log.Warn(Msg, ex)
        RaiseEvent Log(LogLevel.Warning, LogAction.Show, src, Msg, Title, ex)
        MsgBox(Msg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title)

    End Sub

    ''' <summary>
    ''' LogInfo and LogWarn take no exception and always raise the event with Nothing.
    ''' </summary>
    Public Shared Sub LogInfo(src As Type, Msg As String)

        Dim log = LogManager.GetLogger(src)
        log.Info(Msg)
        RaiseEvent Log(LogLevel.Info, LogAction.Log, src, Msg, String.Empty, Nothing)

    End Sub

    Public Shared Sub ShowInfo(src As Type, Msg As String)

        ShowInfo(src, Msg, "Information...")

    End Sub

    Public Shared Sub ShowInfo(src As Type, Msg As String, Title As String)

        Dim log = LogManager.GetLogger(src)
        log.Info(Msg)
        RaiseEvent Log(LogLevel.Info, LogAction.Show, src, Msg, Title, Nothing)
        MsgBox(Msg, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Title)

    End Sub

    Public Shared Sub LogDebug(src As Type, Msg As String)

        LogDebug(src, Msg, Nothing)

    End Sub

    ''' <summary>
    ''' Same null handling as LogError, one level lower.
    ''' </summary>
    Public Shared Sub LogDebug(src As Type, Msg As String, ex As Exception)

        Dim log = LogManager.GetLogger(src)
        If (Not ex Is Nothing) Then
            log.Debug(Msg, ex)
        Else
            log.Debug(Msg)
        End If
        RaiseEvent Log(LogLevel.Debug, LogAction.Log, src, Msg, String.Empty, ex)

    End Sub


End Class
