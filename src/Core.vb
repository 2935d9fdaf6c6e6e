' Holds the dungeon map model and the routines that save, load, draw and export it. Levels is the
' shared in-memory list: each LevelData holds RoomData structures whose Name is the room's index
' in its level's Rooms list. Load sets that index, and StoreRoomInfo reads it back to find the
' record it updates. LoadCrawlNotesFile and SaveCrawlNotesFile move Levels to and from XML through
' SaveFileData, with colours carried as HTML strings. SaveCrawlNotesHTMLFile fills HTML templates
' and calls CreateMapOfLevel to write one PNG per level beside the page, while CreateMap draws the
' on-screen panel into the Data window's preview; both renderers go through DrawWithChildren and
' use Map as scratch.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization


Public Module Core
    <Serializable()>
    Public Structure RoomData
        ''' <summary>
        ''' Holds the room's index within its level's Rooms list as text; load assigns it,
        ''' StoreRoomInfo converts it back to an Integer, and rooms whose Name is Nothing are
        ''' skipped when saving and drawing.
        ''' </summary>
        Public Name As String
        ''' <summary>
        ''' Measured in map pixels at 16 per square; GetRoomSize turns it into squares and feet.
        ''' </summary>
        Public Size As Size
        Public Location As Point
        Public Shape As enumRoomShapes
        Public FillStyle As Microsoft.VisualBasic.PowerPacks.FillStyle
        Public BackColor As Color
        ''' <summary>
        ''' Carries BackColor through XML as an HTML colour string: save fills it from BackColor,
        ''' and load rebuilds BackColor from it.
        ''' </summary>
        Public HTMLBackColor As String
        Public Level As Integer
        Public Title As String
        Public Description As String
        Public Items As String
        Public Monsters As String
        ''' <summary>
        ''' Corridors are still drawn, but they get no number, label or HTML entry.
        ''' </summary>
        Public IsCorridor As Boolean

    End Structure
    <Serializable()>
    Public Structure LevelData
        Public Title As String
        Public Level As Integer
        Public Rooms As List(Of RoomData)
    End Structure
    <Serializable()>
    Public Structure SaveFileData
        ''' <summary>
        ''' Set to Version on save; on load, a missing value means the file is not accepted as a
        ''' map.
        ''' </summary>
        Public CrawlNotesVersion As String
        Public Title As String
        Public Levels As List(Of LevelData)
    End Structure

    Public RoomShape As enumRoomShapes = enumRoomShapes.Square
    Public ResizeDirection As enumResizeDirection = enumResizeDirection.None
    Public Enum enumRoomShapes
        None
        Square
        Circle

    End Enum
    Public Enum enumResizeDirection
        None
        Right
        Down
    End Enum

    ''' <summary>
    ''' When non-empty, every StoreRoomInfo call also saves the whole map to this path.
    ''' </summary>
    Public AutoSaveFileName As String = ""

    ''' <summary>
    ''' The shared map model; loading replaces the whole list, and a rejected file leaves it
    ''' Nothing.
    ''' </summary>
    Public Levels As New List(Of LevelData)
    ''' <summary>
    ''' Index into Levels that StoreRoomInfo writes to.
    ''' </summary>
    Public CurrentLevel As Integer = 0
    Public InternalRoomNumber As Integer = 0

    Public window_Data As New frmData

    Public Version As String = "2.1 beta"
    Public FirstLoad As Boolean = False

    'Map Redering
    Public Map As Bitmap
    Public MovingRoom, ResizeRoom As Control
    ''' <summary>
    ''' Used late bound: StoreRoomInfo reads Name, Size, Location, ShapeBackColor and ShapeFillStyle
    ''' from it.
    ''' </summary>
    Public SelectedRoom As Object
    Public OldSize As Size
    Public Offset As Point

    ''' <summary>
    ''' Builds the page by nested placeholder substitution: each filled room template is appended
    ''' into the level's %%RoomLoop%%, and each level into the main template's %%LevelLoop%%. The
    ''' result then replaces the contents of filename.
    ''' </summary>
    Public Sub SaveCrawlNotesHTMLFile(ByVal filename As String)
        Dim LevelTemplate As String, RoomTemplate As String, MainTemplate As String, fHTML As String, RealFolder As String
        RealFolder = My.Computer.FileSystem.GetFileInfo(filename).DirectoryName
        ' A template file beside the executable wins; a missing or empty file falls back to the
        ' built-in resource.
        LevelTemplate = GetExternalHTML("level.html") : If LevelTemplate.Length = 0 Then LevelTemplate = My.Resources.level
        RoomTemplate = GetExternalHTML("room.html") : If RoomTemplate.Length = 0 Then RoomTemplate = My.Resources.room
        MainTemplate = GetExternalHTML("main.html") : If MainTemplate.Length = 0 Then MainTemplate = My.Resources.main

        fHTML = MainTemplate


        Dim LevelHTML As String = ""
        For Each level In Levels
            Dim CurLevelHTML As String = LevelTemplate
            ' Writes levelN.png into the page's own folder so that the relative image name used
            ' below resolves; the level's Level value is passed to CreateMapOfLevel as its index
            ' into Levels.
            CreateMapOfLevel(level.Level, IO.Path.Combine(RealFolder, "level" & level.Level & ".png"))
            CurLevelHTML = CurLevelHTML.Replace("%%LevelImage%%", "level" & level.Level & ".png")
            CurLevelHTML = CurLevelHTML.Replace("%%LevelName%%", "Level " & level.Level)
            Dim RoomsHTML As String = ""
            Dim roomCounter As Integer = 1
            For Each room In level.Rooms
                Dim CurRoomHTML As String = RoomTemplate

                ' Only titled, non-corridor rooms take a number, which matches how
                ' CreateMapOfLevel counts its labels, so the list numbers agree with the picture.
                ' For example, rooms [titled, corridor, untitled, titled] get entries 1 and 2.
                If String.IsNullOrEmpty(room.Title) Or room.IsCorridor = True Then
                    'skip
                Else
                    CurRoomHTML = CurRoomHTML.Replace("%%RoomNumber%%", roomCounter)
                    CurRoomHTML = CurRoomHTML.Replace("%%RoomName%%", room.Title)
                    CurRoomHTML = CurRoomHTML.Replace("%%RoomSize%%", GetRoomSize(room.Size))
                    If room.Description.Length = 0 Then 'empty
                        CurRoomHTML = CurRoomHTML.Replace("%%RoomDescription%%", "This room has no description.")
                    Else
                        ' Room text is inserted as it is, except that line feeds become <br/>.
                        CurRoomHTML = CurRoomHTML.Replace("%%RoomDescription%%", AddBR(room.Description))
                    End If
                    If room.Monsters.Length = 0 Then 'empty
                        CurRoomHTML = CurRoomHTML.Replace("%%RoomCreatures%%", "There are no creatures in this room.")
                    Else
                        CurRoomHTML = CurRoomHTML.Replace("%%RoomCreatures%%", AddBR(room.Monsters))
                    End If
                    If String.IsNullOrEmpty(room.Items) Then 'empty
                        CurRoomHTML = CurRoomHTML.Replace("%%RoomItems%%", "Not a single item graces this room.")
                    Else
                        CurRoomHTML = CurRoomHTML.Replace("%%RoomItems%%", AddBR(room.Items))
                    End If

                    RoomsHTML = RoomsHTML & CurRoomHTML

                    roomCounter += 1
                End If
            Next
            CurLevelHTML = CurLevelHTML.Replace("%%RoomLoop%%", RoomsHTML)

            LevelHTML = LevelHTML & CurLevelHTML
        Next
        fHTML = fHTML.Replace("%%LevelLoop%%", LevelHTML)

        ' Opened only once the page is built, so a failed export leaves no open, empty file.
        Dim outStream As StreamWriter = New StreamWriter(filename)
        outStream.Write(fHTML)
        outStream.Close()
        outStream = Nothing
    End Sub

    ''' <summary>
    ''' Does nothing if the file is missing. Otherwise it replaces Levels with the file's contents,
    ''' or sets Levels to Nothing if the file is not a readable map.
    ''' </summary>
    Public Sub LoadCrawlNotesFile(ByVal filename As String)
        If My.Computer.FileSystem.FileExists(filename) Then
            Dim map As New SaveFileData
            Dim Serializer As New System.Xml.Serialization.XmlSerializer(map.GetType, "")
            Dim File As New System.IO.FileStream(filename, IO.FileMode.Open)
            Try
                map = CType(Serializer.Deserialize(File), SaveFileData)
            Catch ex As InvalidOperationException
                ' Not a map at all: map keeps no version, so it is rejected below.
            End Try
            File.Close()
            ' A file that parsed but has no CrawlNotesVersion element is treated the same as one
            ' that failed to parse.
            If Not map.CrawlNotesVersion Is Nothing Then
                'load
                Levels = map.Levels
                'update numbers
                For Each level In Levels
                    ' Renumbers each room's Name to its list position so that StoreRoomInfo's
                    ' index lookup lines up.
                    For i As Integer = 0 To level.Rooms.Count - 1
                        ' RoomData is a structure and the list indexer returns a copy, so the
                        ' edited copy must be written back below. That write reaches the shared
                        ' list because Rooms is a reference, even though level itself is a copy.
                        Dim tempRoomData As RoomData = level.Rooms(i)
                        tempRoomData.Name = CType(i, String)
                        tempRoomData.BackColor = ColorTranslator.FromHtml(tempRoomData.HTMLBackColor)

                        level.Rooms(i) = tempRoomData
                    Next
                Next

                map = New SaveFileData
            Else
                Levels = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves a copy of Levels so HTMLBackColor can be filled without touching the live rooms; rooms
    ''' whose Name is Nothing are left out.
    ''' </summary>
    Public Sub SaveCrawlNotesFile(ByVal filename As String)
        Dim MapToSave As New SaveFileData
        MapToSave.CrawlNotesVersion = Version
        MapToSave.Levels = New List(Of LevelData)
        For Each levelInList In Levels
            Dim newLevel As New LevelData
            newLevel.Level = levelInList.Level
            newLevel.Rooms = New List(Of RoomData)
            For Each roomInList In levelInList.Rooms
                Dim newRoom As RoomData = roomInList
                If newRoom.Name Is Nothing Then
                    'Skip save
                Else
                    newRoom.HTMLBackColor = ColorTranslator.ToHtml(newRoom.BackColor)
                    newLevel.Rooms.Add(newRoom)
                End If
            Next
            MapToSave.Levels.Add(newLevel)

        Next

        Try
            Dim Serializer As New System.Xml.Serialization.XmlSerializer(MapToSave.GetType, "")
            ' FileMode.Create overwrites an existing file; any failure while building the
            ' serializer or writing only shows a message box.
            Using File As New System.IO.FileStream(filename, IO.FileMode.Create)
                Serializer.Serialize(File, MapToSave)
            End Using
            MapToSave = New SaveFileData
        Catch
            MsgBox("An error occurred while trying to save this map.", MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the Data window's map preview, and only while its Map tab is selected. The live
    ''' dungeon panel is drawn at full size, then stretched to the picture box, distorting when the
    ''' two aspect ratios differ.
    ''' </summary>
    Public Sub CreateMap()
        If window_Data.tc_Data.SelectedTab.Text = "Map" Then
            Map = New Bitmap(frmMain.pn_Dungeon.Width, frmMain.pn_Dungeon.Height, Imaging.PixelFormat.Format32bppPArgb)
            Dim TempRectangle As New Rectangle(0, 0, frmMain.pn_Dungeon.Width, frmMain.pn_Dungeon.Height)
            DrawWithChildren(frmMain.pn_Dungeon, Map, TempRectangle)

            Dim ScaledMap As Bitmap
            Dim ScaledMapRender As Graphics

            ScaledMap = New Bitmap(window_Data.pb_Map.Width, window_Data.pb_Map.Height, Imaging.PixelFormat.Format32bppPArgb)
            ScaledMapRender = Graphics.FromImage(ScaledMap)
            ScaledMapRender.CompositingQuality = Drawing2D.CompositingQuality.HighSpeed
            ScaledMapRender.InterpolationMode = Drawing2D.InterpolationMode.High
            ScaledMapRender.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            ScaledMapRender.CompositingMode = Drawing2D.CompositingMode.SourceOver
            ScaledMapRender.DrawImage(Map, 0, 0, ScaledMap.Width, ScaledMap.Height)

            window_Data.pb_Map.BackgroundImage = ScaledMap

            ScaledMap = Nothing
            ScaledMapRender = Nothing

            Map = Nothing

            GC.Collect()
        End If
    End Sub

    ''' <summary>
    ''' Draws a control into area of the bitmap, then each visible child at its place, back to
    ''' front; under Mono, DrawToBitmap leaves the child controls out.
    ''' </summary>
    Private Sub DrawWithChildren(ByVal ctl As Control, ByVal bmp As Bitmap, ByVal area As Rectangle)
        ctl.DrawToBitmap(bmp, area)
        ' Controls(0) is frontmost in z-order, so walking from the last index paints it last, on
        ' top. Child rectangles add the parent's offset, so nested controls land at their absolute
        ' place in the bitmap.
        For i As Integer = ctl.Controls.Count - 1 To 0 Step -1
            Dim child As Control = ctl.Controls(i)
            If child.Visible Then DrawWithChildren(child, bmp, New Rectangle(area.X + child.Left, area.Y + child.Top, child.Width, child.Height))
        Next
    End Sub

    Private Function AddBR(ByVal str As String) As String
        ' Only vbLf is replaced; a carriage return before it stays in the text.
        str = str.Replace(vbLf, "<br/>")
        Return str
    End Function

    ''' <summary>
    ''' Rebuilds the level off screen on a 2048x2048 panel, one ShapeContainer per named room, then
    ''' scales it to a 600x600 PNG. At that ratio a 64-pixel room comes out about 19 pixels wide;
    ''' the level argument is used directly as the index into Levels.
    ''' </summary>
    Public Sub CreateMapOfLevel(ByVal level As Integer, Optional ByVal filename As String = "c:\temp\level.png")
        Dim pn_Dungeon As New Panel
        pn_Dungeon.Size = New Size(2048, 2048)
        pn_Dungeon.BackColor = Color.DimGray

        Dim roomCount As Integer = 1

        For Each room In Levels(level).Rooms
            Dim shpRoom As New Microsoft.VisualBasic.PowerPacks.ShapeContainer
            ' Declared as Object so either PowerPacks shape class fits; the With block below sets
            ' its properties late bound.
            Dim shpArea As Object = New Object

            Dim lblRoomNumber As New Label
            lblRoomNumber.BorderStyle = BorderStyle.FixedSingle
            lblRoomNumber.Font = New Font("Tahoma", 22, FontStyle.Regular)
            lblRoomNumber.AutoSize = True
            lblRoomNumber.BackColor = Color.White
            lblRoomNumber.UseCompatibleTextRendering = True

            If Not room.Name Is Nothing Then

                Select Case room.Shape

                    Case enumRoomShapes.Circle
                        shpArea = New Microsoft.VisualBasic.PowerPacks.OvalShape

                    Case enumRoomShapes.Square
                        shpArea = New Microsoft.VisualBasic.PowerPacks.RectangleShape
                End Select
                Dim newBorder As New Microsoft.VisualBasic.PowerPacks.RectangleShape

                ' roomCount is shown on each label but advances only when the label is actually
                ' added to the panel.
                lblRoomNumber.Text = roomCount
                lblRoomNumber.Location = room.Location

                shpRoom.Size = room.Size
                shpRoom.BackColor = room.BackColor
                shpRoom.Location = room.Location
                shpRoom.Shapes.Add(shpArea)

                With shpArea
                    .FillColor = Color.Black
                    .Size = room.Size
                    .Location = New Point(0, 0)
                    .FillStyle = room.FillStyle

                    .BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
                    .BackColor = room.BackColor
                End With

                pn_Dungeon.Controls.Add(shpRoom)
                If room.Title.Length > 0 And room.IsCorridor = False Then
                    pn_Dungeon.Controls.Add(lblRoomNumber)
                    ' Keeps the number above the room shapes, whose containers sit on the same
                    ' panel.
                    lblRoomNumber.BringToFront()
                    roomCount += 1
                End If
            End If
        Next

        Map = New Bitmap(pn_Dungeon.Width, pn_Dungeon.Height, Imaging.PixelFormat.Format32bppPArgb)

        Dim TempRectangle As New Rectangle(0, 0, pn_Dungeon.Width, pn_Dungeon.Height)
        DrawWithChildren(pn_Dungeon, Map, TempRectangle)

        Dim ScaledMap As Bitmap
        Dim ScaledMapRender As Graphics

        ScaledMap = New Bitmap(600, 600, Imaging.PixelFormat.Format32bppPArgb)
        ScaledMapRender = Graphics.FromImage(ScaledMap)

        ScaledMapRender.CompositingQuality = Drawing2D.CompositingQuality.HighSpeed
        ScaledMapRender.InterpolationMode = Drawing2D.InterpolationMode.High
        ScaledMapRender.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        ScaledMapRender.CompositingMode = Drawing2D.CompositingMode.SourceOver
        ScaledMapRender.DrawImage(Map, 0, 0, ScaledMap.Width, ScaledMap.Height)
        ScaledMap.Save(filename, Imaging.ImageFormat.Png)

        ' Everything built here is disposed, and Map is cleared so the shared field holds no image
        ' afterwards.
        ScaledMapRender.Dispose()
        ScaledMap.Dispose()
        Map.Dispose()
        pn_Dungeon.Dispose()
        ScaledMap = Nothing
        ScaledMapRender = Nothing

        Map = Nothing

        pn_Dungeon = Nothing
        GC.Collect()
    End Sub

    ''' <summary>
    ''' Each 16-pixel square is 5 feet, using floating division. Size(64, 32) gives "20ft x 10ft, 4
    ''' squares by 2 squares", and a width of 40 gives 2.5 squares and 12.5ft.
    ''' </summary>
    Public Function GetRoomSize(ByVal rS As Size) As String
        Return ((rS.Width / 16) * 5) & "ft x " & ((rS.Height / 16) * 5) & "ft, " & (rS.Width / 16) & " squares by " & (rS.Height / 16) & " squares"
    End Function

    ''' <summary>
    ''' Reads filename from the application's startup folder, returning an empty string when it is
    ''' absent so that callers fall back to the built-in template.
    ''' </summary>
    Private Function GetExternalHTML(ByVal filename As String) As String
        Dim HTML As String = ""
        If My.Computer.FileSystem.FileExists(Application.StartupPath & "\" & filename) Then
            Dim inStream As New StreamReader(Application.StartupPath & "\" & filename)
            HTML = inStream.ReadToEnd
            inStream.Close()
        End If

        Return HTML
    End Function

    ''' <summary>
    ''' Copies the Data window's fields and the selected shape's geometry, colour and fill into the
    ''' current level's RoomData at index SelectedRoom.Name. Nothing is written when no room is
    ''' selected or window_Data.Updating is True, but the autosave below still runs.
    ''' </summary>
    Public Sub StoreRoomInfo()
        If Not SelectedRoom Is Nothing And window_Data.Updating = False Then
            Dim Room As Integer = SelectedRoom.Name
            Dim Data As RoomData = Levels(CurrentLevel).Rooms(Room)

            Data.Title = window_Data.txt_RoomName.Text
            Data.Description = window_Data.rtb_Description.Text
            Data.Monsters = window_Data.rtb_Creatures.Text
            Data.Items = window_Data.rtb_Items.Text
            Data.Size = SelectedRoom.Size
            Data.Location = SelectedRoom.Location
            Data.Level = CurrentLevel
            Data.BackColor = SelectedRoom.ShapeBackColor

            Data.FillStyle = SelectedRoom.ShapeFillStyle

            Data.IsCorridor = window_Data.cb_Corridor.Checked


            ' Writes the modified structure copy back; without this line the edits would be lost.
            Levels(CurrentLevel).Rooms(Room) = Data
        End If

        If AutoSaveFileName.Length > 0 Then
            SaveCrawlNotesFile(AutoSaveFileName)
        End If
    End Sub

    Public Sub SaveConfiguration()

    End Sub

    Public Sub LoadConfiguration()

    End Sub


End Module
