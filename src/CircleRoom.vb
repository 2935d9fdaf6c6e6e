''' <summary>
''' Shows a room as a user control made of a circle shape, a centered name label and a bottom-right
''' resize panel. A mouse-down on any of these makes this room the selected one and paints it
''' yellow, after saving its previous color. It also records whether a move or a resize has begun. A
''' mouse-up clears both, then calls the shared info, store and map routines. A timer watches the
''' selection and restores the saved colors once another room becomes selected.
''' </summary>
Public Class CircleRoom
    ''' <summary>
    ''' Holds the circle's own color while the yellow highlight covers Circle.BackColor, so
    ''' FixColors and ShapeBackColor use this value instead.
    ''' </summary>
    Dim StoredColor As Color = Color.White
    ''' <summary>
    ''' Text is routed to the label, so setting it raises the label's TextChanged handler, which
    ''' re-centers the label and hides or shows it.
    ''' </summary>
    Public Overrides Property Text As String
        Get
            Return lbl_RoomName.Text
        End Get
        Set(ByVal value As String)
            lbl_RoomName.Text = value
        End Set
    End Property

    Sub New()
        InitializeComponent()

        ' Runs once at construction so the label and resize panel are placed before the first
        ' Resize event.
        DoResizeEvents()
    End Sub

    Private Sub CircleRoom_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        ProcessRoomMouseUp(sender, e)
    End Sub

    Private Sub ResizeControl(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        DoResizeEvents()
    End Sub

    Private Sub DoResizeEvents()
        ' Centers the label, for example Height 100 and label height 20 give Top 40.
        lbl_RoomName.Top = Height / 2 - lbl_RoomName.Height / 2
        lbl_RoomName.Left = Width / 2 - lbl_RoomName.Width / 2

        ' Pins the resize panel to the bottom-right corner.
        pn_Resize.Top = Height - pn_Resize.Height
        pn_Resize.Left = Width - pn_Resize.Width
    End Sub

    Private Sub Circle_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Circle.MouseDown
        ProcessRoomMouseDown(sender, e)
    End Sub

    Private Sub lbl_RoomName_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbl_RoomName.MouseDown
        ProcessRoomMouseDown(sender, e)
    End Sub

    Private Sub ProcessRoomMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Only a click on a room not yet selected saves the color, so repeat clicks never
        ' overwrite StoredColor with yellow.
        If SelectedRoom IsNot Me Then
            SelectedRoom = Me
            timer_StillSelected.Start()

            StoredColor = Circle.BackColor
            Circle.BackColor = Color.Yellow
            ' Only a solid fill also turns yellow, and other fill styles keep their fill color.
            If Circle.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid Then Circle.FillColor = Color.Yellow

            window_Data.UpdateSizeInfo()
            window_Data.UpdateRoomInfo()
        End If

        ' The sender tells the resize handle from the body: the handle records the starting size,
        ' and other parts record the cursor's position inside this control.
        If sender Is pn_Resize Then
            ResizeRoom = Me
            OldSize = Me.Size
        Else
            MovingRoom = Me
            Offset = PointToClient(Cursor.Position)
        End If
    End Sub

    Private Sub Circle_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Circle.MouseMove
        ProcessRoomMouseMove(sender, e)
    End Sub

    Private Sub Circle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Circle.MouseUp
        ProcessRoomMouseUp(sender, e)
    End Sub

    Private Sub lbl_RoomName_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbl_RoomName.MouseMove
        ProcessRoomMouseMove(sender, e)
    End Sub

    Private Sub lbl_RoomName_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbl_RoomName.MouseUp
        ProcessRoomMouseUp(sender, e)
    End Sub

    Private Sub ProcessRoomMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Both the move and the resize state are cleared before the info, store and map calls run.
        MovingRoom = Nothing
        ResizeRoom = Nothing

        window_Data.UpdateRoomInfo()
        StoreRoomInfo()
        CreateMap()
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
    ''' Puts the saved color back, and a non-solid fill gets a black fill color.
    ''' </summary>
    Public Sub FixColors()
        Circle.BackColor = StoredColor
        If Circle.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid Then
            Circle.FillColor = StoredColor
        Else
            Circle.FillColor = Color.Black
        End If
    End Sub

    ''' <summary>
    ''' Reapplies the highlight fill without touching BackColor or StoredColor.
    ''' </summary>
    Public Sub FixSelectColors()
        If Circle.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid Then
            Circle.FillColor = Color.Yellow
        Else
            Circle.FillColor = Color.Black
        End If
    End Sub

    Private Sub timer_StillSelected_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timer_StillSelected.Tick
        ' The timer keeps ticking while this room stays selected and stops after the first tick
        ' that finds another room selected.
        If SelectedRoom IsNot Me Then
            FixColors()
            timer_StillSelected.Stop()
        End If
    End Sub

    Private Sub lbl_RoomName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_RoomName.TextChanged
        Dim g As Graphics = lbl_RoomName.CreateGraphics()
        ' Measures the text with a 1000-pixel layout width and centers it on the control's width.
        lbl_RoomName.Left = Width / 2 - g.MeasureString(lbl_RoomName.Text, lbl_RoomName.Font, 1000).Width / 2
        g.Dispose()

        ' Empty text hides the label, and non-empty text shows it again if it was hidden.
        If lbl_RoomName.Text.Length = 0 Then
            lbl_RoomName.Hide()
        ElseIf lbl_RoomName.Visible = False And lbl_RoomName.Text.Length > 0 Then
            lbl_RoomName.Show()
        End If
    End Sub

    ''' <summary>
    ''' Reads and writes only StoredColor, so the visible circle changes only when FixColors next
    ''' runs.
    ''' </summary>
    Public Property ShapeBackColor As Color
        Get
            Return StoredColor
        End Get
        Set(value As Color)
            StoredColor = value
        End Set
    End Property

    ''' <summary>
    ''' Passes straight through to the circle, and both color-fixing methods branch on this value.
    ''' </summary>
    Public Property ShapeFillStyle As Microsoft.VisualBasic.PowerPacks.FillStyle
        Get
            Return Circle.FillStyle
        End Get
        Set(value As Microsoft.VisualBasic.PowerPacks.FillStyle)
            Circle.FillStyle = value
        End Set
    End Property

End Class
