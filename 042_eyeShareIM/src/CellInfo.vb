''' <summary>
''' A pop-up form that stays on top, shows event details and a grid column of push-button cells, and
''' reports which button the user clicked. The caller sets the public fields before the form loads.
''' The Load handler builds the grid and calls AddButton once per response key. A click packs the
''' fields and a body into a dictionary, enqueues it on IncomingMessageQueue, stores the button text
''' in Result and closes the form.
''' </summary>
Public Class CellInfo

    ''' <summary>
    ''' Row index of the last button added. It starts at 0, so the first button lands in row 1, and
    ''' it is never reset.
    ''' </summary>
    Dim ButtonsCounter As Integer = 0
    Public EventNumber As String
    Public TagString As String
    Public LineNumber As String
    Public ObjectNumber As String
    ''' <summary>
    ''' Button captions. When this is Nothing or empty, the Response and Decline pair is used
    ''' instead, and empty strings are skipped; each element must convert to String for the For Each
    ''' loop.
    ''' </summary>
    Public ResponseKeys As Array
    Public Subject As String


    Private Sub RichTextBox1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles RichTextBox1.LinkClicked
        Process.Start(e.LinkText)
    End Sub

    Private Sub RichTextBox1_keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RichTextBox1.KeyPress
        ' Marking every key press handled stops typing into the box, while links stay clickable.
        e.Handled = True
    End Sub


    Private Sub UltraButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UltraButton1.Click
        Me.Close()
    End Sub

    Private Sub CellInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim RowsNumber As Integer = 7

        Me.TopMost = True
        GridControl1.GridVisualStyles = Syncfusion.Windows.Forms.GridVisualStyles.Office2007Blue
        GridControl1.BackColor = Color.WhiteSmoke
        ' Zero width and height hide the header column and row, so button cells start at row 1,
        ' column 1.
        GridControl1.ColWidths(0) = 0
        GridControl1.RowHeights(0) = 0

        GridControl1.Rows.InsertRange(1, RowsNumber)

        For i As Integer = 1 To RowsNumber
            GridControl1.RowHeights(i) = 25
            GridControl1.ColWidths(i) = 120

            ' Rows stay disabled until AddButton enables them, so empty rows can't be clicked.
            GridControl1(i, 1).Enabled = False
        Next

        If Not ResponseKeys Is Nothing Then  'if not add response and decline buttons

            If ResponseKeys.Length = 0 Then
                AddButton("Response", "Response")
                AddButton("Decline", "Decline")
            Else

                For Each Key As String In ResponseKeys
                    If Key <> "" Then
                        AddButton(Key, Key)
                    End If
                Next
            End If                                      'if length<>0
        Else                                            'end if Not ResponseKeys is nothing
            AddButton("Response", "Response")
            AddButton("Decline", "Decline")
        End If                                          'end if is nothing

    End Sub

    Public Sub AddButton(ByVal ButtonName As String, ByVal ButtonUse As String)
        ButtonsCounter += 1

        'Cauz check - otherwise exception on big number of buttons
        If ButtonsCounter > GridControl1.RowCount Then      'If rows count lower then button id
            GridControl1.Rows.InsertRange(ButtonsCounter, 1) 'Add one more row
            GridControl1.RowHeights(ButtonsCounter) = 25        'Set rows height
            GridControl1.ColWidths(ButtonsCounter) = 120        'Set columns width
            GridControl1.Size = New Size(135, 175)            'Resize gridcontrol
            UltraButton1.Size = New Size(135, 23)             'Resize close button
        End If                                                  'End if

        GridControl1(ButtonsCounter, 1).Tag = ButtonUse         'Init button use
        GridControl1(ButtonsCounter, 1).CellType = "PushButton" 'Init button type
        GridControl1(ButtonsCounter, 1).Font.Size = 8           'Init button font size
        GridControl1(ButtonsCounter, 1).Description = ButtonName 'Set caption
        GridControl1(ButtonsCounter, 1).CellAppearance = Syncfusion.Windows.Forms.Grid.GridCellAppearance.Enhanced         'Init front type (SemiEnhanced or Enhanced)
        GridControl1(ButtonsCounter, 1).Enabled = True
    End Sub


    Private Sub gridControl1_CellButtonClicked(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.GridCellButtonClickedEventArgs) Handles GridControl1.CellButtonClicked
        ' Clearing MyMessage keeps text from an earlier click from being sent. questionvalue is
        ' set to 0 before the Messages dialog opens, and the message is only queued if it is still
        ' 0 afterwards.
        MyMessage = ""
        If acceptpopup = 1 Then
            questionvalue = 0
            Dim message1 As New Messages
            message1.Text = "eyeShare IM - " & e.Button.Text
            message1.ShowDialog()
        End If

        If questionvalue = 0 Then
            Dim IncomingMessage As New Dictionary(Of String, String)

            IncomingMessage.Item("LineNumber") = LineNumber
            IncomingMessage.Item("ObjectNumber") = ObjectNumber
            IncomingMessage.Item("EventNumber") = EventNumber
            IncomingMessage.Item("Tag") = TagString
            IncomingMessage.Item("Subject") = Subject
            ' A Response click sends MyMessage alone; a Decline click with MyMessage "busy" sends
            ' "Decline busy".
            If e.Button.Text = "Response" Then
                IncomingMessage.Item("Body") = MyMessage
            Else
                IncomingMessage.Item("Body") = e.Button.Text + " " + MyMessage
            End If

            IncomingMessageQueue.Enqueue(IncomingMessage)

            Result = e.Button.Text
            Me.Close()
        End If
    End Sub

End Class
