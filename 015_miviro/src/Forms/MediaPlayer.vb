' Plays a recorded wave file of an active log (DetailedActiveLogsControl).
Public Class MediaPlayer
    Inherits Form
    Private ReadOnly Player As Media.SoundPlayer

    Public Sub New(ByVal WavePath As String)
        Text = IO.Path.GetFileName(WavePath)
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(260, 50)
        Player = New Media.SoundPlayer(WavePath)
        Dim play As New Button With {.Text = "Play", .Location = New Point(40, 12)}
        Dim stopBtn As New Button With {.Text = "Stop", .Location = New Point(140, 12)}
        AddHandler play.Click, Sub() Player.Play()
        AddHandler stopBtn.Click, Sub() Player.Stop()
        AddHandler FormClosing, Sub() Player.Dispose()
        Controls.AddRange({play, stopBtn})
    End Sub
End Class
