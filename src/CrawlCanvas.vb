' A panel that keeps its scroll position when a child control takes focus.
Imports System.Windows.Forms

Public Class CrawlCanvas
    Inherits System.Windows.Forms.Panel

    Public newLocation As New Point
    Private Sub CrawlCanvas_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles Me.Scroll

        newLocation.X = Me.DisplayRectangle.X
        newLocation.Y = Me.DisplayRectangle.Y
    End Sub
    ''' <summary>
    ''' Returns the last scrolled position instead of one that brings the focused control into view.
    ''' </summary>
    Protected Overrides Function ScrollToControl(ByVal activeControl As Control) As Point
        Return newLocation
    End Function
End Class
