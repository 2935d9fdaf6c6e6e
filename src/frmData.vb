Imports Microsoft.VisualBasic.PowerPacks

Public Class frmData
    Public Updating As Boolean = False
    Private SolidIndex As Integer

    Private Sub RoomShape_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles os_CircleRoom.Click, rs_SquareRoom.Click
        'Change all the select shapes to white background images

        os_CircleRoom.BackColor = Color.White
        rs_SquareRoom.BackColor = Color.White

        'Set this select shape to something yellowish
        sender.BackColor = Color.Yellow
        ' This matches the Tag strings set in the designer, and any other tag leaves RoomShape
        ' unchanged. sender is late-bound here, which needs Option Strict Off.
        Select Case sender.tag
            Case "Square"
                RoomShape = enumRoomShapes.Square
            Case "Circle"
                RoomShape = enumRoomShapes.Circle
        End Select
    End Sub
    Private Sub RoomShape_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles os_CircleRoom.DoubleClick, rs_SquareRoom.DoubleClick
        'Call the create room for the currently selected map location
        frmMain.RoomCreate(-1, -1)
    End Sub
    Private Sub RoomShape_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles os_CircleRoom.MouseEnter, rs_SquareRoom.MouseEnter
        'If the shape is currently selected, don't do anything
        If CType(sender.backcolor, Color) <> Color.Yellow Then sender.BackColor = Color.SkyBlue
    End Sub
    Private Sub RoomShape_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles os_CircleRoom.MouseLeave, rs_SquareRoom.MouseLeave
        'Determine if the backcolour is yellow
        If CType(sender.backcolor, Color) <> Color.Yellow Then sender.BackColor = Color.White
    End Sub

    Private Sub frmData_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Set rs_SquareRoom to be the selected shape
        rs_SquareRoom.BackColor = Color.Yellow
        pn_BackColor.BackColor = Color.White

        Dim FillStyleList() As String = [Enum].GetNames(GetType(FillStyle))
        Dim StyleName As String

        'Fill cmb_FillStyle
        For Each StyleName In FillStyleList
            If StyleName <> "Transparent" Then cmb_FillStyle.Items.Add(StyleName)
            ' SolidIndex is a position in the combo box. Because Transparent is left out,
            ' positions need not match the enum's values.
            If StyleName = "Solid" Then SolidIndex = cmb_FillStyle.Items.Count - 1
        Next
        'Select the default (Solid) index on the fill style combobox
        cmb_FillStyle.SelectedIndex = SolidIndex

        'Set the application info in the Help tab
        lbl_NameVersion.Text = "CrawlNotes v" & Version
    End Sub
    Private Sub frmData_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        'Redraw the form
        Me.Refresh()
    End Sub
    Public Sub UpdateSizeInfo()
        'Update size infos
        If SelectedRoom Is Nothing = False Then
            ' Each grid square is 16 pixels and stands for 5 feet, so Width 128 gives 128/16 = 8
            ' squares and 8*5 = 40ft. "/" is floating division, so a width of 120 shows 7.5
            ' squares and 37.5ft.
            lbl_Size.Text = SelectedRoom.Width / 16 * 5 & "ft x " & SelectedRoom.Height / 16 * 5 & _
                            "ft, " & SelectedRoom.Width / 16 & " squares by " & SelectedRoom.Height / 16 & _
                            " squares"
        Else
            lbl_Size.Text = "N/A"
        End If
    End Sub
    Public Sub UpdateRoomInfo()
        'Set the updating variable so controls don't trigger automated actions
        Updating = True

        ' SelectedRoom.Name is converted to Integer and used as the index into the current level's
        ' Rooms list. It must hold a numeric string within range, or the lookup throws.
        Dim RoomName As Integer

        'Update room info
        If SelectedRoom Is Nothing = False Then
            'Store room name into variable
            RoomName = SelectedRoom.Name

            'Move the room information to the selected room's associated controls
            txt_RoomName.Text = Levels(CurrentLevel).Rooms(RoomName).Title
            rtb_Description.Text = Levels(CurrentLevel).Rooms(RoomName).Description
            rtb_Creatures.Text = Levels(CurrentLevel).Rooms(RoomName).Monsters
            rtb_Items.Text = Levels(CurrentLevel).Rooms(RoomName).Items
            pn_BackColor.BackColor = Levels(CurrentLevel).Rooms(RoomName).BackColor
            If Levels(CurrentLevel).Rooms(RoomName).FillStyle = -1 Then
                cmb_FillStyle.SelectedIndex = SolidIndex
            Else
                cmb_FillStyle.SelectedIndex = Levels(CurrentLevel).Rooms(RoomName).FillStyle
            End If
            cb_Corridor.Checked = Levels(CurrentLevel).Rooms(RoomName).IsCorridor
        Else
            'Empty the controls
            txt_RoomName.Text = ""
            rtb_Description.Text = ""
            rtb_Creatures.Text = ""
            rtb_Items.Text = ""
            cb_Corridor.Checked = False
        End If

        'Updating done
        Updating = False
    End Sub

    ''' <summary>
    ''' These handlers also fire while UpdateRoomInfo fills the controls, since setting Text raises
    ''' TextChanged.
    ''' </summary>
    Private Sub DataChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_RoomName.TextChanged, rtb_Description.TextChanged, rtb_Items.TextChanged, rtb_Creatures.TextChanged
        'Store the information whenever certain things happen to prevent data loss
        If SelectedRoom Is Nothing = False Then
            StoreRoomInfo()
            If sender Is txt_RoomName Then
                ' Only the title is copied onto the room shape's own text.
                SelectedRoom.Text = txt_RoomName.Text
            End If
        End If
    End Sub
    Public Sub ResetRoomButtons()
        os_CircleRoom.BackColor = Color.White
        rs_SquareRoom.BackColor = Color.White
        RoomShape = enumRoomShapes.None
    End Sub
    Private Sub cmb_Levels_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Levels.SelectedIndexChanged
        'Set CurrentLevel to the selected index of cmb_Levels
        CurrentLevel = cmb_Levels.SelectedIndex
        ' The old level's room control is gone, so it must not stay selected.
        SelectedRoom = Nothing

        'Refresh level
        frmMain.RefreshLevel()
    End Sub
    Private Sub btn_AddLevel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AddLevel.Click
        'Add a new level to the end of the list
        Dim AddLevel As LevelData = Nothing
        ' The new level's number is Levels.Count taken before Add, so with levels 0 to 2 present
        ' it gets 3, which is also its index. The combo item must be added with the same value
        ' before Levels.Add raises the count.
        AddLevel.Level = Levels.Count
        AddLevel.Rooms = New List(Of RoomData)
        cmb_Levels.Items.Add(Levels.Count)
        Levels.Add(AddLevel)
    End Sub
    Private Sub btn_DeleteLevel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DeleteLevel.Click
        'Disallow level deletion
        MsgBox("Level deletion has not been implemented.")
    End Sub
    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        'Create a dialog box for saving
        Dim dlgSaveDialog As New SaveFileDialog

        'Set the filter so only CrawlNotes XML files can be selected
        dlgSaveDialog.Filter = "CrawlNotes XML (*.cnx)|*.cnx|All files (*.*)|*.*"

        'Show the dialog
        dlgSaveDialog.ShowDialog()

        'Save the file using the picked filename
        If dlgSaveDialog.FileName.Length > 0 Then
            SaveCrawlNotesFile(dlgSaveDialog.FileName)

            'Set autosave filename
            AutoSaveFileName = dlgSaveDialog.FileName

            MsgBox("Level saved.")
        End If
    End Sub
    Private Sub tc_Data_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tc_Data.SelectedIndexChanged
        ' The tab is matched by its caption, so renaming the Map tab's text stops the map from
        ' being rebuilt when it is shown.
        If tc_Data.SelectedTab.Text = "Map" Then
            CreateMap()
        End If
    End Sub
    Private Sub btn_BackColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_BackColor.Click
        'Create a color dialog box
        Dim dlgColor As New ColorDialog

        'Set the initial color
        dlgColor.Color = Color.White

        'Show the dialog box; a cancelled dialog changes nothing
        If dlgColor.ShowDialog() <> DialogResult.OK Then Exit Sub

        'Set pn_BackColor to the selected color
        pn_BackColor.BackColor = dlgColor.Color

        'If a room is selected, apply changes and store changes
        If SelectedRoom Is Nothing = False Then
            SelectedRoom.ShapeBackColor = pn_BackColor.BackColor
            StoreRoomInfo()
        End If
    End Sub
    Private Sub cmb_FillStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_FillStyle.SelectedIndexChanged
        'If a room is selected, apply changes and store changes
        If SelectedRoom Is Nothing = False Then
            If cmb_FillStyle.Text = "Solid" Then
                ' -1 stands for Solid, and UpdateRoomInfo maps it back to SolidIndex.
                SelectedRoom.ShapeFillStyle = -1 'Special case
                SelectedRoom.FixSelectColors()
            Else
                ' The stored value is the position in cmb_FillStyle, not a FillStyle value.
                ' UpdateRoomInfo feeds it straight back into SelectedIndex, so the list built in
                ' frmData_Load must keep its order and content for rooms to reload their style.
                SelectedRoom.ShapeFillStyle = cmb_FillStyle.SelectedIndex
                SelectedRoom.FixSelectColors()
            End If
            StoreRoomInfo()
        End If
    End Sub
    Private Sub btn_Load_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Load.Click
        'Create dialog box
        Dim dlgOpenDialog As New OpenFileDialog

        'Only CrawlNotes XML files can be picked when opening files
        dlgOpenDialog.Filter = "CrawlNotes XML (*.cnx)|*.cnx|All files (*.*)|*.*"

        'Show the dialog
        dlgOpenDialog.ShowDialog()

        ' The old map is cleared before loading, so a failed load leaves nothing of it behind.
        If dlgOpenDialog.FileName.Length > 0 Then
            ' Clear Levels
            frmMain.DoNew(True)

            'Load the selected file
            LoadCrawlNotesFile(dlgOpenDialog.FileName)

            'If LoadCrawlNotes returned a null Levels object, the file is not a CrawlNotes map
            If Levels Is Nothing Then
                MsgBox("The selected file is not a valid CrawlNotes map. Please note that " & _
                       "CrawlNotes v2.0 is not compatible with v1.x maps.", vbOKOnly + vbCritical)
                frmMain.DoNew(False)
            Else
                'Do post-loading niceties
                frmMain.PerformLoadTasks(dlgOpenDialog.FileName)
            End If
        End If
    End Sub
    Private Sub btn_New_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_New.Click
        Dim Result As MsgBoxResult

        'Verify if the user really wants to start a new map
        Result = MsgBox("Are you sure?", vbYesNo)

        If Result = vbYes Then
            'Clear the level
            frmMain.DoNew(False)
        End If
    End Sub
    Private Sub btn_HTML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_HTML.Click
        'Create a dialog box for saving
        Dim dlgSaveDialog As New SaveFileDialog

        'Set the filter so only HTML files can be selected
        dlgSaveDialog.Filter = "HTML (*.html)|*.html|All files (*.*)|*.*"

        'Show the dialog
        dlgSaveDialog.ShowDialog()

        'Save the file using the picked filename
        If dlgSaveDialog.FileName.Length > 0 Then
            SaveCrawlNotesHTMLFile(dlgSaveDialog.FileName)
        End If
    End Sub
    ''' <summary>
    ''' This reapplies the colour already shown in the swatch without reopening the dialog.
    ''' </summary>
    Private Sub pn_BackColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pn_BackColor.Click
        'If a room is selected, apply changes and store changes
        If SelectedRoom Is Nothing = False Then
            SelectedRoom.ShapeBackColor = pn_BackColor.BackColor
            StoreRoomInfo()
        End If
    End Sub
    Private Sub cb_Corridor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_Corridor.CheckedChanged
        'If a room is selected, store the info to the selected room
        If SelectedRoom Is Nothing = False Then
            StoreRoomInfo()
        End If
    End Sub
    Private Sub btn_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Exit.Click
        Dim Result As MsgBoxResult

        'Verify if the user really wants to exit
        Result = MsgBox("Are you sure?", vbYesNo)

        If Result = vbYes Then
            'Close the application
            Application.Exit()
        End If
    End Sub
    Private Sub lbl_NewVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_NewVersion.Click
        'Open the applications page in the explorer
        Shell("explorer http://www.notes-home.example/apps/", AppWinStyle.MaximizedFocus)
    End Sub
    Private Sub lbl_NewVersion_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_NewVersion.MouseEnter
        'Highlight the link
        lbl_NewVersion.ForeColor = Color.Blue
    End Sub
    Private Sub lbl_NewVersion_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_NewVersion.MouseLeave
        'Restore the link colour

        If lbl_NewVersion.Text.Contains("notes-home") Then
            lbl_NewVersion.ForeColor = Color.Black
        Else
            lbl_NewVersion.ForeColor = Color.Green
        End If

    End Sub
End Class
