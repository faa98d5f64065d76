Imports System.Threading
Imports Syncfusion.Windows.Forms.Grid

''' <summary>
''' Tray form that lists server alerts in GridControl1. Columns: 1 time text, 2 message, 3 status, 4
''' tag, 5 event number, 6 line number, 7 response deadline, 8 object number; columns 4 to 8 are
''' hidden. Timer1 moves incoming server messages into the grid, Timer2 plays sounds, sends
''' acknowledgements and ages rows, and Timer3 sends operator replies. All three tick every second
''' on the UI thread.
''' </summary>
Public Class Form1
    Inherits System.Windows.Forms.Form
    Private systray As New NotifyIcon
    ''' <summary>
    ''' Unlike Timer1 to Timer3, this System.Timers.Timer raises Elapsed on a thread-pool thread, so
    ''' the listener is started off the UI thread.
    ''' </summary>
    Protected tmrMain As System.Timers.Timer
    Dim setting As Settings
    Dim messageForm As Messages
    Dim linescounter As Integer = 0 'counts the lines in grid that have to be empty
    Dim mute As Integer = 0 'indicate that sound alerts should not be played


    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Runs first so that a second copy exits before the timers and the listener start.
        ProcessExist()


        ' Places the form one pixel left of the right edge of the primary working area, at a fixed
        ' y of 410.
        Me.Location = New Point((Screen.PrimaryScreen.WorkingArea.Right - Me.Size.Width) - 1, 410)

        tmrMain = New System.Timers.Timer
        AddHandler tmrMain.Elapsed, AddressOf tmrMain_Elapsed

        tmrMain.Interval = 1000.0 '1 second

        Timer1.Interval = 1000
        Timer3.Interval = 1000
        Timer2.Interval = 1000

        ' The synchronized wrappers replace the fields, so this must run before the timers are
        ' enabled below. Each Enqueue and Dequeue is locked, but a Count check followed by a
        ' Dequeue is still two separate steps.
        OutgoingMessageQueue = Queue.Synchronized(OutgoingMessageQueue)
        IncomingMessageQueue = Queue.Synchronized(IncomingMessageQueue)
        SendServerAcknowledgeMessageQueue = Queue.Synchronized(SendServerAcknowledgeMessageQueue)
        PlayList = Queue.Synchronized(PlayList)

        GridControl1.Properties.BackgroundColor = Color.White
        tmrMain.Enabled = True
        Timer1.Enabled = True
        Timer3.Enabled = True
        Timer2.Enabled = True

        module_post_load()
        LoadConfFile()
        writelog(1, "eyeShare IM Version " & BuildNumber)
        loadtable()
        loadtablefile()


    End Sub

    Private Sub Form_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Time is fixed at 130 and Status at 120, and Message takes the rest; a 520-wide grid
        ' gives 270. This replaces the 140 that loadtable sets for Time.
        GridControl1.ColWidths(1) = 130
        GridControl1.ColWidths(2) = GridControl1.Size.Width - (130 + 120)
        GridControl1.ColWidths(3) = 120

    End Sub
    Public Sub ProcessExist()
        Try
            Dim Process As Object

            Dim instanceexists As Integer

            ' Counts every process whose name contains "eyeshare im", ignoring case. This instance
            ' is one of them, so a second match means another copy is running. WMI errors are
            ' swallowed and startup continues.
            For Each Process In GetObject("winmgmts://localhost").InstancesOf("win32_process")  'Iterate through all the processes looking for duplicates
                If InStr(LCase(Process.name), LCase("eyeshare im")) Then
                    instanceexists = instanceexists + 1
                    If instanceexists > 1 Then ' if a new instance is started it will always be the "last" instance running
                        MsgBox("eyeShare IM is already running", MsgBoxStyle.Critical, "eyeShare IM")
                        End
                    End If
                End If
            Next Process
        Catch
        End Try
    End Sub
    Protected Sub tmrMain_Elapsed(ByVal source As Object, ByVal e As System.Timers.ElapsedEventArgs)
        tmrMain.Enabled = False 'tmrMain_Elapsed is a function that starts a socket server.  Disabling the timer keeps from having the server start more than once and making this timer only fire once.
        StartListener()
    End Sub
    Private Sub StartListener()
        Try 'After the server is started, start the listener in a new thread.
            AsynchronousSocketListener.StartListening()
        Catch
            writelog(1, "Unable to start server sockets " & Err.Description)
        End Try
    End Sub
    Sub loadtable()

        Dim rcMenu As New System.Windows.Forms.ContextMenu
        Dim rcItem As New System.Windows.Forms.MenuItem

        rcMenu.MenuItems.Add("Show", New System.EventHandler(AddressOf openviewer))
        rcMenu.MenuItems.Add("Exit", New System.EventHandler(AddressOf exitapp))

        systray.ContextMenu = rcMenu
        systray.Icon = My.Resources.favicon

        Dim myimage As Image = My.Resources.Renvelin_LOGO
        RibbonControlAdv1.MenuButtonImage = myimage
        RibbonControlAdv1.QuickPanelVisible = False


        GridControl1(0, 1).Text = "Time"
        GridControl1(0, 2).Text = "Message"
        GridControl1(0, 3).Text = "Status"

        Me.AcceptButton.Enabled = False
        Me.DeclineButton.Enabled = False
        Me.MessageButton.Enabled = False
        Me.ClearButton.Enabled = False

        GridControl1.ColWidths(1) = 140
        GridControl1.ColWidths(2) = GridControl1.Size.Width - (140 + 120)
        GridControl1.ColWidths(3) = 120

        GridControl1.Model.Cols.Hidden(4) = True    'Str2 Field
        GridControl1.Model.Cols.Hidden(5) = True    'Str3 Field
        GridControl1.Model.Cols.Hidden(6) = True   'Int1 Field
        GridControl1.Model.Cols.Hidden(7) = True   'Int2 Field
        GridControl1.Model.Cols.Hidden(8) = True   'Int3 Field
        GridControl1.Cols.HeaderCount = -1
        GridControl1.Model.Cols.Hidden(0) = True
        GridControl1.ListBoxSelectionMode = SelectionMode.One
        GridControl1.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Disabled
        Dim intcount As Integer = 0

        'loading appears odd but this is just loop for the number of history rows we want to load so the grid never goes empty. could just as easily be hard coded


        For intcount = 1 To 10
            ' Placeholder rows have an empty message, column 7 set to now, and cells 1 to 3
            ' disabled. AddLine reuses them, and Timer2_Tick skips them.
            GridControl1.Rows.InsertRange(1, 1)
            GridControl1(1, 7).CellValue = Now
            GridControl1(1, 1).Enabled = False
            GridControl1(1, 2).Enabled = False
            GridControl1(1, 3).Enabled = False
        Next intcount
    End Sub


    Private Sub openviewer(ByVal sender As System.Object, ByVal e As System.EventArgs)
        systray.Visible = False
        Me.Show()
    End Sub
    Private Sub exitapp(ByVal sender As System.Object, ByVal e As System.EventArgs)
        systray.Visible = False
        Application.Exit()
    End Sub


    Public Sub AddLine(ByVal Message As String, _
                        ByVal Statuse As Integer, _
                        ByVal tag As String, _
                        ByVal eventnumber As String, _
                        ByVal linenumber As Integer, _
                        ByVal timeout As String, _
                        ByVal usernumber As Integer, _
                        ByVal spelled As String, _
                        ByVal ResponseKeys As Array, _
                        ByVal FileName As String)

        linescounter = linescounter + 1 ' we get a line so we count it as in use

        If popup = 1 Then ' popup checkbox was selected so form will open on top of everything - this code gets around the popup and then release tricks. Also used by the handler, See Handler Popup code.
            Me.Show()
            Me.TopMost = True
            Me.Focus()
            Me.TopMost = False
        End If

        Message = Microsoft.VisualBasic.Trim(Message)


        Dim myDelimiter As String = vbCrLf
        Dim myArray As Array = Split(Message, myDelimiter)
        ' mycount is the number of CRLF-separated lines plus one for each line longer than 50
        ' characters. For example, "Pump A" followed by CRLF and a 60-character line gives 2
        ' lines, one of them long, so mycount is 3.
        Dim mycount As Integer = myArray.Length ' returns the number of caret returns in the message this allows you to know how many rows are needed.
        Dim line As String
        Dim linecount As Integer

        For Each line In myArray ' go through the array looking for rows that are longer than 50 characters and increase the rowcounter if found so the message display is sized properly
            If Microsoft.VisualBasic.Len(line) > 50 Then mycount = mycount + 1
        Next line

        'find out if there is at least 1 free row to put the 

        'messages IN
        Dim foundrow As Integer
        foundrow = 0

        Dim maxcounter As Integer
        maxcounter = 0

        ' A row is reused only when the grid holds exactly 10 rows and one has an empty message,
        ' as placeholders do. RemoveRange takes a first and last row, so only row 10 is dropped
        ' before the insert at the top, keeping 10 rows. Otherwise the grid grows until
        ' Timer2_Tick trims it to historyrecords.
        If GridControl1.RowCount = 10 Then
            For maxcounter = 1 To GridControl1.RowCount
                If GridControl1(maxcounter, 2).CellValue = "" Then
                    'keep 10 rows always so message just over writes empties
                    foundrow = maxcounter
                    Exit For
                End If
            Next maxcounter
        End If
        If foundrow > 0 Then GridControl1.Rows.RemoveRange(10, 10)
        'This code removes the extra rows from the bottom.  The insert code below "adds" a new line but really it's just overwriting the last eleent with the new info so we don't have a constantly growing table.
        Dim chosen As Integer = get_selected_row() ' the row the operator chose, 0 for none
        GridControl1.Rows.InsertRange(1, 1)
        ' The selection moves down with the chosen event; with none chosen, the new one is chosen.
        GridControl1.Selections.Clear()
        GridControl1.Selections.Add(GridRangeInfo.Row(chosen + 1))

        GridControl1(1, 1).Enabled = False
        GridControl1(1, 2).Enabled = False
        GridControl1(1, 3).Enabled = False

        Dim height As Integer = GridControl1.RowHeights(1)
        ' The loop adds the starting height mycount times, so the row ends at (mycount + 1) times
        ' its original height. With mycount 3, a 21-pixel row becomes 84.
        If mycount > 1 Then
            For linecount = 1 To mycount 'each different message line rsulted in row being inserted so each requires it's own row height double the original sice its bigger. this allows for muli line display in grid
                GridControl1.RowHeights(1) = GridControl1.RowHeights(1) + height
            Next linecount
        End If
        Dim char2delete As Boolean
        char2delete = False
        Dim counter As Integer
        ' Each marker "%v:", "%V:", "%m:" or "%M:" becomes "(", and the next "%" becomes ")". For
        ' example, "Level %v:42% high" is shown as "Level (42) high". A "%" with no open marker
        ' stays as it is. The loop limit is the starting length, and Mid past the shortened end
        ' returns "".
        For counter = 1 To Len(Message)
            If Mid(Message, counter, 3) = "%v:" Or Mid(Message, counter, 3) = "%V:" Or Mid(Message, counter, 3) = "%m:" Or Mid(Message, counter, 3) = "%M:" Then
                If counter > 1 Then
                    Message = Mid(Message, 1, counter - 1) & "(" & Mid(Message, counter + 3, Len(Message))
                Else
                    Message = "(" & Mid(Message, counter + 3, Len(Message))
                End If
                char2delete = True
            End If
            If Mid(Message, counter, 1) = "%" And char2delete = True Then
                char2delete = False
                Message = Mid(Message, 1, counter - 1) & ")" & Mid(Message, counter + 1, Len(Message))
            End If
        Next counter

        Dim myculture As New System.Globalization.CultureInfo(System.Threading.Thread.CurrentThread.CurrentCulture.Name)
        ' Column 1 holds this culture-formatted text, not a Date. Timer2_Tick converts it back
        ' with DateAdd, so it must parse in the culture in effect then, including after a reload
        ' from the data file.
        Dim msgtime As String = Now.ToString("G", myculture)

        GridControl1(1, 1).CellValue = msgtime
        GridControl1(1, 2).CellValue = Message

        ' The response keys live only in this Tag. savedate does not write them, so rows loaded
        ' from the file have Nothing here, and GridControl1_CellClick enables both buttons for
        ' them.
        GridControl1(1, 1).Tag = ResponseKeys

        Select Case Statuse
            Case 0 'not required
                GridControl1(1, 3).CellValue = "No Response Required"
                GridControl1(1, 1).TextColor = Color.Blue
                GridControl1(1, 2).TextColor = Color.Blue
                GridControl1(1, 3).TextColor = Color.Blue
            Case 1 'expect return
                GridControl1(1, 3).CellValue = "Waiting For Response"
                GridControl1(1, 1).TextColor = Color.Red
                GridControl1(1, 2).TextColor = Color.Red
                GridControl1(1, 3).TextColor = Color.Red
            Case 2 'Interactive response required
                GridControl1(1, 3).CellValue = "Waiting For Response"
                GridControl1(1, 1).TextColor = Color.Purple
                GridControl1(1, 2).TextColor = Color.Purple
                GridControl1(1, 3).TextColor = Color.Purple
        End Select


        GridControl1(1, 4).CellValue = tag
        GridControl1(1, 5).CellValue = eventnumber
        GridControl1(1, 6).CellValue = linenumber
        ' Val of an empty or non-numeric timeout is 0, which makes the deadline now; "300" gives
        ' five minutes from now. Timer2_Tick changes "Waiting For Response" to "No Response" once
        ' this date is past.
        GridControl1(1, 7).CellValue = DateAdd(DateInterval.Second, Val(timeout), Now) 'By adding the val of timeout to now()  i can tell what the time out date is.
        GridControl1(1, 8).CellValue = usernumber
        Dim response As String
        ' Every key overwrites both buttons, so only the last key decides. Keys {"Response",
        ' "Info"} leave both buttons disabled.
        For Each response In ResponseKeys
            If response = "Decline" Or response = "Response" Then
                AcceptButton.Enabled = True
                DeclineButton.Enabled = True
            Else
                AcceptButton.Enabled = False
                DeclineButton.Enabled = False

            End If
        Next
        ' With an event already chosen, the buttons are set again for it.
        If chosen > 0 Then GridControl1_CellClick(GridControl1, Nothing)

        ' Mute only stops new entries being queued. ToolStripButton1_Click stops the current sound
        ' but leaves anything already in PlayList to play.
        If (soundalert = 1) And (mute = 0) Then PlayList.Enqueue("Alarm")
        If (speechmessage = 1) And (mute = 0) Then
            Dim repeatcounter As Integer
            ' The alarm is queued ahead of the spoken file, and the file is queued messagerepeat
            ' times; a value of 0 or less queues none.
            For repeatcounter = 1 To messagerepeat
                PlayList.Enqueue(FileName)
            Next repeatcounter
        End If

    End Sub
    Public Sub ProcessRequest(ByVal FileName As String)
        ' The name "Alarm" is reserved for alertfile. Any other name is resolved under WavePath by
        ' Path.Combine, which returns a rooted FileName unchanged.
        Select Case FileName
            Case "Alarm"
                'play alarm
                playfilemessage(alertfile)
            Case Else
                Dim strFileName As String = System.IO.Path.Combine(WavePath, FileName)
                playfilemessage(strFileName)
        End Select
    End Sub
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Try
            ' At most one PlayList item starts per tick, and only while nothing is playing.
            ' ProcessRequest, and with it WaveExCtrl1.Play, runs on a thread-pool thread.
            If PlayList.Count > 0 And WaveExCtrl1.IsPlaying = False Then ThreadPool.QueueUserWorkItem(AddressOf ProcessRequest, PlayList.Dequeue)
        Catch
        End Try

        Try
            Dim rdic As Dictionary(Of String, String) 'This queue holds messages from actign to the eyeShareserverservice indicating that the message has been sent to renvelin.
            ' Only what waits at this tick is tried, so a failed item waits for the next tick.
            Dim waiting As Integer = SendServerAcknowledgeMessageQueue.Count
            While waiting > 0
                waiting -= 1
                rdic = DirectCast(SendServerAcknowledgeMessageQueue.Dequeue, Dictionary(Of String, String))
                Dim Acknowledge As String = ""
                rdic("ReplayMode") = "AlertSent" 'This queue tells eyeShareserverservice to reply 
                ' An item leaves this queue only when the server answers exactly "ok" in
                ' lowercase, or when its TimeoutDate, parsed in the current culture, is already
                ' past. TimeoutDate is never set in this file, so it must arrive with the message.
                ' A missing key lands in the Catch below after the item was dequeued.
                If CDate(rdic("TimeoutDate")) > Now Then 'If the event has timed out then pull it off the queue but no reason to send it on to eyeShare.
                    Try
                        ' Timer3_Tick takes the same lock, so an acknowledgement and a reply never
                        ' use the server channel at once. An exception leaves Acknowledge as "",
                        ' which counts as a failure.
                        SyncLock (ChannelLock)
                            Acknowledge = AsynchronousSocketListener.EyeShareServer.DoActionCallback(New ModuleComm.Commons.DataContracts.SerializableDictionary(rdic))   'this is how the server gives us the message from renvelin
                        End SyncLock
                    Catch
                    End Try
                    'Acknowledge "OK" means the message was successfully sent to eyeShare.  However, eyeShare may be down and the message may not get passed to AssetWise.  
                    'This is a way to know that it at the least got successfullt passed to eyeShareserverservice.
                    If Acknowledge <> "ok" Then
                        SendServerAcknowledgeMessageQueue.Enqueue(rdic)
                    End If
                End If
            End While
        Catch
            writelog(2, "Error timer6 " & Err.Description)
        End Try

        Dim counter2 As Integer
        For counter2 = 1 To GridControl1.RowCount
            If GridControl1(counter2, 2).CellValue <> "" Then
                ' Placeholder rows with an empty message are skipped. Status and colour age
                ' separately: status uses the deadline in column 7, while colour uses
                ' messagetimeout seconds after the time text in column 1.
                If (GridControl1(counter2, 3).CellValue = "Waiting For Response") And (GridControl1(counter2, 7).CellValue < Now) Then
                    GridControl1(counter2, 3).CellValue = "No Response"
                End If
                If DateAdd("s", messagetimeout, GridControl1(counter2, 1).CellValue) < Now Then 'if the original message is older than the timeout now then it is an old message and we should paint it black beacuse no responses are allowed and make it unselectable but dont change the response status because a response can still be active. 
                    GridControl1(counter2, 1).TextColor = Color.Black
                    GridControl1(counter2, 2).TextColor = Color.Black
                End If
            End If
        Next counter2

        If GridControl1.RowCount > 0 And linescounter > 0 Then
            ClearButton.Enabled = True
        Else
            ClearButton.Enabled = False
        End If

        ' With historyrecords at 50 and 53 rows in the grid, rows 51 to 53 are removed.
        If GridControl1.RowCount > historyrecords Then ' we have more records in the grid then we keep for history
            GridControl1.Rows.RemoveRange(historyrecords + 1, GridControl1.RowCount)
        End If

        For counter2 = 0 To GridControl1.RowCount - 1
            ' A waiting row whose message is exactly "eyeshare test 1" or "eyeshare test 2" is
            ' answered automatically with the same reply the Response button sends. The reply
            ' carries whatever MyMessage holds at that moment.
            If (GridControl1(counter2, 2).CellValue = "eyeshare test 1" Or GridControl1(counter2, 2).CellValue = "eyeshare test 2") And (GridControl1(counter2, 3).CellValue = "Waiting For Response") Then
                'directly copied code from grid control click
                GridControl1(counter2, 3).CellValue = "Response"
                GridControl1(counter2, 3).TextColor = Color.Green
                Me.MessageButton.Enabled = True
                Me.AcceptButton.Enabled = False
                Me.DeclineButton.Enabled = False

                Dim changedic As Dictionary(Of String, String)
                changedic = New Dictionary(Of String, String)
                changedic("LineNumber") = GridControl1(counter2, 6).CellValue
                changedic("ObjectNumber") = GridControl1(counter2, 8).CellValue
                changedic("EventNumber") = GridControl1(counter2, 5).CellValue
                changedic("Tag") = GridControl1(counter2, 4).CellValue
                changedic("Subject") = GridControl1(counter2, 4).CellValue
                changedic("Body") = MyMessage
                IncomingMessageQueue.Enqueue(changedic)
            End If
        Next
    End Sub
    Private Sub HideButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HideButton.Click
        Me.Hide()
        systray.Visible = True
    End Sub
    Private Sub SettingsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingsButton.Click
        Dim setting As New Settings
        Settings.ShowDialog()
    End Sub
    Private Sub RibbonControlAdv1_OfficeMenu_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles RibbonControlAdv1.OfficeMenu.ItemClicked
        exitapplication()
    End Sub

    'accept button pushed
    Private Sub AcceptButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AcceptButton.Click
        MyMessage = ""

        Dim counter As Integer = get_selected_row.ToString

        Me.WaveExCtrl1.PlayStop()

        Dim message As Messages
        ' questionvalue is reset to 0 before the dialog, and only 0 afterwards lets the reply go
        ' out. Without the popup, the last stored value decides.
        If acceptpopup = 1 Then 'show pop up form for comments. value 0=Acknowledged, 1 = disagree, 2 = cancel post popup
            questionvalue = 0
            message = New Messages
            message.Text = "eyeShare IM - Response"
            message.ShowDialog()
        End If

        If questionvalue = 0 Then
            GridControl1(counter, 3).CellValue = "Response"
            GridControl1(counter, 3).TextColor = Color.Green
            Me.MessageButton.Enabled = True
            Me.AcceptButton.Enabled = False
            Me.DeclineButton.Enabled = False

            ' Every reply carries these keys. Column 4 is sent as both Tag and Subject, and column
            ' 8 as ObjectNumber. Timer3_Tick adds ReplayMode and Retries before sending.
            Dim changedic As Dictionary(Of String, String)
            changedic = New Dictionary(Of String, String)
            changedic("LineNumber") = GridControl1(counter, 6).CellValue
            changedic("ObjectNumber") = GridControl1(counter, 8).CellValue
            changedic("EventNumber") = GridControl1(counter, 5).CellValue
            changedic("Tag") = GridControl1(counter, 4).CellValue
            changedic("Subject") = GridControl1(counter, 4).CellValue
            changedic("Body") = MyMessage
            IncomingMessageQueue.Enqueue(changedic)

        End If
    End Sub
    ''' <summary>
    ''' An empty path or a missing file plays nothing, and playback errors are swallowed.
    ''' </summary>
    Public Sub playfilemessage(ByVal alertfile As String)
        If (alertfile <> "") And System.IO.File.Exists(alertfile) Then
            Try
                Me.WaveExCtrl1.Play(alertfile)
            Catch ex As Exception

            End Try
        End If
    End Sub
    ''' <summary>
    ''' Takes the first selected range and drops the first character of its text; the rest must
    ''' convert to the row number. With no selection, the function returns its default of 0. A
    ''' conversion error is swallowed and also returns 0, which is the hidden header row.
    ''' </summary>
    Public Function get_selected_row() As Integer

        'This code determins qhich row has been clicked in the message grid
        Try
            Dim rngInfo As GridRangeInfo
            Dim rngList As GridRangeInfoList
            GridControl1.Selections.GetSelectedRanges(rngList, True)
            For Each rngInfo In rngList
                Return Mid(rngInfo.ToString(), 2, Len(rngInfo.ToString()))
            Next
        Catch

        End Try

    End Function
    Private Sub MessageButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MessageButton.Click
        Dim counter As Integer
        Dim message As New Messages
        message.Text = "eyeShare IM - Message"
        MyMessage = ""
        message.ShowDialog()
        ' An empty text sends nothing.
        If MyMessage <> "" Then
            counter = get_selected_row.ToString
            Dim changedic As Dictionary(Of String, String)
            changedic = New Dictionary(Of String, String)
            changedic("LineNumber") = GridControl1(counter, 6).CellValue
            changedic("ObjectNumber") = GridControl1(counter, 8).CellValue
            changedic("EventNumber") = GridControl1(counter, 5).CellValue
            changedic("Tag") = GridControl1(counter, 4).CellValue
            changedic("Subject") = GridControl1(counter, 4).CellValue
            changedic("Body") = MyMessage
            IncomingMessageQueue.Enqueue(changedic)

        End If
    End Sub
    ''' <summary>
    ''' Result is cleared first, so it stays empty if the dialog closes without a choice. Any choice
    ''' other than "Decline" is shown as "Response".
    ''' </summary>
    Private Sub GridControl1_CellDoubleClick(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.GridCellClickEventArgs) Handles GridControl1.CellDoubleClick
        'User double cliked on grid row

        If GridControl1(e.RowIndex, 3).CellValue = "Waiting For Response" Then
            'Show response message
            Result = ""
            Dim cellreader As New CellInfo
            cellreader.LineNumber = GridControl1(e.RowIndex, 6).CellValue
            cellreader.TagString = GridControl1(e.RowIndex, 4).CellValue
            cellreader.ObjectNumber = GridControl1(e.RowIndex, 8).CellValue
            cellreader.EventNumber = GridControl1(e.RowIndex, 5).CellValue
            cellreader.RichTextBox1.Text = GridControl1(e.RowIndex, 2).CellValue
            cellreader.ResponseKeys = GridControl1(e.RowIndex, 1).Tag
            cellreader.Subject = GridControl1(e.RowIndex, 4).CellValue
            cellreader.ShowDialog()
            If Result <> "" Then
                If Result = "Decline" Then
                    GridControl1(e.RowIndex, 3).CellValue = "Decline"
                    GridControl1(e.RowIndex, 3).TextColor = Color.Blue
                Else
                    GridControl1(e.RowIndex, 3).CellValue = "Response"
                    GridControl1(e.RowIndex, 3).TextColor = Color.Green
                End If
                Me.MessageButton.Enabled = True
                Me.AcceptButton.Enabled = False
                Me.DeclineButton.Enabled = False
            End If
        End If
    End Sub

    Private Sub GridControl1_CellClick(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.GridCellClickEventArgs) Handles GridControl1.CellClick
        Dim gnumber As Integer = get_selected_row()
        Dim ResponseKeys As Array = GridControl1(gnumber, 1).Tag
        Dim Processresponse As String
        If GridControl1(gnumber, 3).CellValue = "Waiting For Response" Then

            If Not ResponseKeys Is Nothing Then
                ' An empty key list is treated like a missing one and enables both buttons.
                If ResponseKeys.Length = 0 Then
                    Me.AcceptButton.Enabled = True
                    Me.DeclineButton.Enabled = True
                Else
                    For Each Processresponse In ResponseKeys
                        If Processresponse = "Response" Then Me.AcceptButton.Enabled = True
                        If Processresponse = "No Response" Or Processresponse = "Decline" Then Me.DeclineButton.Enabled = True
                    Next
                End If
            Else 'if responsekeys is nothing then this is an old message not interactive so add both buttons for backward compatibility
                Me.AcceptButton.Enabled = True
                Me.DeclineButton.Enabled = True
            End If
        Else
            Me.AcceptButton.Enabled = False
            Me.DeclineButton.Enabled = False
        End If
        If GridControl1(gnumber, 3).CellValue = "Response" Then
            'leave open a response can occur up until the number of hours set by the user
            Me.MessageButton.Enabled = True
        Else
            Me.MessageButton.Enabled = False
        End If
    End Sub
    Private Sub DeclineButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeclineButton.Click
        MyMessage = ""
        Dim counter As Integer

        counter = get_selected_row.ToString

        Me.WaveExCtrl1.PlayStop()

        Dim message As Messages
        If declinepopup = 1 Then  '0=Acknowledged, 1 = disagree, 2 = cancel post popup
            questionvalue = 0
            message = New Messages
            message.Text = "eyeShare IM - Decline"
            message.ShowDialog()
        End If

        If questionvalue = 0 Then
            GridControl1(counter, 3).CellValue = "Decline"
            GridControl1(counter, 3).TextColor = Color.Blue
            Me.AcceptButton.Enabled = False
            Me.DeclineButton.Enabled = False
            Me.MessageButton.Enabled = False

            Dim changedic As Dictionary(Of String, String)
            changedic = New Dictionary(Of String, String)
            changedic("LineNumber") = GridControl1(counter, 6).CellValue
            changedic("ObjectNumber") = GridControl1(counter, 8).CellValue
            changedic("EventNumber") = GridControl1(counter, 5).CellValue
            changedic("Tag") = GridControl1(counter, 4).CellValue
            changedic("Subject") = GridControl1(counter, 4).CellValue
            ' Only the "Decline " prefix on Body marks this reply as a decline.
            changedic("Body") = "Decline " & MyMessage
            IncomingMessageQueue.Enqueue(changedic)
        End If
    End Sub
    Private Sub ClearButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearButton.Click
        Dim response As Integer
        response = MsgBox("Clear Messages?", MsgBoxStyle.OkCancel, "eyeShare IM")
        ' 1 is MsgBoxResult.Ok.
        If response = 1 Then
            If System.IO.File.Exists(DataFilePath) Then
                System.IO.File.Delete(DataFilePath)
            End If
            ' The 10 placeholder rows are rebuilt so AddLine can reuse them again.
            GridControl1.Rows.RemoveRange(1, GridControl1.RowCount)
            Me.ClearButton.Enabled = False
            Dim intcount As Integer = 0

            'loading appears odd but this is just loop for the number of history rows we want to load so the grid never goes empty. could just as easily be hard coded

            For intcount = 1 To 10
                GridControl1.Rows.InsertRange(1, 1)
                GridControl1(1, 7).CellValue = Now
                GridControl1(1, 1).Enabled = False
                GridControl1(1, 2).Enabled = False
                GridControl1(1, 3).Enabled = False
            Next intcount
            linescounter = 0 ' the grid is empty of messages
        End If
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Select Case mute
            Case 0
                mute = 1 'mute on
                Me.ToolStripButton1.Image = My.Resources.kmixdocked_mute_32
                Me.WaveExCtrl1.PlayStop()
            Case 1
                mute = 0 'mute off
                Me.ToolStripButton1.Image = My.Resources.player_volume_32
        End Select
    End Sub


    Private Sub Form1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Only this path saves the history. The tray menu Exit in exitapp calls Application.Exit
    ''' without savedate.
    ''' </summary>
    Public Sub exitapplication()
        savedate()
        Application.Exit()
    End Sub
    ''' <summary>
    ''' Each row is written as its 8 cells, each followed by "&lt;elcValue&gt;", then
    ''' "&lt;elcValueLine&gt;" and CRLF. Message text may contain CRLF, but not either marker, or
    ''' loadtablefile splits it wrongly.
    ''' </summary>
    Public Sub savedate()
        Dim info As String = ""
        Dim counter As Integer = 0
        For counter = 1 To GridControl1.RowCount
            info = info & GridControl1(counter, 1).CellValue.ToString & "<elcValue>"
            info = info & GridControl1(counter, 2).CellValue.ToString & "<elcValue>"
            info = info & GridControl1(counter, 3).CellValue.ToString & "<elcValue>"
            info = info & GridControl1(counter, 4).CellValue.ToString & "<elcValue>"
            info = info & GridControl1(counter, 5).CellValue.ToString & "<elcValue>"
            info = info & GridControl1(counter, 6).CellValue.ToString & "<elcValue>"
            info = info & GridControl1(counter, 7).CellValue.ToString & "<elcValue>"
            info = info & GridControl1(counter, 8).CellValue.ToString & "<elcValue>"
            info = info & "<elcValueLine>" & vbCrLf
        Next counter
        Try
            ' The old file is deleted before writing and all errors are swallowed, so a failed
            ' write leaves no history file.
            If System.IO.File.Exists(DataFilePath) Then
                System.IO.File.Delete(DataFilePath)
            End If
            System.IO.File.AppendAllText(DataFilePath, info)
        Catch
        End Try
    End Sub


    ''' <summary>
    ''' Must run after loadtable, because RemoveRange(1, 10) removes the placeholder rows that
    ''' loadtable creates.
    ''' </summary>
    Public Sub loadtablefile()
        Dim data As String = ""
        Dim reader As System.IO.StreamReader
        Dim myException As Exception
        Try
            If System.IO.File.Exists(DataFilePath) Then
                reader = New System.IO.StreamReader(DataFilePath)
                data = reader.ReadToEnd
                reader.Close()
            End If
        Catch myException
            'an error reading the file
        End Try

        If data <> "" Then
            Dim myDelimiter As String = "<elcValueLine>" & vbCrLf
            Dim myArray As Array = Split(data, myDelimiter)
            Dim line As String = ""
            GridControl1.Rows.RemoveRange(1, 10) 'remove the place holde rows
            ' The text ends with the row delimiter, so Split yields one more element than there
            ' are saved rows. For example, 3 rows give 4 elements and 4 inserted rows, and the
            ' last row stays empty.
            GridControl1.Rows.InsertRange(1, myArray.Length) ' put back the right number 
            Dim linecount As Integer = 1
            Dim column As String
            Dim columncount As Integer
            Dim rawdata As Array
            Dim linecount1 As Integer
            For Each line In myArray
                If Trim(line) <> "" Then
                    rawdata = Split(line, "<elcValue>")
                    column = ""
                    columncount = 1
                    ' Each line splits into 9 parts because every field ends with "<elcValue>".
                    ' The check after the eighth column drops the trailing empty part.
                    For Each column In rawdata
                        GridControl1(linecount, columncount).CellValue = column
                        columncount = columncount + 1
                        If columncount > 8 Then Exit For
                    Next
                    Select Case GridControl1(linecount, 3).CellValue
                        Case "No Response Required"
                            GridControl1(linecount, 3).TextColor = Color.Blue
                        Case "Waiting For Response"
                            GridControl1(linecount, 3).TextColor = Color.Red
                        Case "No Response"
                            GridControl1(linecount, 3).TextColor = Color.Red
                        Case "Decline"
                            GridControl1(linecount, 3).TextColor = Color.Blue
                        Case "Response"
                            GridControl1(linecount, 3).TextColor = Color.Green
                    End Select
                    If GridControl1(linecount, 7).CellValue <> "" Then
                        If DateAdd("s", messagetimeout, GridControl1(linecount, 7).CellValue) < Now Then
                            GridControl1(linecount, 1).TextColor = Color.Black
                            GridControl1(linecount, 2).TextColor = Color.Black
                        Else
                            GridControl1(linecount, 1).TextColor = Color.Red
                            GridControl1(linecount, 2).TextColor = Color.Red
                        End If
                    End If
                    ' Unlike AddLine, only CRLF breaks count here, and long lines add no height.
                    Dim mylines() As String = Split(GridControl1(linecount, 2).CellValue, vbCrLf)
                    Dim mycount As Integer = mylines.Length
                    Dim height As Integer = GridControl1.RowHeights(linecount)
                    If mycount > 1 Then
                        For linecount1 = 1 To mycount
                            GridControl1.RowHeights(linecount) = GridControl1.RowHeights(linecount) + height
                        Next
                    End If
                    GridControl1(linecount, 1).Enabled = False
                    GridControl1(linecount, 2).Enabled = False
                    GridControl1(linecount, 3).Enabled = False
                    linecount = linecount + 1
                End If
            Next line
            ' linecount ends one past the last filled row, for example 4 after 3 rows. Only
            ' whether it is above 0 matters, for ClearButton.
            linescounter = linecount
        End If
    End Sub

    Private Sub gridControl1_QueryColWidth(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.GridRowColSizeEventArgs) Handles GridControl1.QueryColWidth
        ' Column 0 is forced to width 0 whatever ColWidths says.
        If e.Index = 0 Then
            e.Size = 0
            e.Handled = True
        End If

    End Sub
    Private Sub gridControl1_ResizingColumns(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.GridResizingColumnsEventArgs) Handles GridControl1.ResizingColumns

        ' Dragging any column, and any resize touching column 0, is cancelled, so widths come only
        ' from code.
        If e.Reason = GridResizeCellsReason.ColumnsDragResize Or _
          e.Columns.IntersectsWith(GridRangeInfo.Col(0)) Then
            e.Cancel = True
        End If

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim smdic As Dictionary(Of String, String) 'This queue is used to hold Message sent from Renvelin before being put into the viewer
        ' A missing key, or a non-integer in RespondRequired, LineNumber or ObjectNumber, throws
        ' after the item was dequeued.
        While OutgoingMessageQueue.Count > 0
            smdic = DirectCast(OutgoingMessageQueue.Dequeue, Dictionary(Of String, String))
            Dim myDelimiter As String = "<VBCRLF>"
            ' ResponseKeys arrive as one string with the literal "<VBCRLF>" between keys.
            Dim myArray As Array = Split(smdic("ResponseKeys"), myDelimiter)

            AddLine(smdic("Body"), _
                    CInt(smdic("RespondRequired")), _
                    smdic("Tag"), _
                    smdic("EventNumber"), _
                    CInt(smdic("LineNumber")), _
                    smdic("Timeout"), _
                    CInt(smdic("ObjectNumber")), _
                    smdic("Spelled"), _
                    myArray, _
                    smdic("FileName"))
            ' The message is queued for acknowledgement only after AddLine, so "AlertSent" follows
            ' the row reaching the grid.
            SendServerAcknowledgeMessageQueue.Enqueue(smdic)
        End While
    End Sub

    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Dim rdic As Dictionary(Of String, String) 'The queue is filled with the information from the viewer when the user click on accept or decline.  This is how the information is passed back to Renvelin.  
        ' Only what waits at this tick is tried, so a failed reply waits for the next tick.
        Dim waiting As Integer = IncomingMessageQueue.Count
        While waiting > 0
            waiting -= 1
            rdic = DirectCast(IncomingMessageQueue.Dequeue, Dictionary(Of String, String))
            Dim Acknowledge As String = ""
            rdic("ReplayMode") = "SendingToServer" 'This queue tells eyeShareserverservice to reply 
            If rdic.ContainsKey("Retries") Then
                rdic("Retries") = rdic("Retries") + 1
            Else
                rdic("Retries") = 1
            End If
            Try
                SyncLock (ChannelLock)
                    Acknowledge = AsynchronousSocketListener.EyeShareServer.DoActionCallback(New ModuleComm.Commons.DataContracts.SerializableDictionary(rdic))   'this is how the server gives us the message from renvelin
                End SyncLock
            Catch
            End Try
            If Acknowledge <> "ok" Then 'If the message was not sent then put back in the queue for the next tick
                ' Retries is stored as text and compared as a number. The first attempt sets it to
                ' 1, so a reply gets at most 3 attempts, one a tick, and is then dropped.
                If rdic("Retries") < 3 Then IncomingMessageQueue.Enqueue(rdic)
            End If
        End While
    End Sub

End Class
