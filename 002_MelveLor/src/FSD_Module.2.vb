Module FSD_Module
    Declare Function SetActiveWindow Lib "user32" (ByVal hWnd As Int32) As Int32

    Public DesktopActive As Boolean = False
    Public WebPageActive As Boolean = False
    Public PDFActive As Boolean = False
    Public CSVActive As Boolean = False
    Public ActiveProcess As Boolean = False
    Public CurrentPath As String
    Public FSD_Display As Boolean
End Module
