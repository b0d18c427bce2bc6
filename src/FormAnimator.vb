Namespace animate
    ''' <summary>
    ''' Animates a form as it opens and closes. Blend fades it in when it is shown and out when it
    ''' closes, over the given number of milliseconds, through the form's Opacity.
    ''' </summary>
    Public Class FormAnimator
        Public Enum AnimationTypes
            Blend
        End Enum

        Private WithEvents form As Form
        Private duration As Integer

        Public Sub New(ByVal form As Form, ByVal type As AnimationTypes, ByVal duration As Integer)
            Me.form = form
            Me.duration = duration
        End Sub

        Private Sub form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles form.Load
            form.Opacity = 0
        End Sub

        Private Sub form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles form.Shown
            Fade(0, 1)
        End Sub

        Private Sub form_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles form.FormClosing
            Fade(1, 0)
        End Sub

        ' Steps Opacity from one value to the other until the duration has passed.
        Private Sub Fade(ByVal from As Double, ByVal [to] As Double)
            Dim watch As Stopwatch = Stopwatch.StartNew()
            Do While watch.ElapsedMilliseconds < duration
                form.Opacity = from + ([to] - from) * watch.ElapsedMilliseconds / duration
                form.Update()
                Threading.Thread.Sleep(15)
            Loop
            form.Opacity = [to]
        End Sub
    End Class
End Namespace
