''' <summary>
''' Button-click event data and the interface for panels that report clicks. The clicked button is
''' identified only by a name string.
''' </summary>
Public Class ButtonClickedEventArgs
    Inherits EventArgs

    Public Property ButtonName As String

    Public Sub New(ByVal clickedButtonName As String)
        ButtonName = clickedButtonName
    End Sub
End Class


Public Interface IPanelClickedButton
    Event ButtonClicked(ByVal sender As Object, ByVal e As eyeShareGrid.ButtonClickedEventArgs)
End Interface
