Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win

''' <summary>
''' This CreationFilter is used on the Outlook bar navigation pane to remove the Navigation Options Customization Button from the bottom of the bar. Removing this button allowing for more space in the OBNavigation pane.
''' </summary>
''' <remarks></remarks>
Friend Class RemoveQuickCustomizeButtonCreationFilter
    Implements Infragistics.Win.IUIElementCreationFilter

    Public Function BeforeCreateChildElements(ByVal parent As Infragistics.Win.UIElement) As Boolean Implements Infragistics.Win.IUIElementCreationFilter.BeforeCreateChildElements
        ' The button drops itself from its parent's child list while that parent builds its
        ' children; the Nothing check covers an element without a parent.
        If TypeOf parent Is NavigationOverflowQuickCustomizeButtonUIElement And Not parent.Parent Is Nothing Then
            parent.Parent.ChildElements.Remove(parent)
        End If

        ' Returning False lets default child creation go ahead.
        Return False
    End Function

    Public Sub AfterCreateChildElements(ByVal parent As UIElement) Implements IUIElementCreationFilter.AfterCreateChildElements

    End Sub
End Class
