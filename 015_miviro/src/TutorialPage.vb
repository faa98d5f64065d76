''' <summary>
''' Shows a window whose two link labels take their text from the OnlineTutorials and SupportLink
''' rows of TBL_Settings, and clicking a label starts its text as a process. On closing, an
''' unchecked showNextStartup box turns off the ShowTutorialsWindow setting. NoFocusRectDrawFilter
''' is a separate Infragistics draw filter that claims one draw phase and reports it as handled.
''' </summary>
Public Class TutorialPage

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        Try
            Dim tutorialLinkText As String = Database.ExecuteQuery("select Value from TBL_Settings where Name = 'OnlineTutorials'", "Value")
            Dim supportLinkText As String = Database.ExecuteQuery("select Value from TBL_Settings where Name = 'SupportLink'", "Value")

            ' An empty setting, or any exception in either query, leaves the designer text in
            ' place, and that text is what a click starts.
            If Not String.IsNullOrEmpty(tutorialLinkText) Then
                tutorialLink.Text = tutorialLinkText
            End If

            If Not String.IsNullOrEmpty(supportLinkText) Then
                support.Text = supportLinkText
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub ExitBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitBtn.Click
        Me.Close()
    End Sub
    Private Sub tutorialLink_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles tutorialLink.LinkClicked
        System.Diagnostics.Process.Start(tutorialLink.Text)
    End Sub
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles support.LinkClicked
        System.Diagnostics.Process.Start(support.Text)
    End Sub

    Private Sub TutorialPage_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only the unchecked case writes; a checked box leaves the stored value unchanged rather
        ' than setting it back on.
        If Not showNextStartup.Checked Then
            Database.ExecuteSQLStmt("update TBL_Settings set Value = '0' where Name = 'ShowTutorialsWindow'")
        End If
    End Sub

End Class

Public Class NoFocusRectDrawFilter
    Implements Infragistics.Win.IUIElementDrawFilter

    #Region "IUIElementDrawFilter Members"
    Public Function DrawElement(ByVal drawPhase As Infragistics.Win.DrawPhase, ByRef drawParams As Infragistics.Win.UIElementDrawParams) As Boolean Implements Infragistics.Win.IUIElementDrawFilter.DrawElement
        ' Returns True only for the phase named in GetPhasesToFilter, so the element skips its
        ' default painting for that phase.
        Return drawPhase = CType(32768, Infragistics.Win.DrawPhase)
    End Function

    Public Function GetPhasesToFilter(ByRef drawParams As Infragistics.Win.UIElementDrawParams) As Infragistics.Win.DrawPhase Implements Infragistics.Win.IUIElementDrawFilter.GetPhasesToFilter
        Return CType(32768, Infragistics.Win.DrawPhase)
    End Function
    #End Region
End Class
