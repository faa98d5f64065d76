' Extension helpers that pause and resume a control's repainting through the Win32 WM_SETREDRAW
' message, plus an in-place grayscale conversion. SuspendDrawing and ResumeDrawing are meant to be
' paired, because after suspending, the control is not repainted until ResumeDrawing sends the
' message with wParam 1. ConvertToGrayscale builds a color matrix and hands it to
' draw_adjusted_image, which redraws the bitmap onto itself through that matrix.
Imports System.Drawing.Imaging
Public Module ControlHelper
    Private Const WM_SETREDRAW As Integer = 11
    Private Declare Ansi Function SendMessage Lib "user32.dll" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    <System.Runtime.CompilerServices.Extension()> Public Sub SuspendDrawing(ByVal target As Control)
        SendMessage(target.Handle, WM_SETREDRAW, 0, 0)
    End Sub
    <System.Runtime.CompilerServices.Extension()> Public Sub ResumeDrawing(ByVal target As Control)
        ResumeDrawing(target, True)
    End Sub
    ''' <summary>
    ''' The public overload always passes True, so Refresh repaints whatever changed while drawing
    ''' was suspended.
    ''' </summary>
    Private Sub ResumeDrawing(ByVal target As Control, ByVal redraw As Boolean)
        SendMessage(target.Handle, WM_SETREDRAW, 1, 0)
        If redraw Then
            target.Refresh()
        End If
    End Sub

    Public Function ConvertToGrayscale(ByVal img As Bitmap) As Bitmap

        Dim cm As ColorMatrix

        ' Every output R, G and B becomes 0.299R + 0.587G + 0.114B, so pure red (255,0,0) becomes
        ' about (76,76,76). The fourth row keeps alpha, and the last row adds no offset.
        Dim matrix()() As Single = {New Single() {0.299, 0.299, 0.299, 0, 0}, _
        New Single() {0.587, 0.587, 0.587, 0, 0}, New Single() {0.114, 0.114, 0.114, 0, 0}, _
        New Single() {0, 0, 0, 1, 0}, New Single() {0, 0, 0, 0, 1}}

        cm = New ColorMatrix(matrix)
        draw_adjusted_image(img, cm)

        ' The same object passed in is returned, now altered. The Boolean from draw_adjusted_image
        ' is not checked.
        Return img

    End Function
    Private Function draw_adjusted_image(ByVal img As Image, ByVal cm As ColorMatrix) As Boolean

        Try

            ' bm is an untouched copy to read from, since drawing writes over img itself.
            Using bm As Bitmap = New Bitmap(img), ia As ImageAttributes = New ImageAttributes()
                Dim rect As Rectangle

                rect = New Rectangle(0, 0, img.Width, img.Height)
                Using g As Graphics = Graphics.FromImage(img)
                    ia.SetColorMatrix(cm)

                    g.DrawImage(bm, rect, 0, 0, img.Width, img.Height, GraphicsUnit.Pixel, ia)
                End Using
            End Using
            Return (True)

        Catch
            Return (False)

        End Try

    End Function
End Module
