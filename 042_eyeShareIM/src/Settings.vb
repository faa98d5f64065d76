' Settings dialog that shows and saves the user's alert and message options. On load it copies
' shared variables such as popup, alertvolume and historyrecords into the controls. On save it
' writes each value back to its shared variable and rebuilds the file at ConfFilePath as "Key =
' value" lines. The sound alert checkbox decides whether the alert file box and its browse button
' can be used.
Imports System.IO

Public Class Settings

    Private Sub ButtonAdv2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonAdv2.Click

        ' Close ends the dialog and re-enables the window; nothing is written, and the next show loads
        ' the saved values again.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Checkboxes map to 1 or 0 in both the file line and the shared variable, so an unchecked
    ''' CheckBox1 writes "PopUP = 0" and sets popup to 0.
    ''' </summary>
    Private Sub ButtonAdv1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonAdv1.Click

        ' Holds the whole file text, one line per setting, in the order the keys appear below.
        Dim settingsStr As String = ""

        If CheckBox1.Checked = True Then
            settingsStr = settingsStr & "PopUP = 1" & vbNewLine
            popup = 1
        Else
            settingsStr = settingsStr & "PopUP = 0" & vbNewLine
            popup = 0
        End If

        If CheckBox2.Checked = True Then
            settingsStr = settingsStr & "SoundAlert = 1" & vbNewLine
            soundalert = 1
        Else
            settingsStr = settingsStr & "SoundAlert = 0" & vbNewLine
            soundalert = 0
        End If

        settingsStr = settingsStr & "Alertfile = " & TextBox1.Text & vbNewLine
        alertfile = TextBox1.Text

        settingsStr = settingsStr & "AlertVolume = " & TrackBarEx1.Value.ToString & vbNewLine
        alertvolume = TrackBarEx1.Value

        If CheckBox3.Checked = True Then
            settingsStr = settingsStr & "SpeechMessage = 1" & vbNewLine
            speechmessage = 1
        Else
            settingsStr = settingsStr & "SpeechMessage = 0" & vbNewLine
            speechmessage = 0
        End If
        ' The file gets the raw box text, while the variable gets Val's parse: "5" gives 5, an
        ' empty box gives 0, and "12x" gives 12 because Val stops at the first non-number.
        settingsStr = settingsStr & "MessageRepeat = " & ComboBoxAdv2.Text & vbNewLine
        messagerepeat = CInt(Val(ComboBoxAdv2.Text))

        settingsStr = settingsStr & "MessageTimeout = " & TextBox2.Text & vbNewLine
        messagetimeout = CInt(Val(TextBox2.Text))

        settingsStr = settingsStr & "HistoryRecords = " & TextBox3.Text & vbNewLine
        historyrecords = CInt(Val(TextBox3.Text))

        If CheckBox4.Checked = True Then
            settingsStr = settingsStr & "AcceptPopUP = 1" & vbNewLine
            acceptpopup = 1
        Else
            settingsStr = settingsStr & "AcceptPopUP = 0" & vbNewLine
            acceptpopup = 0
        End If

        If CheckBox5.Checked = True Then
            settingsStr = settingsStr & "DeclinePopUP = 1" & vbNewLine
            declinepopup = 1
        Else
            settingsStr = settingsStr & "DeclinePopUP = 0" & vbNewLine
            declinepopup = 0
        End If

        ' Each setting has been added exactly once, so the rebuilt file holds ten lines.
        Try
            ' Deleting first makes the append write a fresh file instead of adding to the old one.
            ' The shared values above are already set even if this write fails; a failed write
            ' is reported to the user.
            IO.File.Delete(ConfFilePath)
            IO.File.AppendAllText(ConfFilePath, settingsStr)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Settings", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' The dialog closes whether or not the write succeeded.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Loads the current shared values each time the form opens; any value other than 1 leaves the
    ''' matching checkbox unchecked.
    ''' </summary>
    Private Sub Settings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If popup = 1 Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If

        If soundalert = 1 Then
            CheckBox2.Checked = True
        Else
            CheckBox2.Checked = False
        End If

        TextBox1.Text = alertfile
        TrackBarEx1.Value = alertvolume

        If speechmessage = 1 Then
            CheckBox3.Checked = True
        Else
            CheckBox3.Checked = False
        End If

        ComboBoxAdv2.Text = messagerepeat.ToString
        TextBox2.Text = messagetimeout.ToString
        TextBox3.Text = historyrecords.ToString

        If acceptpopup = 1 Then
            CheckBox4.Checked = True
        Else
            CheckBox4.Checked = False
        End If

        If declinepopup = 1 Then
            CheckBox5.Checked = True
        Else
            CheckBox5.Checked = False
        End If

        ' Setting CheckBox2.Checked raises CheckedChanged only when the value actually changes, so
        ' this block applies the enable state either way. It keeps the same rule as
        ' CheckBox2_CheckedChanged.
        If CheckBox2.Checked Then
            TextBox1.Enabled = True
            ButtonAdv3.Enabled = True
            TextBox1.BackColor = Color.White
        Else
            TextBox1.Enabled = False
            ButtonAdv3.Enabled = False
            TextBox1.BackColor = Color.Gainsboro
        End If

    End Sub

    ''' <summary>
    ''' If the file dialog is cancelled, the alert file path stays as it was.
    ''' </summary>
    Private Sub ButtonAdv3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonAdv3.Click

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            TextBox1.Text = OpenFileDialog1.FileName
        End If

    End Sub

    ''' <summary>
    ''' Character code 8 is backspace and is let through. Any other key that IsNumeric rejects, such
    ''' as a letter, is swallowed by setting Handled, so typing adds only digits.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        If AscW(e.KeyChar) = 8 Then
        ElseIf Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Uses the same digit-and-backspace rule for the history records box.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        If AscW(e.KeyChar) = 8 Then
        ElseIf Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Unchecking sound alert greys out and locks the alert file box and browse button; checking it
    ''' again restores the white, editable state.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked Then
            TextBox1.Enabled = True
            ButtonAdv3.Enabled = True
            TextBox1.BackColor = Color.White
        Else
            TextBox1.Enabled = False
            ButtonAdv3.Enabled = False
            TextBox1.BackColor = Color.Gainsboro
        End If
    End Sub

End Class
