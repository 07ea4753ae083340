Module FSD_Module
    Declare Function SetActiveWindow Lib "user32" (ByVal hWnd As Int32) As Int32

    Public DesktopActive As Boolean = False
    Public WebPageActive As Boolean = False
    Public PDFActive As Boolean = False
    Public CSVActive As Boolean = False
    Public ActiveProcess As Boolean
    Public FSD_Display As Boolean
    Public CurrentPath As String
    Sub Main()
        ' FSD_Display starts cleared; the setup form clears it again when closing.
        FSD_Display = False
    End Sub
End Module
