''' <summary>
''' A tray program that watches an input folder and opens each file that arrives there. On load it
''' quits if another MelveLor process is running, deletes aged files from the Files and PDF
''' subfolders, looks for Excel and Acrobat Reader, and starts a timer. Each tick rereads the
''' interval and the Desktop_Active flag from the Dorvitia Stream settings. While active, a tick
''' moves at most one waiting xml, csv, html and PDF file into Files and opens each one. The tray
''' menu and the setup form share FSD_Display, so only one setup window is open at a time.
''' </summary>
Public Class FSIDesktop

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Set on load from the saved ExcelPath, or by FindFiles when its search finds Excel. The timer
    ''' tick reads the setting instead of this field.
    ''' </summary>
    Private ExcelPath As String
    Private AdobePath As String

    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(New FSIDesktop)
    End Sub

    ''' <summary>
    ''' Each step has its own Try with an empty Catch, so a failure in one cleanup pass or one
    ''' search does not stop the others or the timer setup.
    ''' </summary>
    Private Sub FSIDesktop_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim ExcelName As String
        Dim AdobeName As String
        Dim ProgramFiles As String
        Dim ipaths As String
        Dim Interval As String
        Dim SavedPath As String
        Dim SearchDrive As String
        Dim SearchResult As String
        Dim cxFile As String
        Dim Proc As System.Diagnostics.Process
        Dim intProcess As Integer


        Try

            ' The count skips names containing MelveLor Menu and includes this process. A count
            ' above one means another copy is already running, so this one removes its tray icon
            ' and ends while the other keeps running.
            Dim aProcs() As System.Diagnostics.Process = System.Diagnostics.Process.GetProcesses

            intProcess = 0
            For Each Proc In aProcs
                If InStr(Proc.ProcessName, "MelveLor") > 0 And InStr(Proc.ProcessName, "MelveLor Menu") = 0 Then
                    intProcess += 1
                End If
            Next
            If intProcess > 1 Then
                NotifyIcon1.Dispose()
                End
            End If


        Catch ex As Exception
        End Try
        AddHandler MyTimer.Tick, New System.EventHandler(AddressOf TimerEventProcessor)
        Try
            ' The first tick comes 5 seconds after load, and each tick then replaces the interval
            ' with the saved one.
            MyTimer.Interval = 5000
            MyTimer.Start() ' Start the timer.
            ' If Desktop_Active is neither yes nor no, load leaves this True, but the tick treats
            ' any value other than yes as inactive.
            ActiveProcess = True
            Dim strDesktopActive As String
            strDesktopActive = GetSetting("Dorvitia Stream", "Setup", "Desktop_Active", "")
            If strDesktopActive = "yes" Then ActiveProcess = True
            If strDesktopActive = "no" Then ActiveProcess = False
        Catch ex As Exception
        End Try


        ipaths = GetSetting("Dorvitia Stream", "Setup", "Desktop_input_path", "")
        Interval = GetSetting("Dorvitia Stream", "Setup", "Interval_Desktop", "")

        Try
            ' A file is deleted once DateDiff counts 7 or more days since its last write. A file
            ' written 7 days ago gives 7 and goes, while one written 6 days ago gives 6 and stays.
            ' Dir() continues this pass's pattern between the Kill calls.
            cxFile = Dir(ipaths + "\Files\*.html")
            Do While cxFile <> "" ' Start the loop.
                ' Use VB's Dir function to return the next file.
                Dim di As New IO.FileInfo(ipaths + "\Files\" + cxFile)
                If DateDiff(DateInterval.Day, di.LastWriteTime, Now) >= 7 Then
                    Kill(ipaths + "\Files\" + cxFile)
                End If
                cxFile = Dir()
            Loop
        Catch ex As Exception
        End Try

        Try
            cxFile = Dir(ipaths + "\Files\*.csv")
            Do While cxFile <> "" ' Start the loop.
                ' Use VB's Dir function to return the next file.
                Dim di As New IO.FileInfo(ipaths + "\Files\" + cxFile)
                If DateDiff(DateInterval.Day, di.LastWriteTime, Now) >= 7 Then
                    Kill(ipaths + "\Files\" + cxFile)
                End If
                cxFile = Dir()
            Loop
        Catch ex As Exception
        End Try

        Try
            cxFile = Dir(ipaths + "\Files\*.xml")
            Do While cxFile <> "" ' Start the loop.
                ' Use VB's Dir function to return the next file.
                Dim di As New IO.FileInfo(ipaths + "\Files\" + cxFile)
                If DateDiff(DateInterval.Day, di.LastWriteTime, Now) >= 7 Then
                    Kill(ipaths + "\Files\" + cxFile)
                End If
                cxFile = Dir()
            Loop
        Catch ex As Exception
        End Try

        Try
            ' In PDF, only xml files are deleted, and after 2 days instead of 7. The pdf files
            ' there are left alone.
            cxFile = Dir(ipaths + "\PDF\*.xml")
            Do While cxFile <> "" ' Start the loop.
                ' Use VB's Dir function to return the next file.
                Dim di As New IO.FileInfo(ipaths + "\PDF\" + cxFile)
                If DateDiff(DateInterval.Day, di.LastWriteTime, Now) >= 2 Then
                    Kill(ipaths + "\PDF\" + cxFile)
                End If
                cxFile = Dir()
            Loop
        Catch ex As Exception
        End Try

        Try
            cxFile = Dir(ipaths + "\Files\*.pdf")
            Do While cxFile <> "" ' Start the loop.
                ' Use VB's Dir function to return the next file.
                Dim di As New IO.FileInfo(ipaths + "\Files\" + cxFile)
                If DateDiff(DateInterval.Day, di.LastWriteTime, Now) >= 7 Then
                    Kill(ipaths + "\Files\" + cxFile)
                End If
                cxFile = Dir()
            Loop
        Catch ex As Exception
        End Try

        Try

            ' The saved path is used only when Dir finds a file there named exactly EXCEL.EXE.
            ' Otherwise the Microsoft Office folder is searched, and FindFiles saves what it
            ' finds. SearchDrive is the first two characters, such as C: from C:\Program Files,
            ' and appears only in the search's returned text.
            SavedPath = GetSetting("Dorvitia Stream", "Setup", "ExcelPath", "")
            ExcelName = Dir(SavedPath)
            ProgramFiles = System.Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
            SearchDrive = Mid(ProgramFiles, 1, 2)

            If ExcelName = "EXCEL.EXE" Then
                ExcelPath = SavedPath
            Else
                SearchResult = FindFiles(SearchDrive, ProgramFiles + "\Microsoft Office\")
            End If

        Catch ex As Exception
        End Try

        Try

            SavedPath = GetSetting("Dorvitia Stream", "Setup", "AdobePath", "")
            AdobeName = Dir(SavedPath)
            ProgramFiles = System.Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
            SearchDrive = Mid(ProgramFiles, 1, 2)

            If AdobeName = "AcroRd32.exe" Then
                AdobePath = SavedPath
            Else
                SearchResult = FindAdobe(SearchDrive, ProgramFiles + "\Adobe\")
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Lists the whole folder first and recurses only afterwards, because Dir keeps a single search
    ''' state and a nested call would end this folder's listing. Returns nested text such as
    ''' (Office16|EXCEL.EXE), or Nothing after an exception.
    ''' </summary>
    Function FindFiles(ByVal sSearchDir As String, ByVal Path As String) As String

        Dim DirList() As String
        Dim I As Integer
        Dim CurrItm As String
        Dim DirCount As Integer
        Dim tFileList As String
        Dim FoundAt As Integer

        Try

            If Microsoft.VisualBasic.Right(Path, 1) <> "\" Then Path = Path & "\"

            CurrItm = Dir(Path & "*.*", FileAttribute.Directory)

            Do While Len(CurrItm)

                If CurrItm <> ("..") And CurrItm <> (".") Then

                    'Use bitwise comparison to make sure FileAttribute.Directory is really an attribute and not part of the file name.
                    If GetAttr(Path & CurrItm) And FileAttribute.Directory Then

                        ReDim Preserve DirList(DirCount)
                        DirList(DirCount) = CurrItm
                        DirCount = DirCount + 1

                    Else '!!!!!!!!!! FILENAMES

                        ' tFileList starts as Nothing, which joins as empty text, so the list
                        ' begins with a comma that Mid strips at the end.
                        tFileList = tFileList & "," & CurrItm     'comma delimited

                    End If

                End If

                CurrItm = Dir()

            Loop

            'recursive call to FindFiles for subdirectories
            For I = 0 To DirCount - 1
                tFileList = tFileList & "," & FindFiles(DirList(I), Path & DirList(I) & "\")
                ' Traced from Microsoft Office\: the call for root recurses into Office16, whose
                ' list contains EXCEL.EXE. Back in root, root\Office16\EXCEL.EXE exists, so
                ' ExcelPath is set and saved. At the top level, root\EXCEL.EXE does not exist, so
                ' the deeper value is kept and saved again. Exit For skips the remaining
                ' subfolders.
                FoundAt = InStr(1, tFileList, "EXCEL.EXE")
                If FoundAt > 0 Then
                    If Dir(Path & DirList(I) & "\EXCEL.EXE") <> "" Then ExcelPath = Path & DirList(I) & "\EXCEL.EXE"
                    SaveSetting("Dorvitia Stream", "Setup", "ExcelPath", Trim(ExcelPath))
                    Exit For
                End If
            Next
            FindFiles = "(" & sSearchDir & "|" & Mid(tFileList, 2) & ")" 'should strip leading comma

            DirList = Nothing

        Catch ex As Exception


        End Try

    End Function
    ''' <summary>
    ''' Lists its own folder the way FindFiles does, but gathers each subfolder's tree through
    ''' FindFiles, which applies its EXCEL.EXE check inside that tree too.
    ''' </summary>
    Function FindAdobe(ByVal sSearchDir As String, ByVal Path As String) As String

        Dim DirList() As String
        Dim I As Integer
        Dim CurrItm As String
        Dim DirCount As Integer
        Dim tFileList As String
        Dim FoundAt As Integer

        Try

            If Microsoft.VisualBasic.Right(Path, 1) <> "\" Then Path = Path & "\"

            CurrItm = Dir(Path & "*.*", FileAttribute.Directory)

            Do While Len(CurrItm)

                If CurrItm <> ("..") And CurrItm <> (".") Then

                    'Use bitwise comparison to make sure FileAttribute.Directory is really an attribute and not part of the file name.
                    If GetAttr(Path & CurrItm) And FileAttribute.Directory Then

                        ReDim Preserve DirList(DirCount)
                        DirList(DirCount) = CurrItm
                        DirCount = DirCount + 1

                    Else '!!!!!!!!!! FILENAMES

                        tFileList = tFileList & "," & CurrItm     'comma delimited

                    End If

                End If

                CurrItm = Dir()

            Loop

            'recursive call to FindFiles for subdirectories
            For I = 0 To DirCount - 1
                tFileList = tFileList & "," & FindFiles(DirList(I), Path & DirList(I) & "\")
                ' If AcroRd32.exe appears anywhere under a subfolder, the path is built without
                ' checking that it exists. For subfolder Acrobat DC under Adobe\, it becomes
                ' Adobe\Acrobat DC\Reader\AcroRd32.exe.
                FoundAt = InStr(1, tFileList, "AcroRd32.exe")
                If FoundAt > 0 Then
                    AdobePath = Path & DirList(I) & "\Reader\AcroRd32.exe"
                    SaveSetting("Dorvitia Stream", "Setup", "AdobePath", Trim(AdobePath))
                    Exit For
                End If
            Next
            FindAdobe = "(" & sSearchDir & "|" & Mid(tFileList, 2) & ")" 'should strip leading comma

            DirList = Nothing

        Catch ex As Exception


        End Try

    End Function

    ''' <summary>
    ''' The whole tick shares one Try. An exception at any step, such as CInt on a non-numeric
    ''' interval or a failed copy, skips the rest of the tick until the next one.
    ''' </summary>
    Sub TimerEventProcessor(ByVal myObject As Object, ByVal myEventArgs As EventArgs)


        Dim RandomNumber As Integer
        Dim SavedAdobePath As String
        Dim AdobeName As String
        Dim SavedExcelPath As String
        Dim ExcelName As String
        Dim Interval As String
        Dim FoundFile As String
        Dim InputFilePath As String
        Dim DestFileName As String
        Dim SourceFileName As String


        Try

            Interval = GetSetting("Dorvitia Stream", "Setup", "Interval_Desktop", "")
            ' With no saved interval the tick uses 10 seconds, and a saved 3 gives 3000 ms. The
            ' interval is applied before the active check, so it changes even while inactive.
            If Interval = "" Then
                Interval = "10"
            End If
            MyTimer.Interval = CInt(Interval) * 1000

            ActiveProcess = False
            Dim strDesktopActive As String
            strDesktopActive = GetSetting("Dorvitia Stream", "Setup", "Desktop_Active", "")
            If strDesktopActive = "yes" Then ActiveProcess = True
            If strDesktopActive = "no" Then ActiveProcess = False

            If ActiveProcess = True Then

                SavedExcelPath = GetSetting("Dorvitia Stream", "Setup", "ExcelPath", "")
                InputFilePath = GetSetting("Dorvitia Stream", "Setup", "Desktop_input_path", "")
                SavedAdobePath = GetSetting("Dorvitia Stream", "Setup", "AdobePath", "")

                ' Dir returns a name only when the saved program file exists, and that name gates
                ' the csv and PDF steps.
                ExcelName = Dir(SavedExcelPath)

                AdobeName = Dir(SavedAdobePath)

                ' Rnd is in [0,1), so the last factor lies in [1,2), and the largest result,
                ' 1000*60*60*2 = 7,200,000, fits in an Integer. For example, 499 ms, minute 9,
                ' second 29 and Rnd 0.5 give 500*10*30*1.5 = 225000. The same number serves every
                ' kind in a tick, and the Web, CSV and PDF prefixes tell the files apart.
                RandomNumber = CInt(Int((Now.Millisecond + 1) * (Now.Minute + 1) * (Now.Second + 1) * (Rnd() + 1)))

                ' Each kind takes only the one file Dir returns, and its name must be longer than
                ' 5 characters. The copy comes before Kill, so the source is removed only after
                ' the copy succeeds.
                FoundFile = Dir(InputFilePath + "\*.xml")
                If Len(FoundFile) > 5 Then
                    SourceFileName = InputFilePath + "\" + FoundFile
                    DestFileName = InputFilePath + "\Files\Web" + CStr(RandomNumber) + FoundFile
                    FileCopy(SourceFileName, DestFileName)
                    Kill(SourceFileName)
                    Shell("explorer.exe " & """" & DestFileName & """", AppWinStyle.MaximizedFocus)

                End If

                FoundFile = Dir(InputFilePath + "\*.csv")
                If Len(FoundFile) > 5 And ExcelName = "EXCEL.EXE" Then
                    SourceFileName = InputFilePath + "\" + FoundFile
                    DestFileName = InputFilePath + "\Files\CSV" + CStr(RandomNumber) + "_" + FoundFile
                    FileCopy(SourceFileName, DestFileName)
                    Kill(SourceFileName)
                    Dim QuotedProgram As String
                    Dim QuotedFile As String
                    QuotedProgram = """" & IO.Path.GetFullPath(SavedExcelPath) & """"
                    QuotedFile = """" & DestFileName & """"
                    Shell(QuotedProgram & " " & QuotedFile, AppWinStyle.MaximizedFocus)
                End If

                FoundFile = Dir(InputFilePath + "\*.html")
                If Len(FoundFile) > 5 Then
                    SourceFileName = InputFilePath + "\" + FoundFile
                    DestFileName = InputFilePath + "\Files\" + FoundFile
                    FileCopy(SourceFileName, DestFileName)
                    Kill(SourceFileName)
                    Shell("explorer.exe " & """" & DestFileName & """", AppWinStyle.MaximizedFocus)
                End If

                ' PDFs are taken from the PDF subfolder and wait there until a saved Reader path
                ' exists.
                FoundFile = Dir(InputFilePath + "\PDF\*.pdf")
                If Len(FoundFile) > 5 And AdobeName = "AcroRd32.exe" Then
                    SourceFileName = InputFilePath + "\PDF\" + FoundFile
                    DestFileName = InputFilePath + "\Files\PDF" + CStr(RandomNumber) + "_" + FoundFile
                    FileCopy(SourceFileName, DestFileName)
                    Kill(SourceFileName)
                    Dim QuotedProgram As String
                    Dim QuotedFile As String
                    QuotedProgram = """" & IO.Path.GetFullPath(SavedAdobePath) & """"
                    QuotedFile = """" & DestFileName & """"
                    Shell(QuotedProgram & " " & QuotedFile, AppWinStyle.MaximizedFocus)
                End If

            End If

        Catch ex As Exception


        End Try


    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Try
            ' FSD_Display stays set while a setup window is open, so further clicks do nothing
            ' until it is cleared.
            If FSD_Display = False Then
                Dim NewSetup As New FSD_Setup
                NewSetup.Show()
                FSD_Display = True
            End If
        Catch ex As Exception

        End Try
    End Sub


    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles MenuItem2.Click
        ' Disposing the icon first removes it from the notification area before the program exits.
        NotifyIcon1.Dispose()
        Application.Exit()
    End Sub

End Class
