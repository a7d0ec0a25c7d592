''' <summary>
''' Creation and change stamps (user, date-time, computer, comment), all held as strings, with
''' methods to set them and to suspend or resume change stamping.
''' </summary>
Public Interface IObjectSyncInfo
    Property AEUser As String
    Property AEDateTime As String
    Property AEComputer As String
    Property CreateUser As String
    Property CreateDateTime As String
    Property CreateComputer As String
    Property AEComment As String


    Sub SetCreateInfo()
    Sub SetAEInfo()
    Sub SetAEComment(Comment As String)
    Sub SuspendAE()
    Sub ResumeAE()
End Interface
