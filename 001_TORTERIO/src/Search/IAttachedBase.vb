Namespace Search
''' <summary>
''' Stellt eine generelle Schnittstelle zum Verknüpffen/Verbinden eines Suchergebnisses mit GUI Elementen, auch hierarchisch, bereit
''' </summary>
Public Interface IAttachedBase

    ''' <summary>
    ''' gets or sets the command to run if item is selected or invoked
    ''' </summary>
    Property ElementCommand As Object


End Interface
End Namespace
