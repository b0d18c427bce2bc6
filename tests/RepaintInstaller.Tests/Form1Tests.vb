Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Drawing
Imports Repaint_Installer
Imports Xunit

' Drives Form1 through its own handlers, on a folder of the test's own in place of the
' program's folder.
Public Class Form1Tests

    ''' <summary>
    ''' Makes a fresh, uniquely named temp folder holding a settings.cfg, so that no test sees
    ''' another's files.
    ''' </summary>
    Private Shared Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        ' The tests expect line one, "Test repaint", as Label3's text, and line two,
        ' "texture.test", as the texture folder's name. The lines after those two are expected as
        ' the body of the new aircraft.cfg entry, still joined by vbLf.
        File.WriteAllText(Path.Combine(folder, "settings.cfg"), "Test repaint" & vbLf & "texture.test" & vbLf & "title=Test repaint" & vbLf & "texture=test")
        Return folder
    End Function

    Private Shared Function NewForm(ByVal folder As String) As Form1
        Dim form As New Form1()
        ' Sets Form1's private path field by reflection before the form is shown, so that loading
        ' reads this folder's settings.cfg and Texture folder.
        GetType(Form1).GetField("path", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(form, folder)
        Return form
    End Function

    ' Raises a control's event as the mouse or keyboard would, through its protected On... method.
    Private Shared Sub Raise(ByVal control As Control, ByVal name As String, ByVal e As EventArgs)
        ' The protected On... methods are declared on Control, so the lookup is made on that type.
        ' Invoke still dispatches virtually, so any override runs and the control raises the event
        ' to its handlers.
        GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {e})
    End Sub

    Private Shared Function LeftButton(ByVal x As Integer, ByVal y As Integer) As MouseEventArgs
        ' One click and no wheel delta; x and y are in the control's client coordinates.
        Return New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)
    End Function

    ' Starts a timer that closes each dialog that opens over the form with the given result, until
    ' the form is disposed, so that no modal dialog keeps a test waiting. Reports the first dialog.
    Private Shared Function CloseWhenOpen(ByVal form As Form1, ByVal result As DialogResult) As Func(Of Form)
        ' The closure captures first, and the returned function reads it only when called, so it
        ' reports a dialog that opened after this call.
        Dim first As Form = Nothing
        ' A Windows Forms timer ticks on the UI thread while messages are pumped. A modal dialog's
        ' own message loop pumps them, so the timer can close a dialog that the click opened
        ' synchronously.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   ' Nothing else stops the timer, so it stops itself once its
                                   ' form is gone.
                                   If form.IsDisposed Then
                                       timer.Stop()
                                       Return
                                   End If
                                   For Each open As Form In Application.OpenForms
                                       If Not TypeOf open Is Form1 Then
                                           If first Is Nothing Then first = open
                                           ' Setting DialogResult on a modal form closes it. One
                                           ' dialog is closed per 100 ms tick, so a chain of
                                           ' dialogs closes one after another.
                                           open.DialogResult = result
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Return Function() first
    End Function

    ' Stands in for the simulator's setup: registers the folder as the simulator's in a registry of
    ' the test's own, with an aircraft folder holding the given aircraft.cfg.
    Private Shared Function NewSimulator(ByVal aircraftCfg As String) As String
        Dim simulator As String = NewFolder()
        Directory.CreateDirectory(Path.Combine(simulator, "aircraft"))
        File.WriteAllText(Path.Combine(simulator, "aircraft", "aircraft.cfg"), aircraftCfg)
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(simulator, "registry"))
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Microsoft Games\Flight Simulator\9.0")
            key.SetValue("EXE Path", simulator)
        End Using
        Return simulator
    End Function

    ' Lets the form handle its events until the install's worker has finished and reported.
    Private Shared Sub WaitForInstall(ByVal form As Form1)
        Dim deadline As Date = Now.AddSeconds(10)
        ' The 10-second deadline ends a wait on a worker that never finishes, so the test's
        ' assertions fail instead of hanging.
        Do While form.BackgroundWorker1.IsBusy AndAlso Now < deadline
            ' The worker's completion is delivered through the UI thread's messages, so without
            ' DoEvents IsBusy would not clear.
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    <Fact>
    Public Sub StartShowsTheFirstLineOfSettingsAndFadesIn()
        Using form As Form1 = NewForm(NewFolder())
            form.Show()
            Application.DoEvents()
            Assert.Equal("Test repaint", form.Label3.Text)
            ' DoEvents lets Load and Shown run. Opacity is then expected back at 1.0, the fade-in
            ' finished.
            Assert.Equal(1.0, form.Opacity)
        End Using
    End Sub

    <Fact>
    Public Sub DraggingMovesTheWindowByTheCursorsOffset()
        Using form As Form1 = NewForm(NewFolder())
            form.Show()
            ' Pressing at client point (20, 10) sets the grab offset.
            Raise(form, "OnMouseDown", LeftButton(20, 10))
            Cursor.Position = New Point(500, 300)
            Raise(form, "OnMouseMove", LeftButton(0, 0))
            ' Worked case: cursor (500, 300) minus offset (20, 10) gives the expected location
            ' (480, 290).
            Assert.Equal(New Point(480, 290), form.Location)
        End Using
    End Sub

    <Fact>
    Public Sub MinimiseCloseAndPressedButtons()
        Using hidden As Form1 = NewForm(NewFolder())
            Raise(hidden.Label1, "OnClick", EventArgs.Empty)
            ' Label1 minimises the form even when it has never been shown.
            Assert.Equal(FormWindowState.Minimized, hidden.WindowState)
        End Using
        ' Label2 and PictureBox3 are each expected to close the form. A shown, modeless form is
        ' disposed by Close, and its Opacity should end at 0.0 once the fade-out has run.
        For Each close As String In {"Label2", "PictureBox3"}
            Dim form As Form1 = NewForm(NewFolder())
            form.Show()
            Raise(form.Controls(close), "OnClick", EventArgs.Empty)
            Assert.True(form.IsDisposed)
            Assert.Equal(0.0, form.Opacity)
        Next
        Using form As Form1 = NewForm(NewFolder())
            For Each button As PictureBox In {form.PictureBox1, form.PictureBox2, form.PictureBox3}
                Raise(button, "OnMouseDown", LeftButton(1, 1))
                ' Each button shows a pressed image only while the mouse is down.
                Assert.NotNull(button.Image)
                Raise(button, "OnMouseUp", LeftButton(1, 1))
                Assert.Null(button.Image)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub StaffCodeOpensForm2AndClearsTheBox()
        Using form As Form1 = NewForm(NewFolder())
            form.Show()
            form.TextBox1.Text = "*sylemexstaff"
            ' The timer must start before the click, because the click does not return until the
            ' dialog is closed.
            Dim dialog As Func(Of Form) = CloseWhenOpen(form, DialogResult.Cancel)
            Raise(form.PictureBox1, "OnClick", EventArgs.Empty)
            Assert.IsType(Of Form2)(dialog())
            Assert.Equal("", form.TextBox1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub BrowseShowsTheChosenAircraftFolder()
        Dim aircraft As String = Path.Combine(NewSimulator("[fltsim.0]"), "aircraft")
        Using form As Form1 = NewForm(NewFolder())
            form.Show()
            CloseWhenOpen(form, DialogResult.OK)
            Raise(form.PictureBox1, "OnClick", EventArgs.Empty)
            ' GetFullPath normalises the path the form shows before it is compared.
            Assert.Equal(aircraft, Path.GetFullPath(form.TextBox1.Text))
        End Using
        ' Without the simulator's key the user is warned and may still browse.
        Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Microsoft\Microsoft Games\Flight Simulator\9.0")
        ' With the key gone, the timer closes both the warning and the browse dialog with OK. The
        ' form must stay open.
        Using form As Form1 = NewForm(NewFolder())
            form.Show()
            CloseWhenOpen(form, DialogResult.OK)
            Raise(form.PictureBox1, "OnClick", EventArgs.Empty)
            Assert.False(form.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub InstallMovesTheTextureAndAppendsTheNextEntry()
        ' Text typed into the box is no browsed folder.
        Using form As Form1 = NewForm(NewFolder())
            form.Show()
            form.TextBox1.Text = "typed"
            Dim dialog As Func(Of Form) = CloseWhenOpen(form, DialogResult.OK)
            ' Typed text is not a browsed folder, so install is expected to open the "Aircraft
            ' Folder" dialog.
            Raise(form.PictureBox2, "OnClick", EventArgs.Empty)
            Assert.Equal("Aircraft Folder", dialog().Text)
        End Using
        Dim program As String = NewFolder()
        Dim texture As String = Path.Combine(program, "Texture", "texture.test")
        Directory.CreateDirectory(texture)
        File.WriteAllText(Path.Combine(texture, "test_t.bmp"), "")
        ' A second texture folder that the install must leave in place.
        Directory.CreateDirectory(Path.Combine(program, "Texture", "other"))
        Dim cfg As String = ""
        ' Twelve entries, fltsim.0 to fltsim.11, so the next index is 11 + 1 = 12, which tests a
        ' two-digit index.
        For n As Integer = 0 To 11
            cfg &= "[fltsim." & n & "]" & vbLf & "title=Aircraft " & n & vbLf
        Next
        Dim aircraft As String = Path.Combine(NewSimulator(cfg), "aircraft")
        Using form As Form1 = NewForm(program)
            form.Show()
            CloseWhenOpen(form, DialogResult.OK)
            ' Browsing first makes the box hold a browsed folder, so the install goes ahead.
            Raise(form.PictureBox1, "OnClick", EventArgs.Empty)
            Raise(form.PictureBox2, "OnClick", EventArgs.Empty)
            WaitForInstall(form)
            Assert.Equal("The repaint has been successfully installed", form.Label3.Text)
            Assert.True(form.Label3.Font.Bold)
            Assert.True(File.Exists(Path.Combine(aircraft, "texture.test", "test_t.bmp")))
            Assert.False(Directory.Exists(texture))
            Assert.True(Directory.Exists(Path.Combine(program, "Texture", "other")))
            Dim nl As String = Environment.NewLine
            ' The expected file is the original text, then Environment.NewLine, the [fltsim.12]
            ' header, a NewLine, the settings lines joined by vbLf, and a final NewLine.
            Dim installed As String = cfg & nl & "[fltsim.12]" & nl & "title=Test repaint" & vbLf & "texture=test" & nl
            Assert.Equal(installed, File.ReadAllText(Path.Combine(aircraft, "aircraft.cfg")))
            ' A failed move is reported and leaves aircraft.cfg as it was.
            Directory.CreateDirectory(texture)
            File.WriteAllText(Path.Combine(texture, "test_t.bmp"), "")
            ' texture.test now already exists in the aircraft folder, so this second move is
            ' expected to fail.
            Raise(form.PictureBox2, "OnClick", EventArgs.Empty)
            WaitForInstall(form)
            Assert.Equal(installed, File.ReadAllText(Path.Combine(aircraft, "aircraft.cfg")))
        End Using
    End Sub
End Class
