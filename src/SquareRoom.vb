' A user control that draws a room as a square shape, with its name label centred and a small
' resize panel in the bottom-right corner. Mouse-downs on the square, the label or the panel all
' go through one handler, which selects the room in the shared Core state and starts either a move
' or a resize. Mouse-ups clear both modes and ask Core to store room info and rebuild the map.
' While selected, the shape is drawn yellow and its own colour is kept in StoredColor; a timer
' polls until another room is selected and then restores it.
Imports Microsoft.VisualBasic.PowerPacks

Public Class SquareRoom
    ''' <summary>
    ''' The room's own colour, kept while the shape shows the yellow selection highlight; FixColors
    ''' copies it back.
    ''' </summary>
    Private StoredColor As Color = Color.White

    ''' <summary>
    ''' Lays out the label and resize panel for the starting size before any Resize event has run.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        DoResizeEvents()
    End Sub

    ''' <summary>
    ''' Text is routed to the name label, so setting it fires the label's TextChanged handler, which
    ''' re-centres or hides the label.
    ''' </summary>
    Public Overrides Property Text() As String
        Get
            Return lbl_RoomName.Text
        End Get
        Set(ByVal value As String)
            lbl_RoomName.Text = value
        End Set
    End Property

    Private Sub SquareRoom_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        ProcessRoomMouseUp(sender, e)
    End Sub

    Private Sub ResizeControl(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        DoResizeEvents()
    End Sub
    Private Sub DoResizeEvents()
        ' Centring example: in a 100x60 control a 40x13 label gets Top 30-6.5=23.5, which the
        ' Integer conversion rounds to 24, and Left 50-20=30.
        lbl_RoomName.Top = Me.Height / 2 - lbl_RoomName.Height / 2
        lbl_RoomName.Left = Me.Width / 2 - lbl_RoomName.Width / 2

        ' Keeps the resize panel pinned to the bottom-right corner as the room changes size.
        pn_Resize.Top = Me.Height - pn_Resize.Height
        pn_Resize.Left = Me.Width - pn_Resize.Width
    End Sub

    Private Sub Square_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Square.MouseDown
        ProcessRoomMouseDown(sender, e)
    End Sub
    Private Sub lbl_RoomName_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbl_RoomName.MouseDown
        ProcessRoomMouseDown(sender, e)
    End Sub
    ''' <summary>
    ''' Sets only the fill (yellow when solid, black otherwise) and leaves BackColor and StoredColor
    ''' untouched.
    ''' </summary>
    Public Sub FixSelectColors()
        If Square.FillStyle = FillStyle.Solid Then      'Yellow
            Square.FillColor = Color.Yellow
        Else                                 'Black
            Square.FillColor = Color.Black
        End If
    End Sub
    Private Sub ProcessRoomMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' A room that is already selected skips recolouring, so StoredColor is never overwritten
        ' with the yellow highlight.
        If Not Core.SelectedRoom Is Me Then  'If not already selected..
            Core.SelectedRoom = Me    'Select it!

            timer_StillSelected.Start()

            StoredColor = Square.BackColor
            Square.BackColor = Color.Yellow

            'Fix filled
            If Square.FillStyle = FillStyle.Solid Then      'Yellow
                Square.FillColor = Color.Yellow
            End If

            ' The data window is refreshed after Core.SelectedRoom changes, so it shows this room.
            Core.window_Data.UpdateSizeInfo()
            Core.window_Data.UpdateRoomInfo()
        End If

        ' Clicking the corner panel starts a resize and saves the size it started from; clicking
        ' the square or label starts a move and saves the cursor offset within the control.
        If sender Is pn_Resize Then ' Clicked resize
            Core.ResizeRoom = Me
            Core.OldSize = Me.Size

        Else				' Clicked Room
            'Activate move mode
            Core.MovingRoom = Me
            'Store the offset
            Core.Offset = Me.PointToClient(Cursor.Position)

        End If
    End Sub

    Private Sub Square_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Square.MouseMove
        ProcessRoomMouseMove(sender, e)
    End Sub
    Private Sub Square_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Square.MouseUp
        ProcessRoomMouseUp(sender, e)
    End Sub

    Private Sub lbl_RoomName_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbl_RoomName.MouseMove
        ProcessRoomMouseMove(sender, e)
    End Sub
    Private Sub lbl_RoomName_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbl_RoomName.MouseUp
        ProcessRoomMouseUp(sender, e)
    End Sub

    ''' <summary>
    ''' Runs on every mouse-up, even a plain click: it clears both move and resize modes, then
    ''' stores room info and rebuilds the map.
    ''' </summary>
    Private Sub ProcessRoomMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Core.MovingRoom = Nothing
        Core.ResizeRoom = Nothing
        Core.window_Data.UpdateRoomInfo()
        Core.StoreRoomInfo()
        Core.CreateMap()
    End Sub
    Private Sub ProcessRoomMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub

    Private Sub pn_Resize_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pn_Resize.MouseDown
        ProcessRoomMouseDown(sender, e)
    End Sub

    Private Sub pn_Resize_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pn_Resize.MouseUp
        ProcessRoomMouseUp(sender, e)
    End Sub
    ''' <summary>
    ''' Restores the stored colour to the background, and to the fill when it is solid; any other
    ''' fill style is set to black.
    ''' </summary>
    Public Sub FixColors()
        'Backgound
        Square.BackColor = StoredColor
        'Fill
        If Square.FillStyle = FillStyle.Solid Then       'Yellow
            Square.FillColor = StoredColor
        Else                                 'Black
            Square.FillColor = Color.Black
        End If
    End Sub

    Private Sub timer_StillSelected_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timer_StillSelected.Tick
        ' Checked on each tick: once another room, or none, is selected, the colours are restored
        ' and the timer stops, so it only runs while this room is selected.
        If Not Core.SelectedRoom Is Me Then
            FixColors()
            timer_StillSelected.Stop()
        End If
    End Sub

    Private Sub lbl_RoomName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_RoomName.TextChanged
        Dim G As Graphics
        G = lbl_RoomName.CreateGraphics

        ' Centres using the measured text width rather than the label's own width: a 100-wide
        ' control with text 40 wide gives Left 30.
        lbl_RoomName.Left = (Me.Width / 2) - (G.MeasureString(lbl_RoomName.Text, lbl_RoomName.Font, 1000).Width / 2)
        G.Dispose()

        ' An empty name hides the label; a non-empty name shows it again.
        If lbl_RoomName.Text.Length = 0 Then
            lbl_RoomName.Hide()
        ElseIf lbl_RoomName.Visible = False And lbl_RoomName.Text.Length > 0 Then
            lbl_RoomName.Show()
        End If
    End Sub

    ''' <summary>
    ''' Changes only StoredColor; the shape shows the new colour once FixColors runs.
    ''' </summary>
    Public Property ShapeBackColor() As Color
        Get
            Return StoredColor
        End Get
        Set(ByVal value As Color)
            StoredColor = value
        End Set
    End Property
    ''' <summary>
    ''' FixColors and FixSelectColors choose the fill colour from this style.
    ''' </summary>
    Public Property ShapeFillStyle() As FillStyle
        Get
            Return Square.FillStyle
        End Get
        Set(ByVal value As FillStyle)
            Square.FillStyle = value
        End Set
    End Property
End Class
