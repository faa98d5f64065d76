''' <summary>
''' A dialog that takes ownership of a batch of incidents through a chosen contact channel. The
''' constructor stores the incident list and applies the shared gradient background, and Load fills
''' the channel list from the module flags. The first button maps the selected channel to a numeric
''' code and sends one server request per item before closing, while the second button just closes.
''' </summary>
Public Class TakeOwnership
    Dim IncidentsNumberList As New List(Of TakeOwnershipItem)
    Public Sub New(ByVal IncidentsNumberList As List(Of TakeOwnershipItem))

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.IncidentsNumberList = IncidentsNumberList
        Me.BackPanel.Appearance.BackColor = Public_Subs.FormBackColor1
        Me.BackPanel.Appearance.BackColor2 = Public_Subs.FormBackColor2
        Me.BackPanel.Appearance.BackGradientStyle = CType(4, Infragistics.Win.GradientStyle)
    End Sub

    Private Sub TakeOwnership_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If EmailModuleExist Then
            Me.UltraComboEditor2.Items.Add("Email")
        End If
        If SMSModuleExist Then
            Me.UltraComboEditor2.Items.Add("SMS")
        End If
        If VoiceModuleExist Then
            Me.UltraComboEditor2.Items.Add("Phone Call")
        End If
        ' Added unconditionally, so the list always has an entry and index 0 is always selected.
        Me.UltraComboEditor2.Items.Add("brilaVik IM")
        If Me.UltraComboEditor2.Items.Count > 0 Then
            Me.UltraComboEditor2.SelectedIndex = 0
        End If
    End Sub

    Private Sub UltraButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UltraButton1.Click

        Dim MessageType As Integer

        ' Each entry Load can add maps to a code from 1 to 4, so "SMS" gives 2.
        Select Case Me.UltraComboEditor2.Text
            Case "Email"
                MessageType = 1
            Case "SMS"
                MessageType = 2
            Case "Phone Call"
                MessageType = 3
            Case "brilaVik IM"
                MessageType = 4
        End Select
        ' All items share the same message type and user, and each gets its own server call.
        For Each TakeOwnershipItem In IncidentsNumberList
            Server.TakeOwnerShip(TakeOwnershipItem.IncidentNumber, MessageType, LoggedInUserNumber, TakeOwnershipItem.EventNumber, Me.ParentForm)
        Next
        Me.Close()


    End Sub

    Private Sub UltraButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UltraButton2.Click
        Me.Close()
    End Sub
End Class
''' <summary>
''' Pairs an integer incident number with a string event number, as passed per item to the server.
''' </summary>
Public Class TakeOwnershipItem
    Public IncidentNumber As Integer
    Public EventNumber As String
    Public Sub New(ByVal IncidentNumber As Integer, ByVal EventNumber As String)
        Me.IncidentNumber = IncidentNumber
        Me.EventNumber = EventNumber
    End Sub

End Class
