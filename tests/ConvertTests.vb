''' <summary>
''' Runs the conversion step of the wizard end to end on made-up maps from Make_Map, checking the
''' files it writes, the dialogs it raises in order and how it recovers when a run fails part-way.
''' Each test answers dialogs through Answering. A typed folder gives BFVietnam output and a folder
''' browsed for under bf1942/levels gives BF1942 output. The two differ in the header of
''' AIpathFinding.con and in whether heli and amphibious maps are made.
''' </summary>
Public Class ConvertTests
    ''' <summary>
    ''' A full run says one US-flag question per flag, in the order ControlPoints.con lists them,
    ''' then the vehicle-type dialog by its title, for RaftSpawner.
    ''' </summary>
    Private Shared ReadOnly Flag_Prompts As String() = {"[Default] Is this Flag a US Flag?" & vbCrLf & "AlphaFlag", "[Default] Is this Flag a US Flag?" & vbCrLf & "BravoFlag", "[Default] Is this Flag a US Flag?" & vbCrLf & "CharlieFlag", "Vehicle type"}

    <Fact>
    Public Sub Converts_A_BFV_Map_Typed_In()
        Dim Form As Form1 = Start()
        Dim Folder As String = Make_Map(New_Folder())
        ' The first Next only moves from Getting Started to step 1, and the second Next, below,
        ' runs the conversion on the typed folder.
        Form.Button2.PerformClick()
        Form.TextBox1.Text = Folder

        Assert.Equal(Flag_Prompts, Answering(AddressOf Form.Button2.PerformClick, Map_Answers()))

        Assert.Same(Form.Panel2, Shown_Step(Form))
        ' 12 is where a completed conversion leaves the bar, and Back after a failed run puts it
        ' back to 0.
        Assert.Equal(12, Form.ProgressBar1.Value)
        Assert.Contains("Processing BFVietnam map.", Form.TextBox2.Text)
        Assert.True(Form.Button1.Enabled And Form.Button2.Enabled And Form.Button3.Enabled)
        Assert.True(File.Exists(Folder & "/singleplayer/ControlPoints.con"))
        Dim AI As String = File.ReadAllText(Folder & "/AI.con")
        Assert.Contains("ai.setWorldSize 128 128", AI)
        ' The world size is read from Init/Terrain.con, and no 1024 is left anywhere in AI.con.
        Assert.DoesNotContain("1024", AI)

        ' Each flag gets its 20 x 20 box; the first flag of each side is its Base, side 1 for US.
        Dim Areas As String = File.ReadAllText(Folder & "/ai/StrategicAreas.con")
        ' The box runs from X-10/Z-10 to X+10/Z+10 and drops Y: AlphaFlag at 100/20/300 gives
        ' 90/290 110/310, and CharlieFlag at 70/5/80 gives 60/70 80/90.
        Assert.Contains("aiStrategicArea.create AlphaFlag 90/290 110/310 60 land", Areas)
        Assert.Contains("aiStrategicArea.create CharlieFlag 60/70 80/90 60 land", Areas)
        ' The empty last element makes the joined text end in a line break, so the last neighbour
        ' is matched as a whole line.
        Assert.Contains(String.Join(vbCrLf, "aiStrategicArea.setActive AlphaFlag", "aiStrategicArea.addObjectTypeFlag Base", "aiStrategicArea.addObjectTypeFlag ControlPoint", "AIStrategicArea.addNeighbour BravoFlag", "AIStrategicArea.addNeighbour CharlieFlag", ""), Areas)
        Assert.Contains(String.Join(vbCrLf, "aiStrategicArea.setActive BravoFlag", "aiStrategicArea.addObjectTypeFlag Base"), Areas)
        ' CharlieFlag is the second non-US flag, so it gets Route where the first one, BravoFlag,
        ' got Base.
        Assert.Contains(String.Join(vbCrLf, "aiStrategicArea.setActive CharlieFlag", "aiStrategicArea.addObjectTypeFlag Route"), Areas)
        ' The split leaves the text before the first flag in Sides(0), then one chunk per flag in
        ' file order: Alpha, Bravo, Charlie.
        Dim Sides As String() = Areas.Split(New String() {"aiStrategicArea.setActive "}, StringSplitOptions.None)
        Assert.Contains("aiStrategicArea.setSide 1", Sides(1))
        Assert.Contains("aiStrategicArea.setSide 2", Sides(2))
        Assert.Contains("aiStrategicArea.setSide 2", Sides(3))
        ' Bots are ordered to the flag's ground point, X/Z: AlphaFlag stands at 100/20/300.
        Assert.Contains("AIStrategicArea.setOrderPosition Infantry 100/300" & vbCrLf, Sides(1))
        ' BravoFlag at 50/10/60 gives 50/60, under the Amphibius spelling the output uses.
        Assert.Contains("AIStrategicArea.setOrderPosition Amphibius 50/60" & vbCrLf, Sides(2))

        Dim PathFinding As String = File.ReadAllText(Folder & "/AIpathFinding.con")
        Assert.StartsWith("rem *** pathfinding debug mode", PathFinding)
        ' Spawn points are X/Z per map number: 0 from PattonSpawner at 10/0/20, 1 from
        ' SoldierSpawn at 5/0/6, and 2 from RaftSpawner, answered Boat, at 30/0/40.
        Assert.Contains("ai.setMapSpawnPoints 0 10/20" & vbCrLf, PathFinding)
        Assert.Contains("ai.setMapSpawnPoints 1 5/6" & vbCrLf, PathFinding)
        Assert.Contains("ai.setMapSpawnPoints 2 30/40" & vbCrLf, PathFinding)
        Assert.Contains("ai.addSearchMap Heli5", PathFinding)
        Assert.Contains("ai.addSearchMap Amphibius6", PathFinding)

        ' Each of the seven maps gets a full set, and each level halves the side: 128, 64, 32.
        For Each Map As String In {"Tank0", "Infantry1", "Boat2", "Landingcraft3", "Car4", "Heli5", "Amphibius6"}
            Dim Pathmap As String = Folder & "/Pathfinding/" & Map
            Assert.Equal(128 * 128, New FileInfo(Pathmap & "Level0Map8Bit.raw").Length)
            Assert.Equal(64 * 64, New FileInfo(Pathmap & "Level1Map8Bit.raw").Length)
            Assert.Equal(32 * 32, New FileInfo(Pathmap & "Level2Map8Bit.raw").Length)
            ' Level 0 search maps hold one bit per cell (128*128/8 = 2048 bytes), and all of them
            ' are zero, so no cell of the new 8-bit map reaches 128.
            Assert.Equal(New Byte(128 * 128 \ 8 - 1) {}, File.ReadAllBytes(Pathmap & "Level0Map.raw"))
            Assert.Equal(64 * 64 \ 8, New FileInfo(Pathmap & "Level1Map.raw").Length)
            Assert.Equal(32 * 32 \ 8, New FileInfo(Pathmap & "Level2Map.raw").Length)
            ' Info maps are named without the map's digit and hold two bits per cell, 4096 zero
            ' bytes.
            Assert.Equal(New Byte(128 * 128 \ 4 - 1) {}, File.ReadAllBytes(Folder & "/Pathfinding/" & Map.TrimEnd("0123456789".ToCharArray) & "Info.raw"))
            ' Waypoint map: 128 / 64 gives 2 segments a side, so 4 segments of 2 bytes, each 0 0
            ' because its first cell is already below 128.
            Assert.Equal(New Byte(7) {}, File.ReadAllBytes(Folder & "/Pathfinding/" & Map.TrimEnd("0123456789".ToCharArray) & ".raw"))
        Next
    End Sub

    <Fact>
    Public Sub Converts_A_BF1942_Map_Browsed_For()
        Dim Form As Form1 = Start()
        ' The folder lies under bf1942/levels, the layout Browse accepts, and the run below
        ' produces BF1942 output for it.
        Dim Folder As String = Make_Map(New_Folder() & "/bf1942/levels/Testmap")
        Form.Button2.PerformClick()
        Answering(AddressOf Form.Button4.PerformClick, Pick_Folder(Folder))
        ' The picker gives the path with backslashes, so the expected text is converted the same
        ' way.
        Assert.Equal(Folder.Replace("/", "\"), Form.TextBox1.Text)

        Dim Amphibious_And_Heli_Enabled As Boolean = True
        Dim Answers As Func(Of Form, Boolean)() = Map_Answers()
        ' The fourth answer records whether Form2 offered amphibious (Button6) or heli (Button7)
        ' before it chooses Boat.
        Answers(3) = Function(Dialog)
                         Amphibious_And_Heli_Enabled = CType(Dialog, Form2).Button6.Enabled Or CType(Dialog, Form2).Button7.Enabled
                         Return Click("Boat")(Dialog)
                     End Function
        Assert.Equal(Flag_Prompts, Answering(AddressOf Form.Button2.PerformClick, Answers))

        Assert.False(Amphibious_And_Heli_Enabled)
        Assert.Equal(12, Form.ProgressBar1.Value)
        Assert.Contains("Processing BF1942 map.", Form.TextBox2.Text)
        Dim PathFinding As String = File.ReadAllText(Folder & "/AIpathFinding.con")
        ' The BF1942 file is wrapped in a host-only if block instead of the BFV debug-mode header.
        Assert.StartsWith("if v_arg1 == host" & vbCrLf, PathFinding)
        Assert.EndsWith("ai.createAllMaps" & vbCrLf & "endif" & vbCrLf, PathFinding)
        Assert.Contains("ai.setMapSpawnPoints 2 30/40" & vbCrLf, PathFinding)
        Assert.DoesNotContain("Heli5", PathFinding)
        Assert.DoesNotContain("Amphibius6", PathFinding)
        Assert.Contains("ai.setWorldSize 128 128", File.ReadAllText(Folder & "/AI.con"))
        Assert.True(File.Exists(Folder & "/Pathfinding/Car4Level0Map.raw"))
        Assert.False(File.Exists(Folder & "/Pathfinding/Heli5Level0Map8Bit.raw"))
    End Sub

    <Fact>
    Public Sub Browse_Refuses_A_Folder_Outside_The_Game_Levels()
        Dim Form As Form1 = Start()
        Form.Button2.PerformClick()
        Form.TextBox1.Text = "typed"
        ' Said(0) is the picker's own title, and the error box follows it.
        Dim Said As List(Of String) = Answering(AddressOf Form.Button4.PerformClick, Pick_Folder(New_Folder()), Click("OK"))
        Assert.StartsWith("[Error] The directory you selected doesn't appear to be correct.", Said(1))
        ' A refused folder leaves the typed text in place.
        Assert.Equal("typed", Form.TextBox1.Text)
    End Sub

    <Fact>
    Public Sub Failed_Runs_Show_An_Error_And_Back_Lets_It_Run_Again_Afresh()
        Dim Form As Form1 = Start()
        Dim Folder As String = New_Folder()
        Form.Button2.PerformClick()
        Form.TextBox1.Text = Folder

        ' An empty folder fails before any flag prompt, and one OK closes the error box.
        Dim Said As List(Of String) = Answering(AddressOf Form.Button2.PerformClick, Click("OK"))
        Assert.Equal({"[Error] An error occured processing your files.  Make sure you have the correct path for your map."}, Said)
        ' After a failure Button1 (Back) and Button3 stay enabled and Next is off, so the user has
        ' to go Back to run again.
        Assert.True(Form.Button1.Enabled And Form.Button3.Enabled)
        Assert.False(Form.Button2.Enabled)

        Form.Button1.PerformClick()
        Assert.Equal(0, Form.ProgressBar1.Value)
        ' This run fails part-way: PattonSpawner is read, then RaftSpawner's position is no number.
        Make_Map(Folder)
        Write_Con(Folder & "/Conquest/ObjectSpawns.con", "Object.create PattonSpawner", "Object.absolutePosition 10/0/20", "Object.create RaftSpawner", "Object.absolutePosition thirty/0/40")
        ' The three flag prompts come first, and the spawn error comes before the vehicle-type
        ' dialog could ask about RaftSpawner.
        Assert.Equal(Flag_Prompts.Take(3).Concat(Said), Answering(AddressOf Form.Button2.PerformClick, Click("Yes"), Click("No"), Click("No"), Click("OK")))
        ' And this one fails reading the flags: AlphaFlag and BravoFlag are read, CharlieFlag's position is no number.
        Form.Button1.PerformClick()
        Make_Map(Folder)
        Write_Con(Folder & "/Conquest/ControlPoints.con", "Object.create AlphaFlag", "Object.absolutePosition 100/20/300", "Object.create BravoFlag", "Object.absolutePosition 50/10/60", "Object.create CharlieFlag", "Object.absolutePosition seventy/5/80")
        ' Each flag is asked about as it is read, so failing at CharlieFlag cuts off the third
        ' prompt.
        Assert.Equal(Flag_Prompts.Take(2).Concat(Said), Answering(AddressOf Form.Button2.PerformClick, Click("Yes"), Click("No"), Click("OK")))

        Form.Button1.PerformClick()
        Make_Map(Folder)
        Assert.Equal(Flag_Prompts, Answering(AddressOf Form.Button2.PerformClick, Map_Answers()))
        Assert.Equal(12, Form.ProgressBar1.Value)
        Assert.True(Form.Button2.Enabled)
        ' The retry writes each flag and spawn point once.
        Assert.Single(Text.RegularExpressions.Regex.Matches(File.ReadAllText(Folder & "/ai/StrategicAreas.con"), "create AlphaFlag"))
        Assert.Contains("ai.setMapSpawnPoints 0 10/20" & vbCrLf, File.ReadAllText(Folder & "/AIpathFinding.con"))
    End Sub
End Class
