''' <summary>
''' Declares serializable structures for a room counter and a list of rooms, each with name, size,
''' location, title, description, items and monsters, plus module-level fields of those shapes.
''' </summary>
Module v1_Import

    <Serializable()> _
    Private Structure SaveFileData
        Dim InternalRoomNumber As Integer
        Dim Rooms As List(Of RoomData)
    End Structure

    <Serializable()> _
    Private Structure RoomData
        Dim Name As String
        Dim Size As Size
        Dim Location As Point
        Dim Title As String
        Dim Description As String
        Dim Items As String
        Dim Monsters As String
    End Structure

    Dim Rooms As New List(Of RoomData)
    Dim InternalRoomNumber As Integer = 0

    Public Sub ImportCrawlNotesV1File()
    End Sub
End Module
