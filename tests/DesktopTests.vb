' Tests for the FSIDesktop tray form. Each test starts with cleared settings and a new input
' folder holding Files and PDF, saved as Desktop_input_path. Showing the form runs the load
' cleanup, while the searches and the timer handler are called directly and menu items are clicked
' through reflection. The single-copy check runs in child processes. Dispose releases the tray
' icon explicitly before the form.
Imports System.IO

''' <summary>MelveLor's tray program FSIDesktop: M1 start, M2 timer, M3 View, M4 Exit.</summary>
Public Class DesktopTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new class instance for each test, so every test gets its own form and input
    ''' folder.
    ''' </summary>
    Private ReadOnly desk As New MelveLor.FSIDesktop
    Private ReadOnly input As String = MakeFolder()

    Public Sub New()
        ClearSettings()
        Save("Desktop_input_path", input)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Mono's NotifyIcon does not join the form's components, so the form's Dispose leaves it.
        CType(Member(desk, "NotifyIcon1"), NotifyIcon).Dispose()
        desk.Dispose()
    End Sub

    ''' <summary>
    ''' Backdating the write time lets the load's day thresholds be reached. For example, daysOld 7
    ''' gives a DateDiff of 7, so the file is deleted.
    ''' </summary>
    Private Function Made(name As String, Optional daysOld As Integer = 0) As String
        Dim path = input & "/" & name
        File.WriteAllText(path, "first line of " & name & vbLf)
        File.SetLastWriteTime(path, Now.AddDays(-daysOld))
        Return path
    End Function

    ''' <summary>
    ''' Ordinal order puts uppercase before lowercase, so the files sort as CSV..., PDF..., Web...,
    ''' page.html, and the assertions can index them.
    ''' </summary>
    Private Function Moved() As String()
        Return Directory.GetFiles(input & "/Files").Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal).ToArray()
    End Function

    ''' <summary>
    ''' A made Program Files tree holding the Excel and Acrobat Reader stand-ins, named as the program
    ''' names paths under a Program Files folder that Mono gives as "": rooted, with backslashes.
    ''' </summary>
    Private Function ProgramFiles() As String
        Dim root = MakeFolder(files:=False)
        Directory.CreateDirectory(root & "/Microsoft Office/root/Office16")
        Directory.CreateDirectory(root & "/Adobe/Acrobat DC/Reader")
        File.Copy(Stubs() & "/EXCEL.EXE", root & "/Microsoft Office/root/Office16/EXCEL.EXE")
        File.Copy(Stubs() & "/AcroRd32.exe", root & "/Adobe/Acrobat DC/Reader/AcroRd32.exe")
        ' Backslashes match how the form joins paths and the values the assertions expect.
        Return root.Replace("/", "\")
    End Function

    <Fact>
    Public Sub StartDeletesOldFiles()
        ' The pairs straddle each threshold: html at 6 days is kept and at 7 is gone, and PDF xml
        ' at 1 day is kept and at 2 is gone. PDF\old.pdf stays at 30 days because load deletes
        ' only xml files in PDF.
        Dim kept = {Made("Files/new.html", 6), Made("Files/new.csv"), Made("Files/new.xml"), Made("Files/new.pdf"), Made("PDF/new.xml", 1), Made("PDF/old.pdf", 30)}
        Dim gone = {Made("Files/old.html", 7), Made("Files/old.csv", 8), Made("Files/old.xml", 8), Made("Files/old.pdf", 8), Made("PDF/old.xml", 2)}
        desk.Show()
        Assert.All(kept, Sub(f) Assert.True(File.Exists(f), f))
        Assert.All(gone, Sub(f) Assert.False(File.Exists(f), f))
    End Sub

    <Fact>
    Public Sub StartFindsExcelAndAcrobatReader()
        Dim root = ProgramFiles()
        ' The first argument only shapes the returned text. The found paths are read back from the
        ' settings.
        desk.FindFiles("", root & "\Microsoft Office\")
        desk.FindAdobe("", root & "\Adobe\")
        Assert.Equal(root & "\Microsoft Office\root\Office16\EXCEL.EXE", Setting("ExcelPath"))
        Assert.Equal(root & "\Adobe\Acrobat DC\Reader\AcroRd32.exe", Setting("AdobePath"))
    End Sub

    <Fact>
    Public Sub ASecondCopyEndsAtOnceAndTheFirstRuns()
        ' Copying the runtime under the name MelveLor gives the children that process name, which
        ' the load's instance count matches.
        Dim runtime = Path.Combine(MakeFolder(files:=False), "MelveLor")
        File.Copy(Process.GetCurrentProcess().MainModule.FileName, runtime)
        Dim info As New ProcessStartInfo(runtime, """" & Path.Combine(Built(), "MelveLor.exe") & """") With {.UseShellExecute = False}
        info.EnvironmentVariables("HOME") = MakeFolder(files:=False)
        Using first = Process.Start(info)
            Try
                ' The wait lets the first copy finish loading before the second one counts
                ' processes.
                Threading.Thread.Sleep(4000)
                Using second = Process.Start(info)
                    Assert.True(second.WaitForExit(30000))
                    Assert.Equal(0, second.ExitCode)
                End Using
                Assert.False(first.HasExited)
            Finally
                If Not first.HasExited Then first.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub TimerMovesAndOpensEachKindWhileActive()
        Dim root = ProgramFiles()
        Environment.SetEnvironmentVariable("PATH", Stubs() & ":" & Environment.GetEnvironmentVariable("PATH"))
        Save("ExcelPath", root & "\Microsoft Office\root\Office16\EXCEL.EXE")
        Save("AdobePath", root & "\Adobe\Acrobat DC\Reader\AcroRd32.exe")
        Save("Desktop_Active", "yes")
        Dim arriving = {Made("report.xml"), Made("data.csv"), Made("page.html"), Made("PDF/doc.pdf")}
        ' The handler ignores both arguments, so Nothing is passed.
        desk.TimerEventProcessor(Nothing, Nothing)
        Assert.All(arriving, Sub(f) Assert.False(File.Exists(f), f))
        Dim names = Moved()
        Assert.Equal(4, names.Length)
        Assert.Matches("^CSV\d+_data\.csv$", names(0))
        Assert.Matches("^PDF\d+_doc\.pdf$", names(1))
        Assert.Matches("^Web\d+report\.xml$", names(2))
        Assert.Equal("page.html", names(3))
        ' No Interval_Desktop is saved, so the tick falls back to 10 seconds.
        Assert.Equal(10000, CType(Member(desk, "MyTimer"), Timer).Interval)
    End Sub

    <Fact>
    Public Sub TimerLeavesCsvAndPdfWithoutTheirPrograms()
        Environment.SetEnvironmentVariable("PATH", Stubs() & ":" & Environment.GetEnvironmentVariable("PATH"))
        ' This path has no file, so Dir returns nothing and the csv stays. AdobePath is never
        ' saved, so the pdf stays too, and only the xml moves.
        Save("ExcelPath", input & "\Files\missing\EXCEL.EXE")
        Save("Desktop_Active", "yes")
        Dim waiting = {Made("data.csv"), Made("PDF/doc.pdf")}
        Made("report.xml")
        desk.TimerEventProcessor(Nothing, Nothing)
        Assert.All(waiting, Sub(f) Assert.True(File.Exists(f), f))
        Assert.Single(Moved())
    End Sub

    <Fact>
    Public Sub TimerMovesNothingWhileNotActive()
        Save("Desktop_Active", "no")
        Save("Interval_Desktop", "3")
        Dim arriving = {Made("report.xml"), Made("page.html")}
        desk.TimerEventProcessor(Nothing, Nothing)
        Assert.All(arriving, Sub(f) Assert.True(File.Exists(f), f))
        Assert.Empty(Moved())
        ' The interval is applied even while inactive: 3 seconds gives 3000 ms.
        Assert.Equal(3000, CType(Member(desk, "MyTimer"), Timer).Interval)
    End Sub

    <Fact>
    Public Sub ViewOpensOneSetupWindowAtATime()
        Dim view = CType(Member(desk, "MenuItem1"), MenuItem)
        view.PerformClick()
        ' The second click finds FSD_Display set and opens nothing.
        view.PerformClick()
        Dim setups = Application.OpenForms.OfType(Of MelveLor.FSD_Setup)().ToList()
        Assert.Single(setups)
        setups(0).Close()
        ' Closing the setup window clears the flag, so this click opens a new window.
        view.PerformClick()
        Dim again = Application.OpenForms.OfType(Of MelveLor.FSD_Setup)().ToList()
        Assert.Single(again)
        Assert.NotSame(setups(0), again(0))
        again(0).Close()
    End Sub

    <Fact>
    Public Sub ExitEndsTheProgram()
        Dim ended = Start(GetType(MelveLor.FSIDesktop).Assembly,
                          Sub(form) CType(Member(form, "MenuItem2"), MenuItem).PerformClick())
        Assert.True(ended)
    End Sub

End Class
