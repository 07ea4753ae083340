Module FSD_Menu_Module

    ''' <summary>
    ''' Kept in step with the saved Desktop_Active value by the form.
    ''' </summary>
    Public ActiveProcess As Boolean
    Public FSD_Display As Boolean

Public Sub Main()
    FSD_Display = False
    Application.Run(New FSIDesktopMenu)
End Sub

End Module
