Partial Public Class FSIDesktopMenu

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "    Form Subs"

    ''' <summary>
    ''' Reads three values from the "Dorvitia Stream" / "Setup" registry section, each with an empty
    ''' default, so a first run with no saved settings shows an empty folder, the inactive status
    ''' and the interval already in the box.
    ''' </summary>
    Private Sub FSIDesktopMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Desktop_Active As String
        Dim Interval_Desktop As String
        Dim Desktop_input_path As String

        ActiveProcess = False
        Desktop_Active = GetSetting("Dorvitia Stream", "Setup", "Desktop_Active", "")
        ' Only the exact lowercase text "yes" counts as active, so a missing value, "no" or "Yes"
        ' all show the process as not active.
        If Desktop_Active = "yes" Then       'boolean text only allowed
            ActiveProcess = True
            Me.lblActive.Text = "Dorvitia Stream Desktop process is active"
        Else
            ActiveProcess = False
            Me.lblActive.Text = "Dorvitia Stream Desktop process is NOT active"
        End If

        Desktop_input_path = GetSetting("Dorvitia Stream", "Setup", "Desktop_input_path", "")
        Interval_Desktop = GetSetting("Dorvitia Stream", "Setup", "Interval_Desktop", "")
        FSDesktopInput.Text = Desktop_input_path
        ' An empty saved interval keeps the designer's default of "5" in the box.
        If Interval_Desktop <> "" Then
            txtSeconds.Text = Interval_Desktop
        End If

    End Sub

    ''' <summary>
    ''' Checks run in a fixed order, and each failure exits before anything later is saved. The
    ''' folder path is saved before the interval is checked, so for example a valid folder with
    ''' interval "abc" saves the path, shows both messages and leaves the old interval in the
    ''' registry. An exception shows its message.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Try
            Dim Exists As Boolean
            Dim FileExists As Boolean
            Dim diInput As IO.DirectoryInfo
            Dim diFiles As IO.DirectoryInfo

            Exists = False
            FileExists = False

            'test to ensure Input path exists
            ' Blank or all-space text gives the same "not found" message as a missing folder.
            If Len(Trim(FSDesktopInput.Text)) > 0 Then
                diInput = New IO.DirectoryInfo(Trim(FSDesktopInput.Text))
                Exists = diInput.Exists
                If Exists = False Then
                    Me.lblInputFound.Text = "The Input Folder is not found"
                    Exit Sub
                Else
                    FileExists = True
                    Me.lblInputFound.Text = ""
                End If
            Else
                Me.lblInputFound.Text = "The Input Folder is not found"
                Exit Sub
            End If

            'test to ensure Files folder exists in Input path
            diFiles = New IO.DirectoryInfo(Trim(FSDesktopInput.Text) & "\Files")
            Exists = diFiles.Exists()
            If Exists = False Then
                MsgBox("Input Folder must contain a sub-folder called Files ")
                Exit Sub
            Else
                FileExists = True
            End If

            ' Reaching this line means both checks passed. The path is stored as typed, untrimmed,
            ' even though the checks used the trimmed text.
            If FileExists = True Then
                SaveSetting("Dorvitia Stream", "Setup", "Desktop_input_path", FSDesktopInput.Text)
                MsgBox("The path has been saved")
            End If

            ' IsNumeric also accepts values such as "2.5" or "-1", and the text is saved exactly
            ' as typed.
            If IsNumeric(txtSeconds.Text) = False Then
                MsgBox("Please input a numeric value for Interval")
                Exit Sub
            End If
            SaveSetting("Dorvitia Stream", "Setup", "Interval_Desktop", txtSeconds.Text)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Activation checks only that the input folder exists, not its "Files" subfolder, and it saves
    ''' the "yes" value that the load handler tests for. It does not save the typed path.
    ''' </summary>
    Private Sub cmdActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActivate.Click
        Try
            Dim Exists As Boolean
            Dim diInput As IO.DirectoryInfo

            'test to ensure Input path exists
            If Len(Trim(FSDesktopInput.Text)) > 0 Then
                diInput = New IO.DirectoryInfo(Trim(FSDesktopInput.Text))
                Exists = diInput.Exists()
                If Exists = False Then
                    Me.lblInputFound.Text = "The Input Folder is not found"
                    Exit Sub
                Else
                    Me.lblInputFound.Text = ""
                    Me.lblActive.Text = "Dorvitia Stream Desktop process is active"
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
    ''' Writes "no". The load handler treats any value other than "yes" as inactive.
    ''' </summary>
    Private Sub cmdDeactivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeactivate.Click
        Try
            Me.lblActive.Text = "Dorvitia Stream Desktop process is NOT active"
            ActiveProcess = False
            SaveSetting("Dorvitia Stream", "Setup", "Desktop_Active", "no")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Clears the shared FSD_Display flag when the form closes.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        FSD_Display = False

    End Sub

#End Region

End Class
