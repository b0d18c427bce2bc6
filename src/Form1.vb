Imports System.IO
Imports System.ComponentModel

Public Class Form1
    Dim myAnimator As New animate.FormAnimator(Me, animate.FormAnimator.AnimationTypes.Blend, 300)
    ''' <summary>
    ''' Folder the installer runs from; settings.cfg and the Texture folder are looked up relative
    ''' to it.
    ''' </summary>
    Dim path As String = Application.StartupPath
    ''' <summary>
    ''' Cursor position inside the form, taken at MouseDown and subtracted in MouseMove so the form
    ''' keeps the same point under the cursor while it is dragged.
    ''' </summary>
    Private MyOffSet As Point
    ''' <summary>
    ''' Starting value when no "fltsim.N" text is found in aircraft.cfg, so the new entry is then
    ''' headed "[fltsim.1000]".
    ''' </summary>
    Dim value As Integer = 999
    ''' <summary>
    ''' Holds the length of RichTextBox1's text just before the new entry is appended. It is set
    ''' only in RunWorkerCompleted.
    ''' </summary>
    Dim length As Integer
    ''' <summary>
    ''' Name read from the second line of settings.cfg in read(). DoWork uses it as the folder name
    ''' under Texture and as the folder name created in the aircraft folder.
    ''' </summary>
    Dim texture As String
    ''' <summary>
    ''' Set True by DoWork only when the texture folder is missing. RunWorkerCompleted edits
    ''' aircraft.cfg only while it is False.
    ''' </summary>
    Dim cancel As Boolean
    Dim staff As Boolean = False

    ''' <summary>
    ''' Form1_MouseDown has no Handles clause, so this AddHandler is its only wiring. Without it,
    ''' MyOffSet would stay (0, 0) and a drag would snap the form's corner to the cursor.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' Form-level MouseDown fires only for clicks on the bare form surface, not on child
        ' controls, so dragging starts only from the form's own background.
        AddHandler MouseDown, AddressOf Form1_MouseDown
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Checking first turns a missing file into a message instead of an exception from the
        ' StreamReader constructor.
        If System.IO.File.Exists(path + "\settings.cfg") = True Then
            Dim reader As StreamReader = New StreamReader(path + "\settings.cfg")
            ' The first line of settings.cfg is shown in Label3 as the form opens. A successful
            ' install later replaces this text.
            Label3.Text = reader.ReadLine
            reader.Close()
        Else
            MsgBox("The settings.cfg seems to be missing, please make sure you did not move it.", MsgBoxStyle.Exclamation, "Settings.cfg")
        End If
    End Sub

    ''' <summary>
    ''' Moves the borderless form while the left button is held down. Cursor at (500, 300) with
    ''' MyOffSet (20, 10) puts the form's corner at (480, 290).
    ''' </summary>
    Private Sub Form1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        ' e.Button reports the buttons held during the move, so plain hovering does not move the
        ' form.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Cursor.Position is in screen coordinates while MyOffSet is relative to the form, so
            ' subtracting gives the form's new top-left corner in screen coordinates.
            Me.Location = New Point(Cursor.Position.X - MyOffSet.X, Cursor.Position.Y - MyOffSet.Y)

        End If

    End Sub
    Private Sub Form1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' e.Location is relative to the form's client area. That matches the offset MouseMove
        ' subtracts from the screen cursor position.
        MyOffSet = e.Location
    End Sub
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        ' Label1 and Label2 act as minimize and close buttons for the form.
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Typing "*sylemexstaff" into TextBox1 opens Form2 instead of browsing, then clears the box.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        ' Clears the pressed image that PictureBox1_MouseDown shows.
        PictureBox1.Image = Nothing
        If TextBox1.Text = "*sylemexstaff" Then
            ' ShowDialog blocks until Form2 closes. Only then is the box cleared and the browse
            ' step skipped.
            Form2.ShowDialog()
            TextBox1.Text = Nothing
            Exit Sub
        End If
        ' Unmasks TextBox1, so the folder path that read() writes into it can be read.
        TextBox1.UseSystemPasswordChar = False
        Dim Key As Microsoft.Win32.RegistryKey
        ' Stays Nothing when the registry key is missing. VB string concatenation treats Nothing
        ' as empty, so SelectedPath then becomes just "\aircraft".
        Dim fspath As String
        ' The EXE Path under this key only sets the folder the browse dialog starts in. Without
        ' the key the user is warned and the dialog still opens.
        Key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Microsoft Games\Flight Simulator\9.0\")
        If Key Is Nothing Then
            MsgBox("Flight Simulator is not installed or it is not registered correctly in the registry. No worries, just manually browse for your FS folder and aircraft folder.", MsgBoxStyle.Exclamation, "FS2004 is not installed or registered correctly")
        Else
            ' Finally closes the key even if GetValue throws.
            Try
                ' CStr of a missing value gives Nothing, which leads to the same "\aircraft" start
                ' path as a missing key.
                fspath = CStr(Key.GetValue("EXE Path"))
            Finally
                Key.Close()
            End Try
        End If
        ' Default start point is the simulator's aircraft folder; the user still picks the single
        ' aircraft folder.
        FolderBrowserDialog1.SelectedPath = fspath + "\aircraft"
        ' Only OK leads to read(). Cancel leaves TextBox1 and the loaded text as they were.
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            read()
        End If

    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        ' The button picture shows its pressed image only while the mouse button is held. MouseUp
        ' clears it again.
        PictureBox1.Image = My.Resources.browse
    End Sub

    Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        PictureBox1.Image = Nothing
    End Sub
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        PictureBox2.Image = My.Resources.install
        ' Or evaluates both sides. The second test blocks install when the dialog's current folder
        ' is not the one read() last loaded. For example, a folder browsed without an aircraft.cfg
        ' changes SelectedPath but not TextBox1.
        If TextBox1.Text = Nothing Or TextBox1.Text <> FolderBrowserDialog1.SelectedPath Then
            MsgBox("You must browse for the aircraft folder", MsgBoxStyle.Exclamation, "Aircraft Folder")
        Else
            ' Only reached when TextBox1 matches the dialog's folder, which read() ensures after
            ' loading both aircraft.cfg and settings.cfg.
            write()
        End If

    End Sub

    Private Sub PictureBox2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseDown
        ' Same pressed-image handling as PictureBox1, for the install picture.
        PictureBox2.Image = My.Resources.install
    End Sub

    Private Sub PictureBox2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseUp
        PictureBox2.Image = Nothing
    End Sub

    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click
        PictureBox3.Image = My.Resources.close
        ' Closing this form from any of the close controls ends the form's session. Nothing is
        ' written here.
        Me.Close()

    End Sub

    Private Sub PictureBox3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox3.MouseDown
        PictureBox3.Image = My.Resources.close
    End Sub

    Private Sub PictureBox3_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox3.MouseUp
        PictureBox3.Image = Nothing
    End Sub

    Private Sub read()
        ' Without aircraft.cfg in the chosen folder, nothing is loaded and TextBox1 keeps its old
        ' value. The install button therefore refuses the new folder.
        If System.IO.File.Exists(FolderBrowserDialog1.SelectedPath + "\aircraft.cfg") = True Then
            Dim reader As StreamReader = New StreamReader(FolderBrowserDialog1.SelectedPath + "\aircraft.cfg")
            ' RichTextBox1 keeps the whole aircraft.cfg. The install later writes this text plus
            ' the new entry back over the file, so install must follow a successful browse.
            RichTextBox1.Text = reader.ReadToEnd
            reader.Close()
            ' settings.cfg is read after aircraft.cfg. If it is missing, RichTextBox1 already
            ' holds the new file, but TextBox1 is not updated, so install stays blocked.
            If System.IO.File.Exists(path + "\settings.cfg") = True Then
                Dim reader2 As StreamReader = New StreamReader(path + "\settings.cfg")
                ' The first two lines are the Label3 text and the texture name. Skipping them
                ' leaves RichTextBox2 with everything from line three on, which becomes the body
                ' of the new entry.
                reader2.ReadLine()
                reader2.ReadLine()
                ' RichTextBox2's text is appended unchanged under the new header in
                ' RunWorkerCompleted.
                RichTextBox2.Text = reader2.ReadToEnd
                reader2.Close()
                ' TextBox1 is set here only once both files have been read. The install button
                ' tests it before writing.
                TextBox1.Text = FolderBrowserDialog1.SelectedPath
                ' A fresh reader starts again at the top of settings.cfg, so one skipped line puts
                ' the next ReadLine on line two, the texture name.
                Dim reader3 As StreamReader = New StreamReader(path + "\settings.cfg")
                reader3.ReadLine()
                ' Empty or missing second line leaves texture empty or Nothing. DoWork then looks
                ' up the Texture folder itself by that name.
                texture = reader3.ReadLine
                reader3.Close()
            Else
                MsgBox("The settings.cfg seems to be missing, please make sure you did not move it.", MsgBoxStyle.Exclamation, "Settings.cfg")
            End If
        Else
            MsgBox("The aircraft.cfg can not be located", MsgBoxStyle.Exclamation, "Aircraft Cfg")
        End If

    End Sub

    Private Sub write()
        ' The flag is cleared before each run because the worker sets it only on failure, and
        ' RunWorkerCompleted reads it.
        cancel = False
        ' RunWorkerAsync raises InvalidOperationException while a previous run is still busy, so a
        ' second click before completion is not queued. DoWork and then RunWorkerCompleted follow.
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and touches only files; the config edit waits for
    ''' RunWorkerCompleted.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' The path is the installer's Texture folder plus the texture name from settings.cfg.
        If Directory.Exists(path + "\Texture\" + texture) = True Then
            ' The destination folder is taken from the dialog, which read() has already matched
            ' against TextBox1.
            Dim fs As String = FolderBrowserDialog1.SelectedPath
            ' The subfolder of Texture with the texture name is moved, not copied, to the aircraft
            ' folder under that name. After one run the source folder is gone, so a repeat install
            ' takes the missing-folder branch.
            For Each dirPath In My.Computer.FileSystem.GetDirectories(path + "\Texture\", FileIO.SearchOption.SearchTopLevelOnly, texture)
                ' MoveDirectory without overwrite throws if the target folder already exists. The
                ' exception leaves DoWork and arrives in RunWorkerCompleted as e.Error.
                My.Computer.FileSystem.MoveDirectory(dirPath, fs + "\" + texture)
            Next
        Else
            ' The message box is modal on the worker thread, so RunWorkerCompleted does not run
            ' until it is dismissed.
            MsgBox("The folder " + texture + " could not be found within the Installer texture folder. Make sure you have not moved it.", MsgBoxStyle.Exclamation, "Texture Folder")
            ' Tells RunWorkerCompleted to leave aircraft.cfg unchanged.
            cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread, where the RichTextBox and Label controls can be read and changed.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' e.Error holds any exception thrown in DoWork, such as a failed move. That branch skips
        ' the config edit entirely.
        If e.Error IsNot Nothing Then
            ' A failed move leaves aircraft.cfg unchanged.
            MsgBox(e.Error.Message, MsgBoxStyle.Exclamation, "Texture Folder")
        ElseIf cancel = False Then
            ' The checks must run in ascending order. "fltsim.1" also matches inside "fltsim.10",
            ' and only a later, higher check can overwrite it. The last match wins, so value ends
            ' as the highest number from 0 to 101 found anywhere in the text.
            If RichTextBox1.Text.Contains("fltsim.0") = True Then
                ' If no check matches, value keeps what it held. That is 999 on the first install,
                ' giving "[fltsim.1000]", or the number left by an earlier install, since value is
                ' a field and is never reset.
                value = 0
            End If
            If RichTextBox1.Text.Contains("fltsim.1") = True Then
                value = 1
            End If
            If RichTextBox1.Text.Contains("fltsim.2") = True Then
                value = 2
            End If
            If RichTextBox1.Text.Contains("fltsim.3") = True Then
                value = 3
            End If
            If RichTextBox1.Text.Contains("fltsim.4") = True Then
                value = 4
            End If
            If RichTextBox1.Text.Contains("fltsim.5") = True Then
                value = 5
            End If
            If RichTextBox1.Text.Contains("fltsim.6") = True Then
                value = 6
            End If
            If RichTextBox1.Text.Contains("fltsim.7") = True Then
                value = 7
            End If
            If RichTextBox1.Text.Contains("fltsim.8") = True Then
                value = 8
            End If
            If RichTextBox1.Text.Contains("fltsim.9") = True Then
                value = 9
            End If
            ' Two-digit checks follow all single-digit ones. A file with "fltsim.12" first sets
            ' value to 1 and then to 12.
            If RichTextBox1.Text.Contains("fltsim.10") = True Then
                value = 10
            End If
            If RichTextBox1.Text.Contains("fltsim.11") = True Then
                value = 11
            End If
            If RichTextBox1.Text.Contains("fltsim.12") = True Then
                value = 12
            End If
            If RichTextBox1.Text.Contains("fltsim.13") = True Then
                value = 13
            End If
            If RichTextBox1.Text.Contains("fltsim.14") = True Then
                value = 14
            End If
            If RichTextBox1.Text.Contains("fltsim.15") = True Then
                value = 15
            End If
            If RichTextBox1.Text.Contains("fltsim.16") = True Then
                value = 16
            End If
            If RichTextBox1.Text.Contains("fltsim.17") = True Then
                value = 17
            End If
            If RichTextBox1.Text.Contains("fltsim.18") = True Then
                value = 18
            End If
            If RichTextBox1.Text.Contains("fltsim.19") = True Then
                value = 19
            End If
            If RichTextBox1.Text.Contains("fltsim.20") = True Then
                value = 20
            End If
            If RichTextBox1.Text.Contains("fltsim.21") = True Then
                value = 21
            End If
            If RichTextBox1.Text.Contains("fltsim.22") = True Then
                value = 22
            End If
            If RichTextBox1.Text.Contains("fltsim.23") = True Then
                value = 23
            End If
            If RichTextBox1.Text.Contains("fltsim.24") = True Then
                value = 24
            End If
            If RichTextBox1.Text.Contains("fltsim.25") = True Then
                value = 25
            End If
            If RichTextBox1.Text.Contains("fltsim.26") = True Then
                value = 26
            End If
            If RichTextBox1.Text.Contains("fltsim.27") = True Then
                value = 27
            End If
            If RichTextBox1.Text.Contains("fltsim.28") = True Then
                value = 28
            End If
            If RichTextBox1.Text.Contains("fltsim.29") = True Then
                value = 29
            End If
            If RichTextBox1.Text.Contains("fltsim.30") = True Then
                value = 30
            End If
            If RichTextBox1.Text.Contains("fltsim.31") = True Then
                value = 31
            End If
            If RichTextBox1.Text.Contains("fltsim.32") = True Then
                value = 32
            End If
            If RichTextBox1.Text.Contains("fltsim.33") = True Then
                value = 33
            End If
            If RichTextBox1.Text.Contains("fltsim.34") = True Then
                value = 34
            End If
            If RichTextBox1.Text.Contains("fltsim.35") = True Then
                value = 35
            End If
            If RichTextBox1.Text.Contains("fltsim.36") = True Then
                value = 36
            End If
            If RichTextBox1.Text.Contains("fltsim.37") = True Then
                value = 37
            End If
            If RichTextBox1.Text.Contains("fltsim.38") = True Then
                value = 38
            End If
            If RichTextBox1.Text.Contains("fltsim.39") = True Then
                value = 39
            End If
            If RichTextBox1.Text.Contains("fltsim.40") = True Then
                value = 40
            End If
            If RichTextBox1.Text.Contains("fltsim.41") = True Then
                value = 41
            End If
            If RichTextBox1.Text.Contains("fltsim.42") = True Then
                value = 42
            End If
            If RichTextBox1.Text.Contains("fltsim.43") = True Then
                value = 43
            End If
            If RichTextBox1.Text.Contains("fltsim.44") = True Then
                value = 44
            End If
            If RichTextBox1.Text.Contains("fltsim.45") = True Then
                value = 45
            End If
            If RichTextBox1.Text.Contains("fltsim.46") = True Then
                value = 46
            End If
            If RichTextBox1.Text.Contains("fltsim.47") = True Then
                value = 47
            End If
            If RichTextBox1.Text.Contains("fltsim.48") = True Then
                value = 48
            End If
            If RichTextBox1.Text.Contains("fltsim.49") = True Then
                value = 49
            End If
            If RichTextBox1.Text.Contains("fltsim.50") = True Then
                value = 50
            End If
            If RichTextBox1.Text.Contains("fltsim.51") = True Then
                value = 51
            End If
            If RichTextBox1.Text.Contains("fltsim.52") = True Then
                value = 52
            End If
            If RichTextBox1.Text.Contains("fltsim.53") = True Then
                value = 53
            End If
            If RichTextBox1.Text.Contains("fltsim.54") = True Then
                value = 54
            End If
            If RichTextBox1.Text.Contains("fltsim.55") = True Then
                value = 55
            End If
            If RichTextBox1.Text.Contains("fltsim.56") = True Then
                value = 56
            End If
            If RichTextBox1.Text.Contains("fltsim.57") = True Then
                value = 57
            End If
            If RichTextBox1.Text.Contains("fltsim.58") = True Then
                value = 58
            End If
            If RichTextBox1.Text.Contains("fltsim.59") = True Then
                value = 59
            End If
            If RichTextBox1.Text.Contains("fltsim.60") = True Then
                value = 60
            End If
            If RichTextBox1.Text.Contains("fltsim.61") = True Then
                value = 61
            End If
            If RichTextBox1.Text.Contains("fltsim.62") = True Then
                value = 62
            End If
            If RichTextBox1.Text.Contains("fltsim.63") = True Then
                value = 63
            End If
            If RichTextBox1.Text.Contains("fltsim.64") = True Then
                value = 64
            End If
            If RichTextBox1.Text.Contains("fltsim.65") = True Then
                value = 65
            End If
            If RichTextBox1.Text.Contains("fltsim.66") = True Then
                value = 66
            End If
            If RichTextBox1.Text.Contains("fltsim.67") = True Then
                value = 67
            End If
            If RichTextBox1.Text.Contains("fltsim.68") = True Then
                value = 68
            End If
            If RichTextBox1.Text.Contains("fltsim.69") = True Then
                value = 69
            End If
            If RichTextBox1.Text.Contains("fltsim.70") = True Then
                value = 70
            End If
            If RichTextBox1.Text.Contains("fltsim.71") = True Then
                value = 71
            End If
            If RichTextBox1.Text.Contains("fltsim.72") = True Then
                value = 72
            End If
            If RichTextBox1.Text.Contains("fltsim.73") = True Then
                value = 73
            End If
            If RichTextBox1.Text.Contains("fltsim.74") = True Then
                value = 74
            End If
            If RichTextBox1.Text.Contains("fltsim.75") = True Then
                value = 75
            End If
            If RichTextBox1.Text.Contains("fltsim.76") = True Then
                value = 76
            End If
            If RichTextBox1.Text.Contains("fltsim.77") = True Then
                value = 77
            End If
            If RichTextBox1.Text.Contains("fltsim.78") = True Then
                value = 78
            End If
            If RichTextBox1.Text.Contains("fltsim.79") = True Then
                value = 79
            End If
            If RichTextBox1.Text.Contains("fltsim.80") = True Then
                value = 80
            End If
            If RichTextBox1.Text.Contains("fltsim.81") = True Then
                value = 81
            End If
            If RichTextBox1.Text.Contains("fltsim.82") = True Then
                value = 82
            End If
            If RichTextBox1.Text.Contains("fltsim.83") = True Then
                value = 83
            End If
            If RichTextBox1.Text.Contains("fltsim.84") = True Then
                value = 84
            End If
            If RichTextBox1.Text.Contains("fltsim.85") = True Then
                value = 85
            End If
            If RichTextBox1.Text.Contains("fltsim.86") = True Then
                value = 86
            End If
            If RichTextBox1.Text.Contains("fltsim.87") = True Then
                value = 87
            End If
            If RichTextBox1.Text.Contains("fltsim.88") = True Then
                value = 88
            End If
            If RichTextBox1.Text.Contains("fltsim.89") = True Then
                value = 89
            End If
            If RichTextBox1.Text.Contains("fltsim.90") = True Then
                value = 90
            End If
            If RichTextBox1.Text.Contains("fltsim.91") = True Then
                value = 91
            End If
            If RichTextBox1.Text.Contains("fltsim.92") = True Then
                value = 92
            End If
            If RichTextBox1.Text.Contains("fltsim.93") = True Then
                value = 93
            End If
            If RichTextBox1.Text.Contains("fltsim.94") = True Then
                value = 94
            End If
            If RichTextBox1.Text.Contains("fltsim.95") = True Then
                value = 95
            End If
            If RichTextBox1.Text.Contains("fltsim.96") = True Then
                value = 96
            End If
            If RichTextBox1.Text.Contains("fltsim.97") = True Then
                value = 97
            End If
            If RichTextBox1.Text.Contains("fltsim.98") = True Then
                value = 98
            End If
            If RichTextBox1.Text.Contains("fltsim.99") = True Then
                value = 99
            End If
            ' String.Contains is ordinal and case-sensitive, so only lowercase "fltsim." counts. A
            ' number above 101 is seen only through its prefixes: "fltsim.150" alone matches
            ' "fltsim.1" and "fltsim.15", leaving value at 15.
            If RichTextBox1.Text.Contains("fltsim.100") = True Then
                value = 100
            End If
            ' With "fltsim.101" present, value is 101 and the new header is "[fltsim.102]".
            If RichTextBox1.Text.Contains("fltsim.101") = True Then
                value = 101
            End If
            ' Caret goes to the end; the appended entry follows the existing text.
            length = RichTextBox1.Text.Length
            ' RichTextBox1 still holds the whole aircraft.cfg loaded by read(), and the new entry
            ' is appended to that text before it is saved.
            With RichTextBox1
                .SelectionStart = length
                ' The leading newline puts the header on its own line even when the file did not
                ' end with a line break. If it did, a blank line separates the entries.
                .AppendText(Environment.NewLine)
                ' The + is evaluated before &, so value is incremented as a number before it is
                ' joined into the text. For example, if "fltsim.0" to "fltsim.3" are present,
                ' value is 3 and the header is "[fltsim.4]".
                .AppendText("[fltsim." & value + 1 & "]")
                .AppendText(Environment.NewLine)
                ' The entry body is everything in settings.cfg from its third line on, as stored
                ' by read().
                .AppendText(RichTextBox2.Text)
                ' A closing newline ends the saved file with a line break after the entry.
                .AppendText(Environment.NewLine)
                ' PlainText writes the text without RTF markup. The whole file is replaced by the
                ' original contents plus the new entry.
                .SaveFile(FolderBrowserDialog1.SelectedPath + "\aircraft.cfg", RichTextBoxStreamType.PlainText)
            End With
            ' Label3 held the first line of settings.cfg. It now shows the success text in bold.
            With Label3
                .Text = "The repaint has been successfully installed"
                ' The new Font keeps Label3's family and size and only changes the style to bold.
                .Font = New Font(Label3.Font, FontStyle.Bold)

            End With
            ' Background mode returns at once, so the form stays responsive while the sound plays.
            My.Computer.Audio.Play(My.Resources.done, AudioPlayMode.Background)
        End If

    End Sub
End Class
