''' <summary>
''' Covers what happens after a successful conversion. Leaving step 3 by Next, or by Skip after a
''' confirmation, strips the debugging lines from AI.con and AIpathFinding.con, and the Advanced
''' Tweaker puts them back without doubling them. Pathmaps_Follow_The_8_Bit_Map calls the tweaker's
''' packing methods directly on a hand-made 8-bit map and traces the output bit by bit.
''' </summary>
Public Class FinishTests
    ''' <summary>
    ''' Counts only whole lines equal to Line, so a longer line that contains it is not counted.
    ''' </summary>
    Private Shared Function Count(ByVal Text As String, ByVal Line As String) As Integer
        Return Text.Split(New String() {vbCrLf}, StringSplitOptions.None).Count(Function(l) l = Line)
    End Function

    Private Shared Sub Assert_Debugging_Stripped(ByVal Folder As String)
        Dim AI As String = File.ReadAllText(Folder & "/AI.con")
        Assert.Contains("game.showAIstats 0", AI)
        Assert.DoesNotContain("game.showAIstats 1", AI)
        Assert.DoesNotContain("ai.showBotStats", AI)
        Dim PathFinding As String = File.ReadAllText(Folder & "/AIpathFinding.con")
        ' ai.loadMaps stays because the tweaker inserts its lines right after it.
        Assert.Contains("ai.loadMaps", PathFinding)
        Assert.DoesNotContain("run StaticObjects.con", PathFinding)
        Assert.DoesNotContain("ai.createAllMaps", PathFinding)
    End Sub

    Private Shared Sub Assert_Finished(ByVal Form As Form1)
        Assert.Same(Form.Panel4, Shown_Step(Form))
        ' On the last step both Back and Next are off, and the third button now reads Finish.
        Assert.False(Form.Button1.Enabled Or Form.Button2.Enabled)
        Assert.Equal("Finish", Form.Button3.Text)
    End Sub

    <Fact>
    Public Sub Next_On_Step_3_Strips_The_Debugging_Lines()
        Dim Form As Form1 = Start()
        Dim Folder As String = Convert_To_Step_3(Form)
        Assert.Same(Form.Panel3, Shown_Step(Form))

        Form.Button2.PerformClick()

        Assert_Finished(Form)
        Assert_Debugging_Stripped(Folder)
    End Sub

    <Fact>
    Public Sub Skip_Asks_First_And_Strips_Only_On_OK()
        Dim Form As Form1 = Start()
        Dim Folder As String = Convert_To_Step_3(Form)
        Dim AI As String = File.ReadAllText(Folder & "/AI.con")

        ' Cancel on the confirmation leaves step 3 and both files exactly as they were.
        Dim Said As List(Of String) = Answering(AddressOf Form.Button6.PerformClick, Click("Cancel"))
        Assert.EndsWith("Do you really want to skip the pathmaps?", Said(0))
        Assert.Same(Form.Panel3, Shown_Step(Form))
        Assert.Equal(AI, File.ReadAllText(Folder & "/AI.con"))
        Assert.Contains("ai.createAllMaps", File.ReadAllText(Folder & "/AIpathFinding.con"))

        Answering(AddressOf Form.Button6.PerformClick, Click("OK"))
        Assert_Finished(Form)
        Assert_Debugging_Stripped(Folder)
    End Sub

    <Fact>
    Public Sub Advanced_Tweaker_Puts_The_Debugging_Lines_Back_Once()
        Dim Form As Form1 = Start()
        Dim Folder As String = Convert_To_Step_3(Form)
        Form.Button2.PerformClick()

        Form.Button5.PerformClick()
        Dim Tweaker As Advanced_tweeking = Application.OpenForms.OfType(Of Advanced_tweeking).Last()
        Assert.True(Tweaker.Visible)
        Assert.False(Form.Visible)
        Assert.Equal(Folder, Tweaker.Label2.Text)

        ' A second press must add nothing, because each line is only added when it is missing.
        For Each Press As Integer In {1, 2}
            Assert.Equal({"[Default] The debugging information is back in your map."}, Answering(AddressOf Tweaker.Button1.PerformClick, Click("OK")))
            Dim AI As String = File.ReadAllText(Folder & "/AI.con")
            Assert.Equal(1, Count(AI, "game.showAIstats 1"))
            Assert.Equal(1, Count(AI, "ai.showBotStats 1"))
            Assert.DoesNotContain("game.showAIstats 0", AI)
            Dim PathFinding As String = File.ReadAllText(Folder & "/AIpathFinding.con")
            ' createAllMaps goes in after ai.loadMaps first, then StaticObjects.con goes in right
            ' after ai.loadMaps, which pushes createAllMaps one line down.
            Assert.Contains("ai.loadMaps" & vbCrLf & "run StaticObjects.con" & vbCrLf & "ai.createAllMaps" & vbCrLf, PathFinding)
            Assert.Equal(1, Count(PathFinding, "ai.createAllMaps"))
        Next

        ' Without AIpathFinding.con the tweaker shows the path error instead of the success
        ' message.
        File.Delete(Folder & "/AIpathFinding.con")
        Assert.Equal({"[Error] An error occured processing your files.  Make sure you have the correct path for your map."}, Answering(AddressOf Tweaker.Button1.PerformClick, Click("OK")))
        Tweaker.Hide()
    End Sub

    <Fact>
    Public Sub Pathmaps_Follow_The_8_Bit_Map()
        Dim Folder As String = New_Folder() & "/"
        Dim Map8Bit(128 * 128 - 1) As Byte
        For Cell As Integer = 0 To Map8Bit.Length - 1
            Map8Bit(Cell) = 255
        Next
        ' Row 0: 255, 128, 64, 0 then white. Segments row by row: (0,0) first black at 2/0,
        ' (1,0) all white, (0,1) at 5/3 before 1/4, (1,1) only at 63/63.
        Map8Bit(1) = 128
        Map8Bit(2) = 64
        Map8Bit(3) = 0
        Map8Bit((64 + 3) * 128 + 5) = 0
        Map8Bit((64 + 4) * 128 + 1) = 0
        Map8Bit(127 * 128 + 127) = 0
        File.WriteAllBytes(Folder & "Tank0Level0Map8Bit.raw", Map8Bit)
        Dim Tweaker As New Advanced_tweeking
        Tweaker.Map_Directory = Folder
        Tweaker.Current_Map = "Tank0"
        Tweaker.World_Size = 128

        ' The search map keeps the top bit of each cell. Row 0 starts 255, 128, 64, 0, 255…, which
        ' gives 1 1 0 0 1 1 1 1 = &HCF.
        Tweaker.AIPathMap(Folder & "Tank0Level0Map.raw", 0, 128, False)
        Tweaker.AIPathMap(Folder & "TankInfo.raw", 0, 128, True)
        Tweaker.SmallOnePack(Folder & "Tank.raw")

        Dim Search As Byte() = File.ReadAllBytes(Folder & "Tank0Level0Map.raw")
        Assert.Equal(2048, Search.Length)
        Assert.Equal({&HCF, &HFF}, Search.Take(2).Select(Function(b) CInt(b)))
        ' Cell 67*128+5 is in byte 67*16 at bit 5 from the left, so 11111011 = &HFB. Cell 68*128+1
        ' gives &HBF, and the last cell is the last bit of byte 2047, &HFE.
        Assert.Equal(&HFB, CInt(Search((64 + 3) * 16)))
        Assert.Equal(&HBF, CInt(Search((64 + 4) * 16)))
        Assert.Equal(&HFE, CInt(Search(2047)))
        Dim Info As Byte() = File.ReadAllBytes(Folder & "TankInfo.raw")
        Assert.Equal(4096, Info.Length)
        ' At two bits per cell, 255, 128, 64 and 0 keep 11, 10, 01 and 00, so the first byte is
        ' 11100100 = &HE4. The last byte holds three white cells and then the black one, &HFC.
        Assert.Equal({&HE4, &HFF}, Info.Take(2).Select(Function(b) CInt(b)))
        Assert.Equal(&HFC, CInt(Info(4095)))
        ' Below 128 counts as black, so 64 at 2/0 is the first waypoint. In segment (0,1), 5/3
        ' wins because row 3 is scanned before row 4.
        Assert.Equal(New Byte() {2, 0, 255, 255, 5, 3, 63, 63}, File.ReadAllBytes(Folder & "Tank.raw"))
    End Sub
End Class
