Imports System.Net

''' <summary>
''' One test for each job of the program, run inside it as it starts.
''' </summary>
Public Class JobTests

    <Fact>
    Public Sub StartShowsAnEmptyMapAndTheToolWindow()
        ' In the test runner, RunInProgram starts the program with this test's name, asserts that
        ' it exited with code 0 and returns its output, so the runner's pass stops here. Inside
        ' the program it returns Nothing, and the asserts below run against the live forms.
        If RunInProgram(Me) IsNot Nothing Then Return
        Assert.True(Canvas.Visible And window_Data.Visible)
        ' The dungeon panel is a fixed 2048 by 2048 pixel sheet inside the CrawlCanvas that
        ' scrolls it, which the panning test uses.
        Assert.Equal(New Size(2048, 2048), Canvas.pn_Dungeon.Size)
        Assert.IsType(Of CrawlCanvas)(Canvas.pn_Dungeon.Parent)
        Dim tabs As New List(Of String)
        For Each tab As TabPage In window_Data.tc_Data.TabPages
            tabs.Add(tab.Text)
        Next
        Assert.Equal(New String() {"General", "Visuals", "Creatures", "Items", "Map", "Help", "Changelog"}, tabs)
        ' A fresh start holds a single level, listed as 0, with no rooms.
        Assert.Equal(1, Levels.Count)
        Assert.Empty(Levels(0).Rooms)
        Assert.Equal("0", window_Data.cmb_Levels.Text)
        Assert.Equal("CrawlNotes v2.1 beta", window_Data.lbl_NameVersion.Text)
        Assert.Contains("room", window_Data.TextBox1.Text)
        Assert.Contains("2.1 beta", window_Data.txt_Changelog.Text)
    End Sub

    <Fact>
    Public Sub AFileOnTheCommandLineOpens()
        Dim map As String = IO.Path.Combine(IO.Path.GetTempPath(), "command line map.cnx")
        ' Both passes of this method write the map: first the runner, before the program starts,
        ' so the path on its command line exists; then the program itself, with the same content.
        IO.File.WriteAllText(map, "<SaveFileData><CrawlNotesVersion>2.1 beta</CrawlNotesVersion><Levels><LevelData><Level>0</Level><Rooms>" &
            "<RoomData><Name>0</Name><Size><Width>64</Width><Height>48</Height></Size><Location><X>32</X><Y>48</Y></Location>" &
            "<Shape>Square</Shape><FillStyle>Solid</FillStyle><HTMLBackColor>#FF0000</HTMLBackColor><Title>Hall</Title></RoomData>" &
            "</Rooms></LevelData></Levels></SaveFileData>")
        ' The path is quoted because its file name has spaces; the program opens it from its
        ' command line and keeps it as the autosave name.
        If RunInProgram(Me, """" & map & """") IsNot Nothing Then Return
        Assert.Equal(map, AutoSaveFileName)
        Assert.Equal(0, CurrentLevel)
        Assert.Equal("0", window_Data.cmb_Levels.Text)
        Dim room As SquareRoom = Canvas.pn_Dungeon.Controls(0)
        Assert.Equal("Hall", room.Text)
        ' The bounds come straight from the saved Location 32,48 and Size 64,48.
        Assert.Equal(New Rectangle(32, 48, 64, 48), room.Bounds)
        ' The colour read from #FF0000 is compared by ARGB because a Color built from channel
        ' values never equals the named Color.Red, even with the same channels.
        Assert.Equal(Color.Red.ToArgb(), room.Square.BackColor.ToArgb())
    End Sub

    <Fact>
    Public Sub TheChosenShapeIsYellowAndTheHoveredOneSkyBlue()
        If RunInProgram(Me) IsNot Nothing Then Return
        Dim toolbar As Microsoft.VisualBasic.PowerPacks.ShapeContainer = window_Data.ShapeContainer1
        ' Point 64,28 lies on the toolbar's circle and 24,28 on its square, as the asserts show;
        ' the container hands each event to the shape under that point.
        Raise(toolbar, "OnMouseClick", Mouse(MouseButtons.Left, 64, 28))
        Assert.Equal(enumRoomShapes.Circle, RoomShape)
        Assert.Equal(Color.Yellow, window_Data.os_CircleRoom.BackColor)
        Assert.Equal(Color.White, window_Data.rs_SquareRoom.BackColor)
        ' Hovering paints a shape sky blue and leaving paints it white again, but the chosen shape
        ' stays yellow when the pointer moves onto it.
        Raise(toolbar, "OnMouseMove", Mouse(MouseButtons.None, 24, 28))
        Assert.Equal(Color.SkyBlue, window_Data.rs_SquareRoom.BackColor)
        Raise(toolbar, "OnMouseMove", Mouse(MouseButtons.None, 64, 28))
        Assert.Equal(Color.White, window_Data.rs_SquareRoom.BackColor)
        Assert.Equal(Color.Yellow, window_Data.os_CircleRoom.BackColor)
    End Sub

    <Fact>
    Public Sub RoomsComeFromTheToolbarAndFromACanvasClick()
        If RunInProgram(Me) IsNot Nothing Then Return
        ' A double click on the toolbar's square creates a room at once, with no click on the
        ' canvas, and clears the chosen shape.
        Raise(window_Data.ShapeContainer1, "OnMouseDoubleClick", Mouse(MouseButtons.Left, 24, 28))
        Dim square As SquareRoom = SelectedRoom
        Assert.Equal(New Size(64, 64), square.Size)
        ' The room's corner sits on the 16-pixel grid that positions and sizes are rounded to.
        Assert.Equal(0, square.Left Mod 16)
        Assert.Equal(0, square.Top Mod 16)
        Assert.Equal(enumRoomShapes.None, RoomShape)

        Raise(window_Data.ShapeContainer1, "OnMouseClick", Mouse(MouseButtons.Left, 64, 28))
        ' With Circle chosen, pressing on the canvas creates the room there: an 80 by 80 circle
        ' centred on 200,200 has its corner at 200 - 40 = 160, which is already on the grid.
        Raise(Canvas.pn_Dungeon, "OnMouseDown", Mouse(MouseButtons.Left, 200, 200))
        Dim circle As CircleRoom = SelectedRoom
        Assert.Equal(New Rectangle(160, 160, 80, 80), circle.Bounds)
        ' The new room's data is the second entry of level 0 and carries the same location as its
        ' control.
        Assert.Equal(2, Levels(0).Rooms.Count)
        Assert.Equal(New Point(160, 160), Levels(0).Rooms(1).Location)
        Assert.Contains(circle, Canvas.pn_Dungeon.Controls.OfType(Of CircleRoom)())
        Assert.Equal(enumRoomShapes.None, RoomShape)
        ' Creating the room clears the choice, so the toolbar's circle turns from yellow back to
        ' white.
        Assert.Equal(Color.White, window_Data.os_CircleRoom.BackColor)
    End Sub

    <Fact>
    Public Sub AClickedRoomIsSelectedAndItsDetailsShown()
        If RunInProgram(Me) IsNot Nothing Then Return
        Dim hall As SquareRoom = MakeRoom(enumRoomShapes.Square, 100, 100)
        ' A typed name goes to the room selected at that moment, Hall, because each MakeRoom
        ' selects its new room.
        window_Data.txt_RoomName.Text = "Hall"
        Dim well As CircleRoom = MakeRoom(enumRoomShapes.Circle, 400, 400)
        ' ClickShape presses and releases at 32,32, inside Hall's 64 by 64 square, and Pump lets
        ' the program's queued work run before the asserts.
        ClickShape(hall.ShapeContainer1)
        Pump()
        Assert.Same(hall, SelectedRoom)
        Assert.Equal(Color.Yellow, hall.Square.BackColor)
        Assert.Equal(Color.White, well.Circle.BackColor)
        Assert.Equal("Hall", window_Data.txt_RoomName.Text)
        ' At 16 pixels per grid square, 64 pixels make 4 squares; the label counts 5 feet per
        ' square, so 4 squares give 20ft.
        Assert.Equal("20ft x 20ft, 4 squares by 4 squares", window_Data.lbl_Size.Text)
    End Sub

    <Fact>
    Public Sub RoomsMoveAndResizeOnTheGrid()
        If RunInProgram(Me) IsNot Nothing Then Return
        Dim room As SquareRoom = MakeRoom(enumRoomShapes.Square, 132, 132)
        ' A square room is 64 wide, so centring it on 132 puts its corner at 132 - 32 = 100, which
        ' the grid takes to 96.
        Assert.Equal(New Point(96, 96), room.Location)
        ' The press and the release both carry 10,10, so the move can come only from
        ' Cursor.Position, which is set to the start and to the end of the drag.
        Cursor.Position = room.PointToScreen(New Point(10, 10))
        Raise(room.ShapeContainer1, "OnMouseDown", Mouse(MouseButtons.Left, 10, 10))
        ' The cursor ends 37 right and 21 down of its start. The new corner would be 96 + 37 = 133
        ' and 96 + 21 = 117, and the grid takes these to 128 and 112.
        Cursor.Position = Canvas.pn_Dungeon.PointToScreen(New Point(96 + 37 + 10, 96 + 21 + 10))
        ' Pump lets the program see the moved cursor before the release arrives.
        Pump()
        Raise(room.ShapeContainer1, "OnMouseUp", Mouse(MouseButtons.Left, 10, 10))
        Assert.Equal(New Point(128, 112), Levels(0).Rooms(0).Location)

        ' The resize handle is dragged the same way: the cursor goes to 100,5 from the room's
        ' corner.
        Raise(room.pn_Resize, "OnMouseDown", Mouse(MouseButtons.Left, 4, 4))
        Cursor.Position = room.PointToScreen(New Point(100, 5))
        Pump()
        Raise(room.pn_Resize, "OnMouseUp", Mouse(MouseButtons.Left, 4, 4))
        ' A width of 100 becomes 96 and a height of 5 becomes 16, one grid square; the room's data
        ' and its control agree.
        Assert.Equal(New Size(96, 16), Levels(0).Rooms(0).Size)
        Assert.Equal(New Size(96, 16), room.Size)
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheSelectedRoom()
        If RunInProgram(Me) IsNot Nothing Then Return
        Dim room As Control = MakeRoom(enumRoomShapes.Square, 100, 100)
        ' Delete is handled by the canvas form and removes the selected room.
        Raise(Canvas, "OnKeyDown", New KeyEventArgs(Keys.Delete))
        Assert.DoesNotContain(room, Canvas.pn_Dungeon.Controls.Cast(Of Control)())
        ' The room's data entry stays in the list, so Rooms(0) still exists, but its Name is
        ' cleared.
        Assert.Null(Levels(0).Rooms(0).Name)
        Assert.Null(SelectedRoom)
    End Sub

    <Fact>
    Public Sub RoomNotesAreStoredAsTyped()
        If RunInProgram(Me) IsNot Nothing Then Return
        Dim room As Control = MakeRoom(enumRoomShapes.Circle, 100, 100)
        window_Data.txt_RoomName.Text = "Hall"
        ' The tool window's fields write through to the selected room's RoomData as they change,
        ' with no save step, and the line feed in the description is kept as typed.
        window_Data.rtb_Description.Text = "Dusty" & vbLf & "and dark"
        window_Data.rtb_Creatures.Text = "Rats"
        window_Data.rtb_Items.Text = "Key"
        window_Data.cb_Corridor.Checked = True
        Dim data As RoomData = Levels(0).Rooms(0)
        Assert.Equal("Hall", data.Title)
        Assert.Equal("Dusty" & vbLf & "and dark", data.Description)
        Assert.Equal("Rats", data.Monsters)
        Assert.Equal("Key", data.Items)
        Assert.True(data.IsCorridor)
        ' The title also becomes the room control's text.
        Assert.Equal("Hall", room.Text)
    End Sub

    <Fact>
    Public Sub TheSelectedRoomTakesTheColourAndFillStyle()
        If RunInProgram(Me) IsNot Nothing Then Return
        Dim room As SquareRoom = MakeRoom(enumRoomShapes.Square, 100, 100)
        ' Clicking the colour panel applies its current colour to the selected room.
        window_Data.pn_BackColor.BackColor = Color.Red
        Raise(window_Data.pn_BackColor, "OnClick", EventArgs.Empty)
        window_Data.cmb_FillStyle.SelectedIndex = window_Data.cmb_FillStyle.Items.IndexOf("Cross")
        ' Cancelling the colour dialog, answered here since nobody else can, leaves the colour.
        Dim answer As New Timer With {.Interval = 500, .Enabled = True}
        ' Raise on the colour button returns only once the modal dialog closes, so this Tick runs
        ' inside the dialog's message loop. Single expects exactly one modal form to be open.
        AddHandler answer.Tick, Sub()
                                    answer.Stop()
                                    Application.OpenForms.Cast(Of Form)().Single(Function(form) form.Modal).DialogResult = DialogResult.Cancel
                                End Sub
        Raise(window_Data.btn_BackColor, "OnClick", EventArgs.Empty)
        Assert.Equal(Color.Red, window_Data.pn_BackColor.BackColor)
        ' A selected room shows yellow, so a second room takes the selection; only then can the
        ' first room's own colour be read back.
        MakeRoom(enumRoomShapes.Square, 300, 300)
        Pump()
        ' After losing the selection, the room's shape and its data both keep Red and the Cross
        ' fill style.
        Assert.Equal(Color.Red, room.Square.BackColor)
        Assert.Equal(Microsoft.VisualBasic.PowerPacks.FillStyle.Cross, room.Square.FillStyle)
        Assert.Equal(Color.Red, Levels(0).Rooms(0).BackColor)
        Assert.Equal(Microsoft.VisualBasic.PowerPacks.FillStyle.Cross, Levels(0).Rooms(0).FillStyle)
    End Sub

    <Fact>
    Public Sub LevelsAreAddedAndPicked()
        If RunInProgram(Me) IsNot Nothing Then Return
        window_Data.tc_Data.SelectedTab = window_Data.MapTab
        Raise(window_Data.btn_AddLevel, "OnClick", EventArgs.Empty)
        ' Adding a level gives two levels and two list entries while the current level stays 0,
        ' which is where the room below is made.
        Assert.Equal(2, Levels.Count)
        Assert.Equal(2, window_Data.cmb_Levels.Items.Count)
        Dim room As Control = MakeRoom(enumRoomShapes.Square, 100, 100)
        window_Data.cmb_Levels.SelectedIndex = 1
        Assert.Equal(1, CurrentLevel)
        ' Level 1 shows an empty canvas. After switching back, the level-0 control is checked only
        ' by its location.
        Assert.Equal(0, Canvas.pn_Dungeon.Controls.Count)
        window_Data.cmb_Levels.SelectedIndex = 0
        Assert.Equal(0, CurrentLevel)
        Assert.Equal(room.Location, Canvas.pn_Dungeon.Controls(0).Location)
    End Sub

    <Fact>
    Public Sub TheMapTabPreviewsTheLevel()
        If RunInProgram(Me) IsNot Nothing Then Return
        MakeRoom(enumRoomShapes.Square, 352, 352)
        window_Data.tc_Data.SelectedTab = window_Data.MapTab
        Dim preview As Bitmap = window_Data.pb_Map.BackgroundImage
        ' Canvas coordinates are scaled by the preview's width over 2048; for a 256-pixel preview,
        ' 352 * 256 / 2048 = 44. The room is still selected, so the preview shows it yellow.
        Dim room As Color = preview.GetPixel(352 * preview.Width / 2048, 352 * preview.Height / 2048)
        Assert.Equal(Color.Yellow.ToArgb(), room.ToArgb())
        ' Point 600,352 lies beyond the room's 64 pixels, so its colour must differ from the
        ' room's.
        Assert.NotEqual(room, preview.GetPixel(600 * preview.Width / 2048, 352 * preview.Height / 2048))
    End Sub

    <Fact>
    Public Sub SaveWritesTheMapAndLaterChangesAreSavedAgain()
        If RunInProgram(Me) IsNot Nothing Then Return
        Dim file As String = IO.Path.GetTempFileName()
        MakeRoom(enumRoomShapes.Square, 100, 100)
        window_Data.txt_RoomName.Text = "Hall"
        SaveCrawlNotesFile(file)
        ' Once AutoSaveFileName names the file, later edits rewrite it with no further save call,
        ' as the rename below shows.
        AutoSaveFileName = file
        Assert.Contains("<CrawlNotesVersion>2.1 beta</CrawlNotesVersion>", IO.File.ReadAllText(file))
        Assert.Contains("<Title>Hall</Title>", IO.File.ReadAllText(file))
        window_Data.txt_RoomName.Text = "Great hall"
        Assert.Contains("<Title>Great hall</Title>", IO.File.ReadAllText(file))
    End Sub

    <Fact>
    Public Sub LoadBringsBackLevelsAndRooms()
        If RunInProgram(Me) IsNot Nothing Then Return
        Dim file As String = IO.Path.GetTempFileName()
        MakeRoom(enumRoomShapes.Circle, 100, 100)
        window_Data.txt_RoomName.Text = "Well"
        Raise(window_Data.btn_AddLevel, "OnClick", EventArgs.Empty)
        SaveCrawlNotesFile(file)
        ' The map is cleared before the file is read back; after LoadCrawlNotesFile and
        ' PerformLoadTasks, both levels, the room and the autosave name are found again.
        Canvas.DoNew(True)
        LoadCrawlNotesFile(file)
        Canvas.PerformLoadTasks(file)
        Assert.Equal(2, Levels.Count)
        Assert.Equal(2, window_Data.cmb_Levels.Items.Count)
        Dim room As CircleRoom = Canvas.pn_Dungeon.Controls(0)
        Assert.Equal("Well", room.Text)
        ' If the circle is 80 wide, as in the canvas-click test, centring it on 100 gives a corner
        ' of 60, and the nearest grid line is 64.
        Assert.Equal(New Point(64, 64), room.Location)
        Assert.Equal(file, AutoSaveFileName)
        IO.File.WriteAllText(file, "<html><body>Not a map</body></html>")
        ' Loading a file that is not a map leaves Levels as Nothing.
        LoadCrawlNotesFile(file)
        Assert.Null(Levels)
    End Sub

    <Fact>
    Public Sub NewStartsAnEmptyMap()
        If RunInProgram(Me) IsNot Nothing Then Return
        MakeRoom(enumRoomShapes.Square, 100, 100)
        Raise(window_Data.btn_AddLevel, "OnClick", EventArgs.Empty)
        AutoSaveFileName = IO.Path.GetTempFileName()
        ' The extra level, the room and the autosave name set just above are all dropped.
        Canvas.DoNew(False)
        Assert.Equal(1, Levels.Count)
        Assert.Empty(Levels(0).Rooms)
        Assert.Equal(0, Canvas.pn_Dungeon.Controls.Count)
        Assert.Equal(1, window_Data.cmb_Levels.Items.Count)
        Assert.Equal("", AutoSaveFileName)
        Assert.Null(SelectedRoom)
    End Sub

    <Fact>
    Public Sub TheHandbookNumbersTitledRoomsAndDrawsEachLevel()
        If RunInProgram(Me) IsNot Nothing Then Return
        ' A fresh random folder holds the page and its level images, so no earlier files can be
        ' read by mistake.
        Dim folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
        window_Data.pn_BackColor.BackColor = Color.Red
        MakeRoom(enumRoomShapes.Square, 128, 128)
        window_Data.txt_RoomName.Text = "Hall"
        window_Data.rtb_Description.Text = "Dusty"
        MakeRoom(enumRoomShapes.Square, 600, 128)
        window_Data.txt_RoomName.Text = "Passage"
        window_Data.cb_Corridor.Checked = True
        MakeRoom(enumRoomShapes.Circle, 1000, 128)
        MakeRoom(enumRoomShapes.Square, 1400, 128)
        window_Data.txt_RoomName.Text = "Gone"
        Raise(Canvas, "OnKeyDown", New KeyEventArgs(Keys.Delete))
        MakeRoom(enumRoomShapes.Circle, 1000, 1000)
        window_Data.txt_RoomName.Text = "Vault"
        window_Data.rtb_Creatures.Text = "Dragon"
        window_Data.rtb_Items.Text = "Gold"

        SaveCrawlNotesHTMLFile(IO.Path.Combine(folder, "map.html"))
        Dim page As String = IO.File.ReadAllText(IO.Path.Combine(folder, "map.html"))
        Assert.Contains("<img src=""level0.png""", page)
        Assert.Contains("1. Hall", page)
        Assert.Contains("20ft x 20ft, 4 squares by 4 squares", page)
        Assert.Contains("Dusty", page)
        ' Empty creature and item fields print these fixed sentences, and an empty description
        ' prints the one checked for Vault.
        Assert.Contains("There are no creatures in this room.", page)
        Assert.Contains("Not a single item graces this room.", page)
        ' Vault is number 2 although four rooms come before it: Hall is 1, while the corridor
        ' Passage, the untitled circle and the deleted Gone get no number.
        Assert.Contains("2. Vault", page)
        Assert.Contains("This room has no description.", page)
        Assert.Contains("Dragon", page)
        Assert.DoesNotContain("Passage", page)
        Assert.DoesNotContain("Gone", page)

        Dim image As New Bitmap(IO.Path.Combine(folder, "level0.png"))
        ' Canvas points are scaled by the image's width over 2048, so the checks hold at whatever
        ' size the level image is drawn.
        Dim scale As Double = image.Width / 2048
        For Each centre As Point In New Point() {New Point(128, 128), New Point(600, 128), New Point(1000, 128), New Point(1000, 1000)}
            ' All four remaining rooms are drawn, the corridor and the untitled circle included,
            ' so a point just past each centre is not dim grey; the deleted room's centre at
            ' 1400,128 is.
            Assert.NotEqual(Color.DimGray.ToArgb(), image.GetPixel((centre.X + 10) * scale, (centre.Y + 10) * scale).ToArgb())
        Next
        Assert.Equal(Color.DimGray.ToArgb(), image.GetPixel(1400 * scale, 128 * scale).ToArgb())
        ' The circle of Vault is drawn within its square, not beside it.
        Assert.NotEqual(image.GetPixel(1034 * scale, 1034 * scale), image.GetPixel(1000 * scale, 1000 * scale))
        ' The number label of Hall sits on top of its room and shows its digit.
        Dim light, dark As Integer
        ' The scanned block, 100 to 112 across and 100 to 126 down, lies inside Hall's square,
        ' which runs from 96 to 160, near its top-left corner. A pixel whose red is above 200
        ' counts as light; any other counts as dark.
        For x As Integer = 100 * scale To 112 * scale
            For y As Integer = 100 * scale To 126 * scale
                If image.GetPixel(x, y).R > 200 Then light += 1 Else dark += 1
            Next
        Next
        Assert.True(light > 0 And dark > 0)
    End Sub

    <Fact>
    Public Sub ExitEndsTheProgram()
        If RunInProgram(Me) IsNot Nothing Then Return
        ' Application.Exit closes every open form, so none are left when the assert runs.
        Application.Exit()
        Assert.Empty(Application.OpenForms.Cast(Of Form)())
    End Sub

    <Fact>
    Public Sub TheVersionCheckReturnsWhatTheServerOffers()
        ' This test runs only in the runner, never inside the program. The file holds the body the
        ' server will send.
        Dim file As String = IO.Path.GetTempFileName()
        IO.File.WriteAllText(file, "2.2")
        ' Listening on port 0 lets the system pick a free port; the listener is then stopped so
        ' that VersionServer can bind that port.
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        ' Every web request of this process now goes through the local server, which answers any
        ' address with the file.
        WebRequest.DefaultWebProxy = New WebProxy("127.0.0.1", port)
        Using server As Process = Process.Start("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "VersionServer.exe") & """ """ & file & """ " & port)
            Dim offered As String = ""
            ' The server may not be listening yet, and CheckForNewVersion gives an empty string
            ' when no answer comes, so the check is retried every 100 ms, up to 50 times, about
            ' five seconds.
            For i As Integer = 1 To 50
                offered = CheckForNewVersion()
                If offered.Length > 0 Then Exit For
                Threading.Thread.Sleep(100)
            Next
            server.Kill()
            server.WaitForExit()
            Assert.Equal("2.2", offered)
        End Using
        ' With the server gone, the check gets no answer and returns an empty string.
        Assert.Equal("", CheckForNewVersion())
    End Sub

    <Fact>
    Public Sub TheNewVersionLabelOpensTheAppsPageThroughExplorer()
        ' PATH puts the test folder first, so the "explorer" that the label starts prints the
        ' address it was asked to open into the program's output.
        Dim output As String = RunInProgram(Me)
        If output IsNot Nothing Then
            Assert.Contains("http://www.notes-home.example/apps/", output)
            Return
        End If
        Raise(window_Data.lbl_NewVersion, "OnClick", EventArgs.Empty)
        ' The sleep keeps the program running while the started explorer prints, before RunTest
        ' exits the program.
        Threading.Thread.Sleep(3000)
    End Sub

    <Fact>
    Public Sub RightDragPansAndLeftDragDrawsASelection()
        If RunInProgram(Me) IsNot Nothing Then Return
        Dim scroller As CrawlCanvas = Canvas.pn_Dungeon.Parent
        ' Dragging with the right button from 300,300 to 260,270 scrolls 40 across and 30 down;
        ' AutoScrollPosition reports these offsets as negatives, hence -40,-30.
        Raise(Canvas.pn_Dungeon, "OnMouseDown", Mouse(MouseButtons.Right, 300, 300))
        Raise(Canvas.pn_Dungeon, "OnMouseMove", Mouse(MouseButtons.Right, 260, 270))
        Raise(Canvas.pn_Dungeon, "OnMouseUp", Mouse(MouseButtons.Right, 260, 270))
        Assert.Equal(New Point(-40, -30), scroller.AutoScrollPosition)

        MakeRoom(enumRoomShapes.Square, 100, 100)
        ' The square made above spans 64 to 128, so a left press at 200,200 lands on empty canvas
        ' and starts a selection rectangle.
        Raise(Canvas.pn_Dungeon, "OnMouseDown", Mouse(MouseButtons.Left, 200, 200))
        Cursor.Position = Canvas.pn_Dungeon.PointToScreen(New Point(260, 240))
        Raise(Canvas.pn_Dungeon, "OnMouseMove", Mouse(MouseButtons.Left, 260, 240))
        Dim selection As Panel = Canvas.pn_Dungeon.Controls.OfType(Of Panel)().Single()
        Assert.Equal(New Rectangle(200, 200, 60, 40), selection.Bounds)
        Cursor.Position = Canvas.pn_Dungeon.PointToScreen(New Point(150, 180))
        ' Moving above and left of the start still gives a positive rectangle: 200 - 150 = 50 wide
        ' and 200 - 180 = 20 high, with its corner at the pointer.
        Raise(Canvas.pn_Dungeon, "OnMouseMove", Mouse(MouseButtons.Left, 150, 180))
        Assert.Equal(New Rectangle(150, 180, 50, 20), selection.Bounds)
        ' Releasing removes the selection panel and creates no room, so level 0 still holds only
        ' the square.
        Raise(Canvas.pn_Dungeon, "OnMouseUp", Mouse(MouseButtons.Left, 150, 180))
        Assert.Empty(Canvas.pn_Dungeon.Controls.OfType(Of Panel)())
        Assert.Equal(1, Levels(0).Rooms.Count)
    End Sub
End Class
