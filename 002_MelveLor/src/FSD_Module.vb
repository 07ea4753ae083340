Module FSD_Module
    Public ActiveProcess As Boolean
    Public FSD_Display As Boolean
    Sub Main()
        ' FSD_Display starts cleared; the setup form clears it again when closing.
        FSD_Display = False
    End Sub
End Module
