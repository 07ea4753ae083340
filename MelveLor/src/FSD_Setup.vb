Imports System.IO
Imports System.ComponentModel

''' <summary>
''' Reads the stored path, interval and active flag when the form loads. It checks the input folder
''' before saving or activating. Each choice is written back under the same Setup section with
''' SaveSetting.
''' </summary>
Public Class FSD_Setup
    Inherits System.Windows.Forms.Form

    Private ExcelPath As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub FSD_Setup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim Desktop_Active As String
        Dim Desktop_input_path As String
        Dim Interval_Desktop As String

        ' ActiveProcess is the module-wide flag, so it is reset before the registry value decides
        ' its state.
        ActiveProcess = False

        Desktop_Active = GetSetting("Dorvitia Stream", "Setup", "Desktop_Active", "")
        ' Any value other than the exact lowercase "yes" counts as inactive, including a missing
        ' key, which returns the empty default.
        If Desktop_Active = "yes" Then   'process is already active
            ActiveProcess = True
            lblActive.Text = "MelveLor process is active"
        Else
            ActiveProcess = False
            lblActive.Text = "MelveLor process is NOT active"
        End If

        Desktop_input_path = GetSetting("Dorvitia Stream", "Setup", "Desktop_input_path", "")
        Interval_Desktop = GetSetting("Dorvitia Stream", "Setup", "Interval_Desktop", "")

        Me.FSDesktopInput.Text = Desktop_input_path
        ' An empty stored interval keeps the designer default of 5 in the box, while an empty
        ' stored path empties the path box.
        If Interval_Desktop <> "" Then
            Me.txtSeconds.Text = Interval_Desktop
        End If

    End Sub

    ''' <summary>
    ''' The checks run in order: the folder exists, then its Files subfolder exists, then the
    ''' interval is numeric. The path is saved and confirmed before the interval check, so a
    ''' non-numeric interval still leaves the new path stored.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Try
            Dim setupPassed As Boolean = False
            Dim dir As DirectoryInfo

            ' Trim rejects whitespace-only input, but the untrimmed text is what gets saved.
            If Len(Trim(Me.FSDesktopInput.Text)) > 0 Then
                dir = New DirectoryInfo(Trim(Me.FSDesktopInput.Text))
                If dir.Exists = False Then
                    Me.lblInputFound.Text = "The Input Folder is not found"
                    Exit Sub
                Else
                    setupPassed = True
                    Me.lblInputFound.Text = ""
                End If
            Else
                Me.lblInputFound.Text = "The Input Folder is not found"
                Exit Sub
            End If

            Dim dirFiles As DirectoryInfo
            ' For example, an input of C:\In is checked as C:\In\Files.
            dirFiles = New DirectoryInfo(Trim(Me.FSDesktopInput.Text) & "\Files")
            If dirFiles.Exists = False Then
                MsgBox("Input Folder must contain a sub-folder called Files ")

                Exit Sub

            Else
                setupPassed = True
            End If


            If setupPassed = True Then 'setup for import is complete, save the path 
                SaveSetting("Dorvitia Stream", "Setup", "Desktop_input_path", Me.FSDesktopInput.Text)

                MsgBox("The path has been saved")
            End If

            ' IsNumeric also accepts values such as "2.5" or "-3", and these are stored as typed.
            If IsNumeric(Me.txtSeconds.Text) = False Then
                MsgBox("Please input a numeric value for Interval")
                Exit Sub
            End If
            SaveSetting("Dorvitia Stream", "Setup", "Interval_Desktop", Me.txtSeconds.Text)

        Catch ex As Exception

            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only checks that the folder exists, not its Files subfolder, before it stores "yes" and sets
    ''' ActiveProcess.
    ''' </summary>
    Private Sub cmdActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActivate.Click
        Try
            Dim dir As DirectoryInfo
            If Len(Trim(Me.FSDesktopInput.Text)) > 0 Then
                dir = New DirectoryInfo(Trim(Me.FSDesktopInput.Text))
                If dir.Exists = False Then
                    Me.lblInputFound.Text = "The Input Folder is not found"
                    Exit Sub
                Else
                    Me.lblInputFound.Text = ""
                    Me.lblActive.Text = "MelveLor process is active"
                    ActiveProcess = True
                    SaveSetting("Dorvitia Stream", "Setup", "Desktop_Active", "yes")
                End If
            Else
                Me.lblInputFound.Text = "The Input Folder is not found"
                Exit Sub
            End If

        Catch ex As Exception

            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Needs no folder check: it always writes "no" and clears ActiveProcess.
    ''' </summary>
    Private Sub cmdDeactivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeactivate.Click
        Try
            Me.lblActive.Text = "MelveLor process is NOT active"
            ActiveProcess = False
            SaveSetting("Dorvitia Stream", "Setup", "Desktop_Active", "no")

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Clears the module-wide FSD_Display flag whenever the form closes.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)
        FSD_Display = False
    End Sub
End Class
