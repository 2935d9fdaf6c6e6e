' Runs the map editor window: a scrolling CrawlCanvas wraps a fixed 2048-pixel panel, and each
' room of the current level appears on that panel as a shape control, while the room records live
' in Levels(CurrentLevel).Rooms. Mouse handlers on the panel create rooms, draw a selection
' rectangle or pan the view. A timer drags or resizes whichever room MovingRoom or ResizeRoom
' refers to, snapping to the same 16-pixel grid the panel paints. A room control's Name doubles as
' the index of its record in the level list, so InternalRoomNumber has to stay equal to that
' list's length. DoNew, PerformLoadTasks and RefreshLevel rebuild the canvas from the data, and
' FirstLoad suppresses rebuilds while the level list is being filled.
Imports CrawlNotes.Core
Imports Microsoft.VisualBasic.PowerPacks

Public Class frmMain    
    Public RoomClipboard As List(Of RoomData)
    
    ''' <summary>
    ''' True only between a left press with no room shape chosen and the next mouse release; it
    ''' gates the rectangle resizing in MouseMove.
    ''' </summary>
    Private StartSelectionRectangle As Boolean
    Private SelectionRectangleStart As Point
    Private SelectionRectangle As Panel
    
    ''' <summary>
    ''' Panel-relative point of the right-button press, which MouseMove uses as the reference for
    ''' each pan step.
    ''' </summary>
    Private m_PanStartPoint As Point
    
    ''' <summary>
    ''' The auto-scrolling host; pn_Dungeon is added into it on load, so scrolling moves the whole
    ''' 2048 by 2048 drawing surface.
    ''' </summary>
    Private WithEvents pn_DungeonScroller As New CrawlCanvas
    Public WithEvents pn_Dungeon As New Panel
    
    Public Sub New()
        InitializeComponent()
        ' Wired by hand here rather than with a Handles clause, unlike the other panel events.
        AddHandler pn_Dungeon.MouseDown, AddressOf pn_Dungeon_MouseDown
    End Sub
    
    Public Sub RoomCreate(Optional x As Integer = -1, Optional y As Integer = -1)
        Dim NewRoom As Object = New Object
        
        ' Any other shape leaves NewRoom as a plain Object, and the If below then skips all the
        ' control work.
        Select Case RoomShape
            Case enumRoomShapes.Circle
                NewRoom = New CircleRoom
                NewRoom.Size = New Size(80, 80)
            Case enumRoomShapes.Square
                NewRoom = New SquareRoom
                NewRoom.Size = New Size(64, 64)
        End Select
        
        If RoomShape <> enumRoomShapes.None Then
            
            If x = -1 And y = -1 Then
                ' With no coordinates given, the room goes at the scroller's location mapped into
                ' panel coordinates plus half the scroller's size.
                x = pn_Dungeon.PointToClient(pn_DungeonScroller.Location).X + (pn_DungeonScroller.Width / 2)
                y = pn_Dungeon.PointToClient(pn_DungeonScroller.Location).Y + (pn_DungeonScroller.Height / 2)
            End If
            
            ' Centers the room on the point and then snaps it; for example, a point of 100,100 for
            ' an 80-pixel circle gives 60,60, which snaps to 64,64.
            NewRoom.Location = GetSnap(New Point(x - (NewRoom.Width / 2), y - (NewRoom.Height / 2)), 16)
            ' The name is the index the record is about to take in the level's Rooms list;
            ' RoomDelete later uses it to find that record.
            NewRoom.Name = InternalRoomNumber
            
            Dim newRoomData As New RoomData
            
            newRoomData.Name = InternalRoomNumber
            newRoomData.Title = ""
            newRoomData.Items = ""
            newRoomData.Monsters = ""
            newRoomData.Description = ""
            newRoomData.Location = NewRoom.Location
            newRoomData.Size = NewRoom.Size
            newRoomData.Shape = RoomShape
            newRoomData.Level = CurrentLevel
            newRoomData.BackColor = window_Data.pn_BackColor.BackColor
            
            ' Apart from "Solid", the combo's selected index is used directly as the FillStyle
            ' value, so the combo's order must match the enum's.
            If window_Data.cmb_FillStyle.Text = "Solid" Then
                newRoomData.FillStyle = FillStyle.Solid
            Else
                newRoomData.FillStyle = window_Data.cmb_FillStyle.SelectedIndex
            End If
            
            NewRoom.ShapeFillStyle = newRoomData.FillStyle
            NewRoom.ShapeBackColor = newRoomData.BackColor
            
            ' Advanced only after the name is assigned, so the next room gets the next list index.
            InternalRoomNumber += 1
            
            'Update Shape Manager Lists
            Levels(CurrentLevel).Rooms.Add(newRoomData)
            SelectedRoom = NewRoom
            pn_Dungeon.Controls.Add(NewRoom)
            
            window_Data.ResetRoomButtons()
            window_Data.UpdateRoomInfo()
            window_Data.UpdateSizeInfo()
            CreateMap()
        End If
    End Sub
    
    Private Sub RoomDelete(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If SelectedRoom IsNot Nothing And e.KeyCode = Keys.Delete Then
            ' The record is replaced with a blank one rather than removed, so the list indices
            ' held in other rooms' names stay valid.
            Levels(CurrentLevel).Rooms(SelectedRoom.Name) = New RoomData
            pn_Dungeon.Controls.Remove(SelectedRoom)
            SelectedRoom.Dispose()
            SelectedRoom = Nothing
            window_Data.UpdateRoomInfo()
            CreateMap()
        End If
    End Sub
    
    Private Sub timer_MovingRoom_Tick(sender As Object, e As System.EventArgs) Handles timer_MovingRoom.Tick
        
        If MovingRoom IsNot Nothing Then
            Dim MousePos As Point = pn_Dungeon.PointToClient(Cursor.Position)
            
            ' Subtracting the grab offset keeps the point where the room was grabbed under the
            ' cursor instead of jumping the corner to it.
            MousePos.X -= Offset.X
            MousePos.Y -= Offset.Y
            
            MousePos = GetSnap(MousePos, 16)
            
            MovingRoom.Location = MousePos
            MovingRoom.BringToFront()
        ElseIf ResizeRoom IsNot Nothing Then
            Dim MousePos As Point = ResizeRoom.PointToClient(Cursor.Position)
            
            ' This works out to the pointer's X within the room; it is clamped to at least 16 and
            ' then snapped, so a pointer at 70 gives a width of 64 and a pointer at 10 gives 16.
            Dim NewX As Integer = OldSize.Width + (MousePos.X - OldSize.Width)
            If NewX < 16 Then
                NewX = 16
            End If
            ResizeRoom.Width = GetSnap(New Point(NewX, MousePos.Y), 16).X
            
            ' The height is worked out the same way from the pointer's Y, with the same 16-pixel
            ' floor.
            Dim NewY As Integer = OldSize.Height + (MousePos.Y - OldSize.Height)
            If NewY < 16 Then
                NewY = 16
            End If
            ResizeRoom.Height = GetSnap(New Point(MousePos.X, NewY), 16).Y
            
            ResizeRoom.BringToFront()
            window_Data.UpdateSizeInfo()
        End If
    End Sub
    
    ''' <summary>
    ''' Rounds each coordinate to the nearest multiple of Snap, and an exact half rounds down: with
    ''' a Snap of 16, 37 gives 32, 40 gives 32 and 45 gives 48.
    ''' </summary>
    Private Function GetSnap(e As Point, Snap As Integer) As Point
        Dim MSX As Integer = e.X Mod Snap
        Dim MSY As Integer = e.Y Mod Snap
        Dim x As Integer = e.X \ Snap
        Dim y As Integer = e.Y \ Snap
        If MSX > Snap / 2 Then
            x += 1
        End If
        If MSY > Snap / 2 Then
            y += 1
        End If
        x *= Snap
        y *= Snap
        Return New Point(x, y)
    End Function
    
    Private Sub Populate()
        ' Hiding the panel while the controls are added avoids redrawing it after each one.
        pn_Dungeon.Hide()
            Dim ld As LevelData = Levels(CurrentLevel)
            For Each rm As RoomData In ld.Rooms
                Dim CurrentRoom As Object = New Object
                ' Only Circle and Square records get a control; any other shape value is skipped,
                ' but the counter below still advances.
                Select Case rm.Shape
                    Case enumRoomShapes.Circle
                        CurrentRoom = New CircleRoom
                    Case enumRoomShapes.Square
                        CurrentRoom = New SquareRoom
                    Case Else
                        CurrentRoom = Nothing
                End Select
                ' Counted per entry, deleted ones included, so a room created afterwards gets the
                ' next index in the list; ClearCanvas sets the count back to 0 before this runs.
                InternalRoomNumber += 1
                If CurrentRoom IsNot Nothing Then
                    CurrentRoom.Name = rm.Name
                    CurrentRoom.Text = rm.Title
                    CurrentRoom.Size = rm.Size
                    CurrentRoom.ShapeBackColor = rm.BackColor
                    CurrentRoom.ShapeFillStyle = rm.FillStyle
                    CurrentRoom.Location = rm.Location
                    ' Called after the colours and fill style are set, so the control applies the
                    ' restored values.
                    CurrentRoom.FixColors()
                    pn_Dungeon.Controls.Add(CurrentRoom)
                    CurrentRoom.BringToFront
                End If
            Next
        pn_Dungeon.Show()
    End Sub
    
    Private Sub frmMain_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        pn_DungeonScroller.Dock = DockStyle.Fill
        pn_DungeonScroller.AutoScroll = True
        pn_DungeonScroller.Location = New Point(0, 0)
        
        ' The drawing surface has a fixed size; the scroller provides the scrollbars once the
        ' window is smaller than it.
        pn_Dungeon.Size = New Size(2048, 2048)
        pn_Dungeon.BackColor = Color.DimGray
        pn_Dungeon.Location = New Point(0, 0)
        
        pn_DungeonScroller.Controls.Add(pn_Dungeon)
        Me.Controls.Add(pn_DungeonScroller)
        
        window_Data.Owner = Me
        window_Data.Top = Me.Top + 32
        window_Data.Left = Me.Width - (window_Data.Width + 32)
        
        window_Data.Show()
        
        'Loads file
        If Command.Length > 0 Then
            Try
                ' Command is the raw command-line text; the quotes are stripped so a quoted path
                ' with spaces can be opened.
                Dim LoadCmd As String = Command.Replace(Chr(34), "")
                LoadCrawlNotesFile(LoadCmd)
                PerformLoadTasks(LoadCmd)
            Catch
                MsgBox("File " & Command & " could not be loaded.")
                ' On any load failure the editor falls back to a blank single-level map.
                DoNew
            End Try
        Else
            DoNew
        End If
        
        Dim ver As String = CheckForNewVersion()
        ' An empty result is treated as "no information" and shows no notice; any non-empty string
        ' that differs from Core.Version does.
        If ver <> Core.Version And ver.Length > 0 Then
            window_Data.lbl_NewVersion.Text = "Version " & ver & " is available. Click to download."
            window_Data.lbl_NewVersion.ForeColor = Color.Green
            MsgBox("CrawlNotes v" & ver & " is available! Visit http://www.downloads.example/apps to grab it!")
        End If
    End Sub
    
    Public Sub PerformLoadTasks(asave As String)
        ' While FirstLoad is True, RefreshLevel returns at once, so setting the combo's index here
        ' does no redraw; the explicit RefreshLevel below does the one rebuild.
        FirstLoad = True
        For i = 0 To Levels.Count - 1
            ' One combo entry per level, labelled by its index, so the combo's selected index and
            ' CurrentLevel line up.
            window_Data.cmb_Levels.Items.Add(i)
        Next
        window_Data.cmb_Levels.SelectedIndex = 0
        FirstLoad = False
        SelectedRoom = Nothing
        MovingRoom = Nothing
        ResizeRoom = Nothing
        RefreshLevel
        ' Set last, after the rebuild, so later autosaves go to the file just loaded.
        AutoSaveFileName = asave
        
        window_Data.ResetRoomButtons
    End Sub
    
    Private Sub ClearCanvas
        ' Each Dispose also takes the control out of the panel's collection, which is what lets
        ' this loop end.
        Do Until pn_Dungeon.Controls.Count = 0
            pn_Dungeon.Controls(0).Dispose()
        Loop
        ' Reset so that Populate can count the current level's entries again from zero.
        InternalRoomNumber = 0
    End Sub
    
    Public Sub RefreshLevel()
        ' Skipped during DoNew and PerformLoadTasks, which set up the level list before any
        ' rebuild should run.
        If Not FirstLoad Then
            ClearCanvas
            Populate
            CreateMap
        End If
    End Sub
    
    ''' <summary>
    ''' Attached in New. The left button creates the chosen room shape at the pointer, or with no
    ''' shape chosen starts a selection rectangle; the right button starts panning the view.
    ''' </summary>
    Private Sub pn_Dungeon_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If RoomShape <> enumRoomShapes.None Then
                RoomCreate(e.X, e.Y)
            Else
                StartSelectionRectangle = True
                SelectionRectangleStart = e.Location
                SelectionRectangle = New Panel
                SelectionRectangle.BorderStyle = BorderStyle.FixedSingle
                SelectionRectangle.BackColor = Color.Transparent
                SelectionRectangle.Bounds = New Rectangle(e.Location, New Size(0, 0))
                pn_Dungeon.Controls.Add(SelectionRectangle)
                SelectionRectangle.BringToFront()
            End If
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            m_PanStartPoint = e.Location
            pn_Dungeon.Cursor = Cursors.SizeAll
        End If
    End Sub
    
    Private Sub pn_Dungeon_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pn_Dungeon.MouseMove        
        ' The rectangle is rebuilt from the press point and the cursor each time, so its width and
        ' height stay positive whichever way the drag goes.
        If e.Button = Windows.Forms.MouseButtons.Left And StartSelectionRectangle Then
            Dim p As Point = pn_Dungeon.PointToClient(Cursor.Position)
            Dim s As Point = SelectionRectangleStart
            If p.X <= s.X Then
                SelectionRectangle.Width = s.X - p.X
                SelectionRectangle.Left = s.X - SelectionRectangle.Width
            Else
                SelectionRectangle.Width = p.X - s.X
                SelectionRectangle.Left = s.X
            End If
            If p.Y <= s.Y Then
                SelectionRectangle.Height = s.Y - p.Y
                SelectionRectangle.Top = s.Y - SelectionRectangle.Height
            Else
                SelectionRectangle.Height = p.Y - s.Y
                SelectionRectangle.Top = s.Y
            End If
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            ' The distance dragged since the press; the view is scrolled by that amount in the
            ' opposite direction to the pointer's movement.
            Dim NewX As Integer = m_PanStartPoint.X - e.X
            Dim NewY As Integer = m_PanStartPoint.Y - e.Y
            ' AutoScrollPosition reads back as negative offsets but is set with positive ones,
            ' hence the subtraction; for example, a scroll reading of -100 and a step of 10 sets
            ' 110.
            pn_DungeonScroller.AutoScrollPosition = New Point(NewX - pn_DungeonScroller.AutoScrollPosition.X, NewY - pn_DungeonScroller.AutoScrollPosition.Y)
            ' Copies the panel's new display origin into the canvas's newLocation after each
            ' scroll.
            pn_DungeonScroller.newLocation.X = pn_DungeonScroller.DisplayRectangle.X
            pn_DungeonScroller.newLocation.Y = pn_DungeonScroller.DisplayRectangle.Y
        End If
    End Sub
    
    Private Sub pn_Dungeon_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pn_Dungeon.MouseUp
        ' Resets the pan cursor on any button release; a selection rectangle, if one is showing,
        ' is taken off the panel.
        pn_Dungeon.Cursor = Cursors.Default
        If StartSelectionRectangle Then
            StartSelectionRectangle = False
            pn_Dungeon.Controls.Remove(SelectionRectangle)
        End If
    End Sub
    
    Private Sub pn_Dungeon_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles pn_Dungeon.Paint
        ' The 16-pixel grid matches the snap size used in GetSnap calls, so rooms line up with the
        ' lines drawn.
        ControlPaint.DrawGrid(e.Graphics, e.ClipRectangle, New Size(16, 16), Color.Black)
    End Sub
    
    Public Sub DoNew(Optional Loading As Boolean = False)        
        ' Keeps RefreshLevel from running while the controls and level combo are being emptied.
        FirstLoad = True
        pn_Dungeon.Hide()
        Do Until pn_Dungeon.Controls.Count = 0
            pn_Dungeon.Controls(0).Dispose()
        Loop        
        pn_Dungeon.Show()
        Do Until window_Data.cmb_Levels.Items.Count = 0
            window_Data.cmb_Levels.Items.RemoveAt(0)
        Loop
        Levels = New List(Of LevelData)
        ' With Loading set, Levels is left empty and no level entry is added to the combo.
        If Not Loading Then
            window_Data.cmb_Levels.Items.Add("0")
            window_Data.cmb_Levels.SelectedIndex = 0
            CurrentLevel = 0
            Dim NewLevel As New LevelData
            NewLevel.Rooms = New List(Of RoomData)
            Levels.Add(NewLevel)
        End If
        InternalRoomNumber = 0
        AutoSaveFileName = "" 
        SelectedRoom = Nothing
        ResizeRoom = Nothing
        MovingRoom = Nothing
        FirstLoad = False
        ' Runs even after a reset to an empty map.
        CreateMap
    End Sub
    
End Class
