Public Class Advanced_tweeking
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Generate_Blank_Pathmap sets these three to the map's Pathfinding directory (ending in "\"),
    ''' the search map's name and the level-0 side before calling AIPathMap and SmallOnePack.
    ''' </summary>
    Public Map_Directory As String
    Public Current_Map As String
    Public World_Size As Integer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Sub Set_Map_Directory(ByVal Directory As String)
        Map_Directory = Directory
        Label2.Text = Directory
    End Sub

    ''' <summary>
    ''' Packs the Size x Size 8-bit map of one level, cell by cell in file order and most significant
    ''' bit first: the search map keeps the top bit of each cell, the info map (Info True) the top
    ''' two. 0 (black) lets bots through and 255 (white) blocks them.
    ''' </summary>
    Public Sub AIPathMap(ByVal FileName As String, ByVal Level As Integer, ByVal Size As Integer, ByVal Info As Boolean)
        Dim Map8Bit As Byte() = System.IO.File.ReadAllBytes(Map_Directory & Current_Map & "Level" & Level & "Map8Bit.raw")
        Dim Bits As Integer = IIf(Info, 2, 1)
        Dim Packed((Size * Size * Bits + 7) \ 8 - 1) As Byte
        Dim Cell As Integer
        For Cell = 0 To Size * Size - 1
            Packed(Cell * Bits \ 8) = Packed(Cell * Bits \ 8) Or (Map8Bit(Cell) >> (8 - Bits) << (8 - Bits - Cell * Bits Mod 8))
        Next
        System.IO.File.WriteAllBytes(FileName, Packed)
    End Sub

    ''' <summary>
    ''' Writes the waypoint map: the level-0 map cut into 64 x 64 segments, row by row, and for each
    ''' segment the column and row of its first black cell in scan order, or 255 255 where it has none.
    ''' </summary>
    Public Sub SmallOnePack(ByVal FileName As String)
        Dim Map8Bit As Byte() = System.IO.File.ReadAllBytes(Map_Directory & Current_Map & "Level0Map8Bit.raw")
        Dim Waypoints As New System.IO.MemoryStream
        Dim Waypoint As Byte()
        Dim SegmentX, SegmentY, X, Y As Integer
        For SegmentY = 0 To World_Size \ 64 - 1
            For SegmentX = 0 To World_Size \ 64 - 1
                Waypoint = New Byte() {255, 255}
                For Y = 0 To 63
                    For X = 0 To 63
                        If Waypoint(0) = 255 AndAlso Map8Bit((SegmentY * 64 + Y) * World_Size + SegmentX * 64 + X) < 128 Then Waypoint = New Byte() {X, Y}
                    Next
                Next
                Waypoints.Write(Waypoint, 0, 2)
            Next
        Next
        System.IO.File.WriteAllBytes(FileName, Waypoints.ToArray)
    End Sub

    ''' <summary>
    ''' Puts back the lines that step 4 of the wizard removed, leaving lines that are already there.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Dim AI As String = System.IO.File.ReadAllText(Map_Directory & "\AI.con").Replace("game.showAIstats 0", "game.showAIstats 1")
            Dim AIpathFinding As String = System.IO.File.ReadAllText(Map_Directory & "\AIpathFinding.con")
            System.IO.File.WriteAllText(Map_Directory & "\AI.con", Add_Line(AI, "game.showAIstats 1", "ai.showBotStats 1"))
            AIpathFinding = Add_Line(AIpathFinding, "ai.loadMaps", "ai.createAllMaps")
            System.IO.File.WriteAllText(Map_Directory & "\AIpathFinding.con", Add_Line(AIpathFinding, "ai.loadMaps", "run StaticObjects.con"))
            MsgBox("The debugging information is back in your map.")
        Catch ex As Exception
            MsgBox("An error occured processing your files.  Make sure you have the correct path for your map.", MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Function Add_Line(ByVal Text As String, ByVal After As String, ByVal Line As String) As String
        If Text.IndexOf(Line) <> -1 Then Return Text
        Return Text.Replace(After, After & vbCrLf & Line)
    End Function

    ''' <summary>
    ''' The wizard is only hidden behind this window, so closing it ends the program as Form1_Closing does.
    ''' </summary>
    Private Sub Advanced_tweeking_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        End
    End Sub
End Class
