Imports OperationsManager

''' <summary>
''' The module's link to the Operations Manager server: it connects with the module's account, keeps the
''' module's connector there, and reads the open alerts, each once. In polling mode an alert is taken by
''' the connector; in the custom field mode it is marked in the custom field the console names, and its
''' recovery (the alert closed) is read once in turn.
''' </summary>
Public Class SCOM
    Private Const ConnectorName As String = "brilaVik Operations Manager Server"
    Private Const Forwarded As String = "Forwarded to brilaVik"
    Private Const Recovered As String = "Recovered in brilaVik"
    Private Group As ManagementGroup

    Public Function OpsMgrinitialize(ByVal Domain As String, ByVal UserName As String, ByVal Password As String, ByVal Server As String, ByRef msg As String) As Boolean
        Try
            Group = New ManagementGroup(Server, Domain, UserName, Password)
            Return True
        Catch ex As Exception
            Group = Nothing
            msg = "Unable to connect to Microsoft Operations Manager " & Server & ": " & ex.Message
            Return False
        End Try
    End Function

    Public Function OpsMgrCreate(ByRef msg As String) As Boolean
        Try
            If Not Group.HasConnector(ConnectorName) Then Group.AddConnector(ConnectorName)
            msg = "connector " & ConnectorName & " created"
            Return True
        Catch ex As Exception
            msg = "Unable to create the connector " & ex.Message
            Return False
        End Try
    End Function

    Public Function OpsMgrRemove(ByRef msg As String) As Boolean
        Try
            If Not Group.HasConnector(ConnectorName) Then Return False
            Group.RemoveConnector(ConnectorName)
            msg = "connector " & ConnectorName & " removed"
            Return True
        Catch ex As Exception
            msg = "Unable to remove the connector " & ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The open alerts that the connector has not taken yet; it takes them. Nothing when the server
    ''' cannot be read.
    ''' </summary>
    Public Function GetOpenAlerts() As List(Of String)
        Return TakeOpenAlerts("ConnectorId", ConnectorName)
    End Function

    ''' <summary>
    ''' The open alerts whose custom field is still empty; the field is marked.
    ''' </summary>
    Public Function GetOpenAlerts2(ByVal field As String) As List(Of String)
        Return TakeOpenAlerts(field, Forwarded)
    End Function

    ''' <summary>
    ''' The open alerts whose field is still empty, each marked with the value as it is taken. Nothing when
    ''' the server cannot be read.
    ''' </summary>
    Private Function TakeOpenAlerts(ByVal field As String, ByVal value As String) As List(Of String)
        Try
            Dim alerts As New List(Of String)
            For Each alert As Dictionary(Of String, String) In Group.GetAlerts()
                If alert("ResolutionState") <> "Closed" AndAlso (Not alert.ContainsKey(field) OrElse alert(field) = "") Then
                    alert(field) = value
                    Group.Update(alert)
                    alerts.Add(AlertText(alert))
                End If
            Next
            Return alerts
        Catch ex As Exception
            writelog(2, "Unable to read the open alerts " & ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The list with the recoveries added: the closed alerts whose custom field says they were sent.
    ''' </summary>
    Public Function GetRecovery(ByVal field As String, ByVal list As List(Of String)) As List(Of String)
        If list Is Nothing Then Return Nothing
        Try
            For Each alert As Dictionary(Of String, String) In Group.GetAlerts()
                If alert("ResolutionState") = "Closed" AndAlso alert.ContainsKey(field) AndAlso alert(field) = Forwarded Then
                    alert(field) = Recovered
                    Group.Update(alert)
                    list.Add("Recovery: " & AlertText(alert))
                End If
            Next
            Return list
        Catch ex As Exception
            writelog(2, "Unable to read the closed alerts " & ex.Message)
            Return Nothing
        End Try
    End Function

    Private Shared Function AlertText(ByVal alert As Dictionary(Of String, String)) As String
        Return "Name: " & alert("Name") & vbCrLf & "Description: " & alert("Description") & vbCrLf & "Severity: " & alert("Severity") & vbCrLf & "Raised: " & alert("TimeRaised") & vbCrLf & "Id: " & alert("Id")
    End Function
End Class
