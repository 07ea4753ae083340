Imports System.Reflection

''' <summary>
''' What the tests share: the saved settings, a made input folder, message boxes answered as a
''' user answers them, and a program started through its own entry point.
''' </summary>
Module Helpers

    Function Setting(key As String) As String
        Return GetSetting("Dorvitia Stream", "Setup", key, "")
    End Function

    Sub Save(key As String, value As String)
        SaveSetting("Dorvitia Stream", "Setup", key, value)
    End Sub

    Sub ClearSettings()
        Try
            DeleteSetting("Dorvitia Stream")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>A new empty folder; with files:=True it holds Files and PDF, as an input folder does.</summary>
    Function MakeFolder(Optional files As Boolean = True) As String
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(path)
        If files Then
            IO.Directory.CreateDirectory(path & "/Files")
            IO.Directory.CreateDirectory(path & "/PDF")
        End If
        Return path
    End Function

    ''' <summary>The test assembly's folder, tests/bin/Debug/net48, where the programs are copied too.</summary>
    Function Built() As String
        Return IO.Path.GetDirectoryName(GetType(Helpers).Assembly.Location)
    End Function

    ''' <summary>The repository's stubs folder.</summary>
    Function Stubs() As String
        Return IO.Path.GetFullPath(IO.Path.Combine(Built(), "../../../../stubs"))
    End Function

    ''' <summary>A member the designer declares Friend, such as MenuItem1.</summary>
    Function Member(form As Object, name As String) As Object
        Return form.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
    End Function

    Function Text(form As Form, control As String) As String
        Return form.Controls(control).Text
    End Function

    ''' <summary>Runs the action, pressing OK on each message box it shows; returns their texts.</summary>
    Function Answering(action As Action) As List(Of String)
        Dim shown As New List(Of String)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each box In Application.OpenForms.Cast(Of Form)().ToList()
                    If box.GetType().Name = "MessageBoxForm" Then
                        shown.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                        box.Controls.OfType(Of Button)().First().PerformClick()
                    End If
                Next
            End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Return shown
    End Function

    ''' <summary>
    ''' Starts a program through its entry point, as its .exe starts; once its loop runs, onOpen gets
    ''' its first open form. Returns False when no form opened, or the program still ran after ten seconds.
    ''' </summary>
    Function Start(program As Assembly, onOpen As Action(Of Form)) As Boolean
        Dim ticks = 0
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick,
            Sub()
                ticks += 1
                If ticks = 1 Then onOpen(Application.OpenForms(0))
                If ticks = 50 Then Application.ExitThread()
            End Sub
        timer.Start()
        Try
            program.EntryPoint.Invoke(Nothing, Nothing)
        Finally
            timer.Dispose()
        End Try
        Return ticks > 0 AndAlso ticks < 50
    End Function

End Module
