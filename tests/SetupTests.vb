''' <summary>
''' S1-S4 on SelreZo's FSIDesktopMenu, and the same jobs on MelveLor's FSD_Setup (M3), which share
''' the saved settings and differ only in the name the labels give.
''' </summary>
Public Class SetupTests
    Implements IDisposable

    ''' <summary>
    ''' The one form Open created, disposed after each test.
    ''' </summary>
    Private window As Form

    Public Sub New()
        ' Clearing first means each test begins with nothing saved.
        ClearSettings()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If window IsNot Nothing Then window.Dispose()
    End Sub

    Private Function Open(program As String) As Form
        ' Both forms use the same control names, so one test body drives either program.
        If program = "SelreZo" Then window = New SelreZo.FSIDesktopMenu Else window = New MelveLor.FSD_Setup
        window.Show()
        Return window
    End Function

    Private Function Click(button As String) As List(Of String)
        ' Returns the texts of the message boxes answered during the click, in the order they
        ' appeared.
        Return Answering(Sub() CType(window.Controls(button), Button).PerformClick())
    End Function

    Private Shared Function Status(program As String, active As Boolean) As String
        ' Only the label's prefix differs. For example, MelveLor and False give "MelveLor process
        ' is NOT active".
        Return If(program = "SelreZo", "Dorvitia Stream Desktop", "MelveLor") & If(active, " process is active", " process is NOT active")
    End Function

    <Fact>
    Public Sub SelreZoStartShowsTheSavedSettings()
        Dim input = MakeFolder()
        Save("Desktop_input_path", input)
        Save("Interval_Desktop", "12")
        Save("Desktop_Active", "yes")
        Dim shown As New List(Of String)
        ' Runs the program through its entry point, reads the first form on the first timer tick,
        ' then closes it so the loop ends.
        Dim ended = Start(GetType(SelreZo.FSIDesktopMenu).Assembly,
                          Sub(form)
                              shown.AddRange({form.Text, Text(form, "FSDesktopInput"), Text(form, "txtSeconds"), Text(form, "lblActive")})
                              form.Close()
                          End Sub)
        Assert.True(ended)
        Assert.Equal({"SelreZo", input, "12", Status("SelreZo", True)}, shown)
    End Sub

    <Theory, InlineData("SelreZo"), InlineData("MelveLor")>
    Public Sub LoadWithNothingSavedShowsTheDefaults(program As String)
        ' Only lowercase yes counts as active, so "Yes" still shows NOT active.
        Save("Desktop_Active", "Yes")
        Open(program)
        Assert.Equal("", Text(window, "FSDesktopInput"))
        Assert.Equal("5", Text(window, "txtSeconds"))
        Assert.Equal(Status(program, False), Text(window, "lblActive"))
    End Sub

    <Theory, InlineData("SelreZo"), InlineData("MelveLor")>
    Public Sub SaveStoresThePathAndTheInterval(program As String)
        Dim input = MakeFolder()
        Open(program)
        window.Controls("FSDesktopInput").Text = input
        window.Controls("txtSeconds").Text = "7"
        Assert.Equal({"The path has been saved"}, Click("cmdSave"))
        Assert.Equal(input, Setting("Desktop_input_path"))
        Assert.Equal("7", Setting("Interval_Desktop"))
    End Sub

    <Theory, InlineData("SelreZo"), InlineData("MelveLor")>
    Public Sub SaveRefusesABlankOrMissingFolder(program As String)
        Open(program)
        ' Both a blank folder and a missing folder are rejected through the label without any
        ' message box, and nothing is saved.
        For Each typed In {"  ", MakeFolder() & "/missing"}
            window.Controls("FSDesktopInput").Text = typed
            Assert.Empty(Click("cmdSave"))
            Assert.Equal("The Input Folder is not found", Text(window, "lblInputFound"))
        Next
        Assert.Equal("", Setting("Desktop_input_path"))
        Assert.Equal("", Setting("Interval_Desktop"))
    End Sub

    <Theory, InlineData("SelreZo"), InlineData("MelveLor")>
    Public Sub SaveNeedsAFilesSubfolder(program As String)
        Open(program)
        window.Controls("FSDesktopInput").Text = MakeFolder(files:=False)
        ' The expected text includes its trailing space.
        Assert.Equal({"Input Folder must contain a sub-folder called Files "}, Click("cmdSave"))
        Assert.Equal("", Setting("Desktop_input_path"))
        Assert.Equal("", Setting("Interval_Desktop"))
    End Sub

    <Theory, InlineData("SelreZo"), InlineData("MelveLor")>
    Public Sub SaveKeepsTheOldIntervalWhenTheNewOneIsNotNumeric(program As String)
        Dim input = MakeFolder()
        Save("Interval_Desktop", "9")
        Open(program)
        window.Controls("FSDesktopInput").Text = input
        window.Controls("txtSeconds").Text = "abc"
        ' The path is saved before the interval is checked, so the path is stored while the old 9
        ' remains.
        Assert.Equal({"The path has been saved", "Please input a numeric value for Interval"}, Click("cmdSave"))
        Assert.Equal(input, Setting("Desktop_input_path"))
        Assert.Equal("9", Setting("Interval_Desktop"))
    End Sub

    <Theory, InlineData("SelreZo"), InlineData("MelveLor")>
    Public Sub ActivateNeedsTheFolderThenSavesYes(program As String)
        Open(program)
        window.Controls("FSDesktopInput").Text = MakeFolder() & "/missing"
        Click("cmdActivate")
        Assert.Equal("The Input Folder is not found", Text(window, "lblInputFound"))
        Assert.Equal("", Setting("Desktop_Active"))

        ' Activation needs the folder to exist but not its Files subfolder.
        window.Controls("FSDesktopInput").Text = MakeFolder(files:=False)
        Click("cmdActivate")
        Assert.Equal("yes", Setting("Desktop_Active"))
        Assert.Equal(Status(program, True), Text(window, "lblActive"))
    End Sub

    <Theory, InlineData("SelreZo"), InlineData("MelveLor")>
    Public Sub DeactivateSavesNo(program As String)
        Save("Desktop_Active", "yes")
        Open(program)
        ' Deactivation saves no without any check.
        Click("cmdDeactivate")
        Assert.Equal("no", Setting("Desktop_Active"))
        Assert.Equal(Status(program, False), Text(window, "lblActive"))
    End Sub

End Class
