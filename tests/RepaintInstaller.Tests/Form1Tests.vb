Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Drawing
Imports Repaint_Installer
Imports Xunit

' Drives Form1 through its own handlers, on a folder of the test's own in place of the
' program's folder.
Public Class Form1Tests

    Private Shared Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "settings.cfg"), "Test repaint" & vbCrLf & "texture.test" & vbCrLf & "title=Test repaint" & vbCrLf & "texture=test")
        Return folder
    End Function

    Private Shared Function NewForm(ByVal folder As String) As Form1
        Dim form As New Form1()
        GetType(Form1).GetField("path", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(form, folder)
        Return form
    End Function

    ' Raises a control's event as the mouse or keyboard would, through its protected On... method.
    Private Shared Sub Raise(ByVal control As Control, ByVal name As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {e})
    End Sub

    Private Shared Function LeftButton(ByVal x As Integer, ByVal y As Integer) As MouseEventArgs
        Return New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)
    End Function

    ' Starts a timer that closes the first open form of the given type, so that a modal dialog
    ' opened by the code under test returns. Reports whether it found one.
    Private Shared Function CloseWhenOpen(ByVal type As Type, ByVal result As DialogResult) As Func(Of Boolean)
        Dim found As Boolean = False
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each open As Form In Application.OpenForms
                                       If type.IsInstanceOfType(open) Then
                                           found = True
                                           timer.Stop()
                                           open.DialogResult = result
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Return Function() found
    End Function

    <Fact>
    Public Sub StartShowsTheFirstLineOfSettingsAndFadesIn()
        Using form As Form1 = NewForm(NewFolder())
            form.Show()
            Application.DoEvents()
            Assert.Equal("Test repaint", form.Label3.Text)
            Assert.Equal(1.0, form.Opacity)
        End Using
    End Sub

    <Fact>
    Public Sub DraggingMovesTheWindowByTheCursorsOffset()
        Using form As Form1 = NewForm(NewFolder())
            form.Show()
            Raise(form, "OnMouseDown", LeftButton(20, 10))
            Cursor.Position = New Point(500, 300)
            Raise(form, "OnMouseMove", LeftButton(0, 0))
            Assert.Equal(New Point(480, 290), form.Location)
        End Using
    End Sub

    <Fact>
    Public Sub MinimiseCloseAndPressedButtons()
        Using hidden As Form1 = NewForm(NewFolder())
            Raise(hidden.Label1, "OnClick", EventArgs.Empty)
            Assert.Equal(FormWindowState.Minimized, hidden.WindowState)
        End Using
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
            Dim opened As Func(Of Boolean) = CloseWhenOpen(GetType(Form2), DialogResult.Cancel)
            Raise(form.PictureBox1, "OnClick", EventArgs.Empty)
            Assert.True(opened())
            Assert.Equal("", form.TextBox1.Text)
        End Using
    End Sub
End Class
