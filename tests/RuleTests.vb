Imports System.Reflection
Imports Microsoft.VisualBasic.PowerPacks

''' <summary>
''' The rules and branches that the jobs rest on.
''' </summary>
Public Class RuleTests

    <Fact>
    Public Sub PointsSnapToTheNearest16PixelsWithAHalfRoundingDown()
        ' GetSnap is a private instance method, so it is found by reflection with NonPublic and
        ' Instance flags and invoked on a real form.
        Dim snap As MethodInfo = GetType(frmMain).GetMethod("GetSnap", BindingFlags.Instance Or BindingFlags.NonPublic)
        Using form As New frmMain
            ' Each coordinate is divided by the grid size and rounded: 25/16 = 1.56 rounds to 2,
            ' giving 32, and 24/16 = 1.5 rounds down to 1, giving 16.
            Assert.Equal(New Point(32, 16), snap.Invoke(form, New Object() {New Point(25, 24), 16}))
            ' The halves round down here too: 8/16 = 0.5 gives 0, and 40/16 = 2.5 gives 2, so 32.
            Assert.Equal(New Point(0, 32), snap.Invoke(form, New Object() {New Point(8, 40), 16}))
        End Using
    End Sub

    <Fact>
    Public Sub SelectedRoomsShowYellowAndDeselectedOnesTheirColourWithABlackPattern()
        ' The rest of the test runs only when RunInProgram returns Nothing; otherwise it ends here
        ' without asserting anything.
        If RunInProgram(Me) IsNot Nothing Then Return
        window_Data.pn_BackColor.BackColor = Color.Blue
        Dim solid As SquareRoom = MakeRoom(enumRoomShapes.Square, 100, 100)
        ' A room that has just been made is the selected one, so it shows yellow rather than the
        ' blue that was chosen.
        Assert.Equal(Color.Yellow, solid.Square.BackColor)
        ' Clearing the selection first keeps the fill style change below from being applied to the
        ' solid room.
        SelectedRoom = Nothing
        window_Data.cmb_FillStyle.SelectedIndex = window_Data.cmb_FillStyle.Items.IndexOf("Percent50")
        Dim hatched As SquareRoom = MakeRoom(enumRoomShapes.Square, 300, 100)
        Pump()
        ' Making the second room deselects the first, so both its back colour and its fill colour
        ' go back to the chosen blue.
        Assert.Equal(Color.Blue, solid.Square.BackColor)
        Assert.Equal(Color.Blue, solid.Square.FillColor)

        ClickShape(solid.ShapeContainer1)
        Pump()
        Assert.Equal(Color.Yellow, solid.Square.BackColor)
        Assert.Equal(Color.Blue, hatched.Square.BackColor)
        ' The hatched room, now deselected, keeps its blue back colour, and its Percent50 pattern
        ' is drawn in black.
        Assert.Equal(Color.Black, hatched.Square.FillColor)
    End Sub

    <Fact>
    Public Sub SavingDropsDeletedRoomsAndLoadingRenumbersTheRestWithTheirLook()
        If RunInProgram(Me) IsNot Nothing Then Return
        Dim file As String = IO.Path.GetTempFileName()
        MakeRoom(enumRoomShapes.Square, 100, 100)
        MakeRoom(enumRoomShapes.Square, 300, 100)
        ' Delete removes the selected room, which is the second one, so only the first and the
        ' circle are written to the file.
        Raise(Canvas, "OnKeyDown", New KeyEventArgs(Keys.Delete))
        window_Data.cmb_FillStyle.SelectedIndex = window_Data.cmb_FillStyle.Items.IndexOf("Cross")
        MakeRoom(enumRoomShapes.Circle, 500, 100)
        window_Data.pn_BackColor.BackColor = Color.Red
        ' The click applies the panel's red to the circle, which is still selected.
        Raise(window_Data.pn_BackColor, "OnClick", EventArgs.Empty)
        window_Data.cmb_FillStyle.SelectedIndex = window_Data.cmb_FillStyle.Items.IndexOf("Solid")
        window_Data.txt_RoomName.Text = "Well"
        SaveCrawlNotesFile(file)

        Canvas.DoNew(True)
        LoadCrawlNotesFile(file)
        Canvas.PerformLoadTasks(file)
        ' Only the two rooms that were not deleted come back after loading.
        Assert.Equal(2, Levels(0).Rooms.Count)
        Dim well As RoomData = Levels(0).Rooms(1)
        ' The circle was stored at index 2 but is renumbered to 1 on load, and its control on the
        ' canvas gets the same name.
        Assert.Equal("1", well.Name)
        Assert.Equal("Well", well.Title)
        Assert.Equal(Color.Red.ToArgb(), well.BackColor.ToArgb())
        Assert.Equal(FillStyle.Transparent, well.FillStyle)
        Assert.Equal("1", Canvas.pn_Dungeon.Controls.OfType(Of CircleRoom)().Single().Name)
    End Sub

    <Fact>
    Public Sub AFileWithoutAVersionLeavesNoLevelsAndAMissingFileLeavesThemAsTheyWere()
        If RunInProgram(Me) IsNot Nothing Then Return
        Dim before As List(Of LevelData) = Levels
        ' A path that does not exist leaves the very same Levels list in place, not a copy.
        LoadCrawlNotesFile(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName()))
        Assert.Same(before, Levels)
        Dim file As String = IO.Path.GetTempFileName()
        ' The XML has levels but no version element, and loading it sets Levels to Nothing.
        IO.File.WriteAllText(file, "<SaveFileData><Levels><LevelData><Level>0</Level></LevelData></Levels></SaveFileData>")
        LoadCrawlNotesFile(file)
        Assert.Null(Levels)
    End Sub

    <Fact>
    Public Sub ANewRoomKeepsTheChosenBackColour()
        If RunInProgram(Me) IsNot Nothing Then Return
        window_Data.pn_BackColor.BackColor = Color.Blue
        Dim room As SquareRoom = MakeRoom(enumRoomShapes.Square, 100, 100)
        MakeRoom(enumRoomShapes.Square, 300, 100)
        Pump()
        Assert.Equal(Color.Blue, room.Square.BackColor)
        ClickShape(room.ShapeContainer1)
        window_Data.txt_RoomName.Text = "Hall"
        ' Renaming the room after selecting it again keeps the blue stored in its data.
        Assert.Equal(Color.Blue, Levels(0).Rooms(0).BackColor)
    End Sub

    <Fact>
    Public Sub ARoomCreatedAfterADeleteAndALevelSwitchGetsItsOwnIndex()
        If RunInProgram(Me) IsNot Nothing Then Return
        MakeRoom(enumRoomShapes.Square, 100, 100)
        MakeRoom(enumRoomShapes.Square, 300, 100)
        Raise(Canvas, "OnKeyDown", New KeyEventArgs(Keys.Delete))
        MakeRoom(enumRoomShapes.Square, 500, 100)
        Raise(window_Data.btn_AddLevel, "OnClick", EventArgs.Empty)
        window_Data.cmb_Levels.SelectedIndex = 1
        window_Data.cmb_Levels.SelectedIndex = 0
        Dim room As Control = MakeRoom(enumRoomShapes.Square, 700, 100)
        window_Data.txt_RoomName.Text = "New"
        ' The deleted room keeps its slot, so indexes 0, 1 and 2 are taken and the new room is
        ' named 3.
        Assert.Equal("3", room.Name)
        ' The deleted room's slot at index 1 has a Nothing title, while rooms that were never
        ' renamed have empty titles.
        Assert.Equal(New String() {"", Nothing, "", "New"}, Levels(0).Rooms.Select(Function(data) data.Title).ToArray())
    End Sub

    <Fact>
    Public Sub ALevelSwitchLeavesNoRoomOfTheOldLevelSelected()
        If RunInProgram(Me) IsNot Nothing Then Return
        MakeRoom(enumRoomShapes.Square, 100, 100)
        window_Data.txt_RoomName.Text = "Hall"
        Raise(window_Data.btn_AddLevel, "OnClick", EventArgs.Empty)
        window_Data.cmb_Levels.SelectedIndex = 1
        window_Data.txt_RoomName.Text = "Cellar"
        ' After the switch no room is selected, so the typed name neither adds a room to level 1
        ' nor renames Hall.
        Assert.Empty(Levels(1).Rooms)
        Assert.Equal("Hall", Levels(0).Rooms(0).Title)
    End Sub

    <Fact>
    Public Sub AMainTemplateBesideTheProgramReplacesTheBuiltInOne()
        If RunInProgram(Me) IsNot Nothing Then Return
        Dim template As String = IO.Path.Combine(Application.StartupPath, "main.html")
        Dim page As String = IO.Path.Combine(IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName, "map.html")
        ' The template file is placed beside the program, and the Finally block deletes it so that
        ' later tests use the built-in template.
        IO.File.WriteAllText(template, "<custom>%%LevelLoop%%</custom>")
        Try
            MakeRoom(enumRoomShapes.Square, 100, 100)
            window_Data.txt_RoomName.Text = "Hall"
            SaveCrawlNotesHTMLFile(page)
        Finally
            IO.File.Delete(template)
        End Try
        Dim html As String = IO.File.ReadAllText(page)
        ' %%LevelLoop%% is replaced by one section for each level, starting with its heading, and
        ' the room is listed by number and title.
        Assert.StartsWith("<custom><h1>Level 0</h1>", html)
        Assert.Contains("1. Hall", html)
    End Sub
End Class
