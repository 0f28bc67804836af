''' <summary>
''' Runs a five-page wizard that prepares a game map folder for computer-controlled players. It
''' copies template folders, reads flag, vehicle and soldier positions from the map's .con files,
''' and writes StrategicAreas.con, AIpathFinding.con and blank pathmap files. Step_Number records
''' which of Panel0 to Panel4 is in front, and the Next and Back handlers move it while setting
''' which navigation buttons are enabled. GOGOGO calls the readers before the writers: the readers
''' fill the class-level queues and World_Size, and the writers and Make_Default_Pathmaps then
''' consume them, so that order has to hold. GT is set when the folder is chosen; it selects the
''' template folder and decides whether the heli and amphibious sections are written.
''' </summary>
Public Class Form1
    Inherits System.Windows.Forms.Form

    'in this case we use an instance of a Win32 NullWindow 
    'class to make it easier
    Private Class NullWindow
        Implements System.Windows.Forms.IWin32Window

        Private Shared soleInstance As New NullWindow

        Private Sub New()

        End Sub

        Public Shared ReadOnly Property Window() As System.Windows.Forms.IWin32Window
            Get
                Return soleInstance
            End Get
        End Property

        Public ReadOnly Property Handle() As System.IntPtr Implements System.Windows.Forms.IWin32Window.Handle
            Get
                Handle = IntPtr.Zero
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Current wizard page, from 0 to 4. Button2 raises it by one and Button1 lowers it by one,
    ''' each time bringing the matching Panel to the front. Button6 sets it straight to 4.
    ''' </summary>
    Public Step_Number As Integer = 0

    ''' <summary>
    ''' One entry read from ControlPoints.con: the text after object.create and the three parts of
    ''' its absolute position. Only X and Z reach the output files.
    ''' </summary>
    Private Structure Spawn_Flag
        Dim Name As String
        Dim X, Y, Z As Integer
    End Structure
    ''' <summary>
    ''' Has the same shape as Spawn_Flag and is used for both vehicle and soldier spawns. The kind
    ''' of spawn is recorded by which queue an entry lands in, not by this structure.
    ''' </summary>
    Private Structure Spawn_Vehicle
        Dim Name As String
        Dim X, Y, Z As Integer
    End Structure
    Private GT As Game_Type
    ''' <summary>
    ''' Flags the user answered Yes to in Read_Spawn_Flags. Write_Strategic_Areas empties it while
    ''' writing the side 1 areas.
    ''' </summary>
    Private Spawn_Flag_US As New Queue
    ''' <summary>
    ''' Every flag not answered Yes. Write_Strategic_Areas empties it while writing the side 2
    ''' areas.
    ''' </summary>
    Private Spawn_Flag_NVA As New Queue
    ''' <summary>
    ''' Names of all flags in file order, whatever their side. Each area lists every other name held
    ''' here as a neighbour.
    ''' </summary>
    Private StrategicNeighbours As New Queue
    ''' <summary>
    ''' These spawn queues, one per search map, are filled by Read_Spawn_Vehicles and
    ''' Read_Spawn_Soldiers and drained by Write_AIpathFinding. The non-generic Queue stores
    ''' structures boxed, so each Dequeue yields a copy.
    ''' </summary>
    Private Spawn_Tank As New Queue
    Private Spawn_Infantry As New Queue
    Private Spawn_Boat As New Queue
    Private Spawn_LandingCraft As New Queue
    Private Spawn_Car As New Queue
    Private Spawn_Heli As New Queue
    Private Spawn_Amphibius As New Queue
    ''' <summary>
    ''' Holds the text after GeometryTemplate.worldSize in Terrain.con, as set by Copy_World_Size.
    ''' Generate_Blank_Pathmap converts it to a number, so pathmaps can only be built after it is
    ''' set.
    ''' </summary>
    Private World_Size As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Button4 reuses this single browser instance for every browse.
        folderBrowser1 = New CP.Windows.Forms.ShellFolderBrowser()
        ' Page 0 has nothing to go back to, so only Next and Cancel start enabled.
        UI_forward_only()
        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Lets the user pick the map folder and infers GT from the path. The path is lowercased before
    ''' the test, so case does not matter. A path holding the first marker checked gives
    ''' Game_Type.BFV, and one holding only the second gives BF1942. Any other path is rejected and
    ''' TextBox1 keeps its old value.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        folderBrowser1.BrowseFlags = CP.Windows.Forms.BrowseFlags.None
        folderBrowser1.Title = "Select the map directory (eg. ""...\BfVietnam\levels\[YOUR MAP]"")"
        ' When the result is false, nothing below runs, so GT and TextBox1 stay as they were.
        If folderBrowser1.ShowDialog(NullWindow.Window) Then


            If folderBrowser1.FolderPath.ToLower.IndexOf("bfvietnam\levels") = -1 Then
                If folderBrowser1.FolderPath.ToLower.IndexOf("bf1942\levels") = -1 Then
                    MsgBox("The directory you selected doesn't appear to be correct." & Chr(13) & Chr(10) & _
                                 "You must select your map directory, something like" & Chr(13) & Chr(10) & _
                                 """...\BfVietnam\levels\[YOUR MAP]"" or ""...\Bf1942\levels\[YOUR MAP]""", MsgBoxStyle.Critical)
                Else
                    GT = Game_Type.BF1942
                    TextBox1.Text = folderBrowser1.FolderPath
                End If
            Else
                GT = Game_Type.BFV
                TextBox1.Text = folderBrowser1.FolderPath
            End If


        End If

    End Sub
    ''' <summary>
    ''' Next button: each case advances exactly one page. Leaving page 1 sets the step to 2 before
    ''' GOGOGO runs, and GOGOGO sets the buttons itself. On failure it leaves only Back enabled, so
    ''' the user can return to page 1. Leaving page 3 strips debug lines from AI.con and
    ''' AIpathFinding.con and locks navigation to Finish.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Select Case Step_Number
            Case 0
                Panel1.BringToFront()
                Step_Number = 1
                UI_on()
            Case 1

                Panel2.BringToFront()
                Step_Number = 2
                GOGOGO()
            Case 2
                Panel3.BringToFront()
                Step_Number = 3
                UI_on()
            Case 3
                Panel4.BringToFront()
                Step_Number = 4
                ' Both calls edit files that GOGOGO wrote in step 2, so they rely on that run
                ' having completed.
                Clear_AI_Debugging(TextBox1.Text)
                Clear_AI_Pathfinding(TextBox1.Text)
                UI_finish()
        End Select

    End Sub
    ''' <summary>
    ''' Back button: each case steps one page down and resets ProgressBar1. Returning to page 0
    ''' disables Back again. Going back does not undo any files already written.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Select Case Step_Number
            Case 1
                Panel0.BringToFront()
                Step_Number = 0
                ProgressBar1.Value = 0
                UI_forward_only()
            Case 2
                Panel1.BringToFront()
                Step_Number = 1
                ProgressBar1.Value = 0
                UI_on()
            Case 3
                Panel2.BringToFront()
                Step_Number = 2
                ProgressBar1.Value = 0
                UI_on()
            Case 4
                Panel3.BringToFront()
                Step_Number = 3
                ProgressBar1.Value = 0
                UI_on()
        End Select

    End Sub
    ''' <summary>
    ''' Acts as Cancel on most pages and as Finish on the last. Closing raises Form1_Closing, which
    ''' ends the whole application.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' The UI_ helpers set Back (Button1), Next (Button2) and Cancel (Button3) together. UI_off is
    ''' used while GOGOGO works so that no page change can be started mid-run.
    ''' </summary>
    Private Sub UI_off()
        Button1.Enabled = False
        Button2.Enabled = False
        Button3.Enabled = False
    End Sub
    Private Sub UI_forward_only()
        Button1.Enabled = False
        Button2.Enabled = True
        Button3.Enabled = True

    End Sub
    Private Sub UI_back_only()
        Button1.Enabled = True
        Button2.Enabled = False
        Button3.Enabled = True
    End Sub
    Private Sub UI_on()
        Button1.Enabled = True
        Button2.Enabled = True
        Button3.Enabled = True
    End Sub
    ''' <summary>
    ''' On the last page only Button3 stays enabled, and it is relabelled Finish.
    ''' </summary>
    Private Sub UI_finish()
        Button1.Enabled = False
        Button2.Enabled = False
        Button3.Enabled = True
        Button3.Text = "Finish"
    End Sub
    ''' <summary>
    ''' End stops the whole process, not just this form, so any other open form closes with it.
    ''' </summary>
    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        End
    End Sub
    ''' <summary>
    ''' Appends one line to the log and advances ProgressBar1 by one. A full GOGOGO run calls this
    ''' twelve times, so the bar's Maximum must allow that many steps, or setting Value throws.
    ''' </summary>
    Private Sub Update_Status(ByVal status As String)
        TextBox2.AppendText(status & Chr(13) & Chr(10))
        ProgressBar1.Value += 1
    End Sub
    ''' <summary>
    ''' Copies each file of source into destination, overwriting files with the same name. It then
    ''' recreates each subdirectory under destination and recurses into it, so empty subdirectories
    ''' are recreated too. The top-level destination must already exist, which is why both callers
    ''' create it first.
    ''' </summary>
    Public Sub CopyDirectory(ByVal source As String, ByVal destination As String)

        Dim sourcedir As New System.IO.DirectoryInfo(source)
        For Each fi As System.IO.FileInfo In sourcedir.GetFiles()
            fi.CopyTo(System.IO.Path.Combine(destination, fi.Name), True)
        Next fi
        'now Create all the subdirectories.
        For Each sourcesubdir As System.IO.DirectoryInfo In sourcedir.GetDirectories()
            Dim destinationsubdir As String = System.IO.Path.Combine(destination, sourcesubdir.Name)
            ' CreateDirectory does nothing when the folder already exists, so copying into an
            ' existing tree merges into it.
            System.IO.Directory.CreateDirectory(destinationsubdir)
            CopyDirectory(sourcesubdir.FullName, destinationsubdir)
        Next sourcesubdir
    End Sub
    ''' <summary>
    ''' Runs the whole conversion for step 2. The template copy comes first, because
    ''' StrategicAreas.con is written into an ai subfolder that this method never creates. Flags
    ''' must be read before Write_Strategic_Areas drains them, and World_Size must be set before
    ''' Make_Default_Pathmaps runs. Both spawn readers must finish before Write_AIpathFinding drains
    ''' their queues. An exception at any point stops the chain there, shows one message and leaves
    ''' only Back and Cancel enabled, with files written so far left in place.
    ''' </summary>
    Private Sub GOGOGO()
        Try
            ' The path is read once here and passed to each helper, although Make_Default_Pathmaps
            ' reads TextBox1 again on its own.
            Dim directory As String = TextBox1.Text

            UI_off()
            ' A run that failed part-way leaves its entries behind, so each run starts empty.
            For Each Pending As Queue In New Queue() {Spawn_Flag_US, Spawn_Flag_NVA, StrategicNeighbours, Spawn_Tank, Spawn_Infantry, Spawn_Boat, Spawn_LandingCraft, Spawn_Car, Spawn_Heli, Spawn_Amphibius}
                Pending.Clear()
            Next

            TextBox2.Text = ""
            ' Update_Status adds its own line break, so the extra one here leaves a blank line
            ' after the first log entry.
            If GT = Game_Type.BF1942 Then
                Update_Status("Processing BF1942 map." & Chr(13) & Chr(10))
            ElseIf GT = Game_Type.BFV Then
                Update_Status("Processing BFVietnam map." & Chr(13) & Chr(10))
            End If
            Update_Status("Map directory: " & directory)
            Update_Status("Copying ""ai"" and ""singleplayer"" to map directory...")
            Copy_Files(directory)
            Update_Status("Copying files from ""conquest"" to ""singleplayer""...")
            Copy_Single_Player(directory)

            Update_Status("Reading flag points...")
            Read_Spawn_Flags(directory)
            Update_Status("Creating strategic areas...")
            Write_Strategic_Areas(directory)
            Update_Status("Customising ""ai"" files...")
            Update_Status("Customising .con files...")
            Copy_World_Size(directory)
            Update_Status("Adding game types...")
            Update_Status("Customising AIPathfing.con...")
            Read_Spawn_Vehicles(directory)
            Read_Spawn_Soldiers(directory)

            Write_AIpathFinding(directory)

            Update_Status("Adding Pathfinding directory...")
            Make_Default_Pathmaps()
            Update_Status(Chr(13) & Chr(10) & "Done.")

            UI_on()
        Catch ex As Exception
            MsgBox("An error occured processing your files.  Make sure you have the correct path for your map.", MsgBoxStyle.Critical)
            UI_back_only()
        End Try
    End Sub
    ''' <summary>
    ''' src_dir is a relative folder name, so it is resolved against the process's current
    ''' directory, not the map folder. The chosen template is then merged over the map folder.
    ''' </summary>
    Private Sub Copy_Files(ByVal Map_Directory As String)
        Dim src_dir As String
        Dim dst_dir As String
        If GT = Game_Type.BFV Then
            src_dir = "BFV_coop_files"
        Else
            src_dir = "BF1942_coop_files"
        End If
        dst_dir = Map_Directory
        System.IO.Directory.CreateDirectory(dst_dir)
        CopyDirectory(src_dir, dst_dir)
    End Sub
    Private Sub Copy_Single_Player(ByVal Map_Directory As String)
        'copy the stuff in the "Conquest" directory over the top of the "singleplayer" directory
        Dim src_dir As String
        Dim dst_dir As String
        ' Conquest must exist, because GetFiles on a missing folder throws
        ' DirectoryNotFoundException, which GOGOGO catches.
        src_dir = Map_Directory & "\Conquest"
        dst_dir = Map_Directory & "\singleplayer"
        System.IO.Directory.CreateDirectory(dst_dir)
        CopyDirectory(src_dir, dst_dir)
    End Sub

    ''' <summary>
    ''' Takes the size written after GeometryTemplate.worldSize in Init\Terrain.con and substitutes
    ''' it for every occurrence of the literal text 1024 1024 in AI.con. For example, a line
    ''' GeometryTemplate.worldSize 2048 gives World_Size 2048 and turns 1024 1024 into 2048 2048. If
    ''' AI.con holds no such text, it is rewritten unchanged apart from a trailing line break.
    ''' </summary>
    Private Sub Copy_World_Size(ByVal Map_Directory As String)
        'copy the worldsize of the map into the ai.con file
        Dim FileStream As System.IO.StreamReader
        Dim FileStreamW As System.IO.StreamWriter
        Dim fileData As String
        Dim tempString As String
        Dim World_Starts, World_Ends As Integer

        FileStream = System.IO.File.OpenText(Map_Directory & "\Init\Terrain.con")
        ' The appended line break ensures the IndexOf for vbCrLf below finds an end, even when
        ' worldSize is on the last line with no terminator.
        fileData += FileStream.ReadToEnd & vbCrLf
        FileStream.Close()

        World_Starts = fileData.IndexOf("GeometryTemplate.worldSize", 0)
        ' If the keyword is absent, World_Starts is -1 and this IndexOf throws, which ends the run
        ' through GOGOGO's Catch.
        World_Ends = fileData.IndexOf(vbCrLf, World_Starts)

        ' The offset 27 skips the 26-character keyword and the space after it, leaving the rest of
        ' that line as the size text. Any trailing spaces on the line stay in it.
        World_Size = fileData.Substring(World_Starts + 27, World_Ends - World_Starts - 27)

        FileStream = System.IO.File.OpenText(Map_Directory & "\AI.con")
        tempString += FileStream.ReadToEnd & vbCrLf
        FileStream.Close()
        tempString = tempString.Replace("1024 1024", World_Size & " " & World_Size)
        ' CreateText truncates AI.con before writing, so the modified text fully replaces it.
        FileStreamW = System.IO.File.CreateText(Map_Directory & "\AI.con")
        FileStreamW.Write(tempString)
        FileStreamW.Close()
    End Sub
    ''' <summary>
    ''' Scans ControlPoints.con for each object.create line and pairs it with the next
    ''' object.absolutePosition after it. For each flag it asks the user whether the flag is US,
    ''' then files it in the matching side queue and adds its name to StrategicNeighbours. Searches
    ''' run on a lowercased copy, so keyword case in the file does not matter. Names are cut from
    ''' the original text, so they keep their case. Positions line up between the two copies because
    ''' lowercasing keeps ASCII text the same length.
    ''' </summary>
    Private Sub Read_Spawn_Flags(ByVal Map_Directory As String)
        Dim FileStream As System.IO.StreamReader
        Dim fileData As String
        Dim Position_Parts As String()
        Dim Spawn_Name_Starts, Spawn_Name_Ends, ObjectAbsolutePosition_Starts, ObjectAbsolutePosition_End As Integer
        Dim Spawn_Flag As Spawn_Flag

        FileStream = System.IO.File.OpenText(Map_Directory & "\Conquest\ControlPoints.con")
        ' As in Copy_World_Size, the added line break gives the last line an end to find.
        fileData += FileStream.ReadToEnd & vbCrLf
        FileStream.Close()

        Dim fileDataLower As String
        fileDataLower = fileData.ToLower

        Spawn_Name_Starts = fileDataLower.IndexOf("object.create", 0)

        While Spawn_Name_Starts <> -1
            ObjectAbsolutePosition_Starts = fileDataLower.IndexOf("object.absoluteposition", Spawn_Name_Starts)
            Spawn_Name_Ends = fileData.IndexOf(vbCrLf, Spawn_Name_Starts)
            ' The offset 14 skips object.create (13 characters) and its space, so the name runs
            ' from there to the end of that line.
            Spawn_Flag.Name = fileData.Substring(Spawn_Name_Starts + 14, Spawn_Name_Ends - Spawn_Name_Starts - 14)
            ObjectAbsolutePosition_End = fileData.IndexOf(vbCrLf, ObjectAbsolutePosition_Starts)
            ' The offset 23 is the keyword length, so the space after it stays in the first part,
            ' and CInt ignores it. The limit of 3 keeps any extra slashes inside the Z part. For
            ' example, Object.absolutePosition 512.5/30/700 gives X 512, because CInt rounds
            ' halves to even, Y 30 and Z 700.
            Position_Parts = fileData.Substring(ObjectAbsolutePosition_Starts + 23, ObjectAbsolutePosition_End - ObjectAbsolutePosition_Starts - 23).Split(New Char() {"/"c}, 3)
            Spawn_Flag.X = CInt(Position_Parts(0))
            Spawn_Flag.Y = CInt(Position_Parts(1))
            Spawn_Flag.Z = CInt(Position_Parts(2))
            ' Any answer other than Yes files the flag under NVA.
            If MsgBox("Is this Flag a US Flag?" & Chr(13) & Chr(10) & Spawn_Flag.Name, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Spawn_Flag_US.Enqueue(Spawn_Flag)
            Else
                Spawn_Flag_NVA.Enqueue(Spawn_Flag)
            End If

            StrategicNeighbours.Enqueue(Spawn_Flag.Name)

            ' Resuming 13 characters past the match start moves beyond this object.create, so the
            ' same entry is not found again. The loop ends when no further keyword exists.
            Spawn_Name_Starts = fileDataLower.IndexOf("object.create", Spawn_Name_Starts + 13)
        End While
    End Sub

    ''' <summary>
    ''' Builds ai\StrategicAreas.con from the flags read earlier and empties StrategicNeighbours and
    ''' both side queues. The file holds fixed vehicle-group lines, then one create line per US
    ''' flag, then one per NVA flag, then a setActive block per flag in the same order. Each block
    ''' adds every other flag, from either side, as a neighbour, so N flags give N-1 neighbour lines
    ''' each.
    ''' </summary>
    Private Sub Write_Strategic_Areas(ByVal Map_Directory As String)
        Dim fileData As String
        Dim FLAGSTUFF, NVA_Flagstuff, Active_Flag_US, Active_Flag_NVA As String
        Dim Spawn_Flag As Spawn_Flag
        Dim Stuff, SpawnAmount As Integer
        Dim Flag_Names() As String, FS_Number As Integer
        Dim Firstflagoff_NVA, Firstflagoff As Boolean
        Dim FileStreamW As System.IO.StreamWriter
        Firstflagoff = False
        Firstflagoff_NVA = False
        Dim x As Integer
        ' ReDim with Count gives Count+1 slots, but only indexes 0 to Count-1 are filled and read,
        ' because the loops below stop at FS_Number.
        ReDim Flag_Names(StrategicNeighbours.Count)
        SpawnAmount = StrategicNeighbours.Count - 1
        FS_Number = StrategicNeighbours.Count - 1
        For Stuff = 0 To SpawnAmount
            ' Dequeue empties StrategicNeighbours here, so a second call without a new read would
            ' find no names.
            Flag_Names(Stuff) = StrategicNeighbours.Dequeue()
        Next

        FLAGSTUFF += "rem *** Create vehicle groups ***" & Chr(13) & Chr(10)
        FLAGSTUFF += "" & Chr(13) & Chr(10)
        FLAGSTUFF += "aiSettings.createVehicleGroup heavyVehicles" & Chr(13) & Chr(10)
        FLAGSTUFF += "aiSettings.createVehicleGroup lightVehicles" & Chr(13) & Chr(10)
        FLAGSTUFF += "aiSettings.createVehicleGroup airVehicles" & Chr(13) & Chr(10)
        FLAGSTUFF += "aiSettings.createVehicleGroup seaVehicles" & Chr(13) & Chr(10)
        FLAGSTUFF += "aiSettings.createVehicleGroup AmphibiusVehicles" & Chr(13) & Chr(10)
        FLAGSTUFF += "aiSettings.createVehicleGroup common" & Chr(13) & Chr(10)
        FLAGSTUFF += "aiSettings.createVehicleGroup Troops" & Chr(13) & Chr(10)
        FLAGSTUFF += "" & Chr(13) & Chr(10)
        FLAGSTUFF += "rem * add vehicles to the groups *" & Chr(13) & Chr(10)
        FLAGSTUFF += "" & Chr(13) & Chr(10)
        FLAGSTUFF += "aiSettings.addVehicleToVehicleGroup 0 heavyVehicles" & Chr(13) & Chr(10)
        FLAGSTUFF += "aiSettings.addVehicleToVehicleGroup 1 airVehicles" & Chr(13) & Chr(10)
        FLAGSTUFF += "aiSettings.addVehicleToVehicleGroup 2 seaVehicles" & Chr(13) & Chr(10)
        FLAGSTUFF += "aiSettings.addVehicleToVehicleGroup 3 Troops" & Chr(13) & Chr(10)
        FLAGSTUFF += "aiSettings.addVehicleToVehicleGroup 4 common" & Chr(13) & Chr(10)
        FLAGSTUFF += "aiSettings.addVehicleToVehicleGroup 5 lightVehicles" & Chr(13) & Chr(10)
        FLAGSTUFF += "aiSettings.addVehicleToVehicleGroup 6 heavyVehicles" & Chr(13) & Chr(10)
        FLAGSTUFF += "aiSettings.addVehicleToVehicleGroup 7 seaVehicles" & Chr(13) & Chr(10)
        FLAGSTUFF += "aiSettings.addVehicleToVehicleGroup 8 lightVehicles" & Chr(13) & Chr(10)
        FLAGSTUFF += "aiSettings.addVehicleToVehicleGroup 9 seaVehicles" & Chr(13) & Chr(10)
        FLAGSTUFF += "aiSettings.addVehicleToVehicleGroup 10 common" & Chr(13) & Chr(10)
        FLAGSTUFF += "aiSettings.addVehicleToVehicleGroup 11 common" & Chr(13) & Chr(10)
        FLAGSTUFF += "aiSettings.addVehicleToVehicleGroup 12 seaVehicles" & Chr(13) & Chr(10)
        FLAGSTUFF += "aiSettings.addVehicleToVehicleGroup 13 common" & Chr(13) & Chr(10)
        FLAGSTUFF += "aiSettings.addVehicleToVehicleGroup 14 heavyVehicles" & Chr(13) & Chr(10)
        FLAGSTUFF += "aiSettings.addVehicleToVehicleGroup 15 airVehicles" & Chr(13) & Chr(10)
        FLAGSTUFF += "aiSettings.addVehicleToVehicleGroup 16 AmphibiusVehicles" & Chr(13) & Chr(10)
        FLAGSTUFF += "aiSettings.addVehicleToVehicleGroup 17 common" & Chr(13) & Chr(10)
        FLAGSTUFF += "aiSettings.addVehicleToVehicleGroup 18 common" & Chr(13) & Chr(10)
        FLAGSTUFF += "" & Chr(13) & Chr(10)
        FLAGSTUFF += "rem *** Create categories ***" & Chr(13) & Chr(10)
        FLAGSTUFF += "aiStrategicArea.createNewCategory(land)" & Chr(13) & Chr(10)

        'DO US FLAGS
        SpawnAmount = Spawn_Flag_US.Count - 1
        For Stuff = 0 To SpawnAmount
            Spawn_Flag = Spawn_Flag_US.Dequeue()
            ' Each area is a 20 by 20 square around the flag in X and Z. For example, a flag at
            ' 500/80/700 gives create Name 490/690 510/710 60 land, and Y plays no part. X - 10 is
            ' evaluated before the & joins because arithmetic binds tighter than concatenation.
            FLAGSTUFF += "aiStrategicArea.create " & Spawn_Flag.Name & " " & Spawn_Flag.X - 10 & "/" & Spawn_Flag.Z - 10 & " " & Spawn_Flag.X + 10 & "/" & Spawn_Flag.Z + 10 & " 60 land" & Chr(13) & Chr(10)
            Active_Flag_US += "aiStrategicArea.setActive " & Spawn_Flag.Name & Chr(13) & Chr(10)

            ' Only the first flag dequeued, which is the first one marked US in file order, gets
            ' Base. Every later US flag gets Route.
            If Firstflagoff Then
                Active_Flag_US += "aiStrategicArea.addObjectTypeFlag Route" & Chr(13) & Chr(10)
                Active_Flag_US += "aiStrategicArea.addObjectTypeFlag ControlPoint" & Chr(13) & Chr(10)
            Else
                Active_Flag_US += "aiStrategicArea.addObjectTypeFlag Base" & Chr(13) & Chr(10)
                Active_Flag_US += "aiStrategicArea.addObjectTypeFlag ControlPoint" & Chr(13) & Chr(10)
                Firstflagoff = True
            End If

            For x = 0 To FS_Number
                ' The comparison is by exact name, so two flags sharing a name would leave each
                ' other out of their neighbour lists.
                If Not Flag_Names(x).Equals(Spawn_Flag.Name) Then
                    Active_Flag_US += "AIStrategicArea.addNeighbour " & Flag_Names(x) & Chr(13) & Chr(10)
                End If
            Next

            Active_Flag_US += "AIStrategicArea.addAllowedVehicleGroup common" & Chr(13) & Chr(10)
            Active_Flag_US += "AIStrategicArea.addAllowedVehicleGroup Troops" & Chr(13) & Chr(10)
            Active_Flag_US += "AIStrategicArea.addAllowedVehicleGroup lightVehicles" & Chr(13) & Chr(10)
            Active_Flag_US += "AIStrategicArea.addAllowedVehicleGroup heavyVehicles" & Chr(13) & Chr(10)
            Active_Flag_US += "AIStrategicArea.addAllowedVehicleGroup airVehicles" & Chr(13) & Chr(10)
            Active_Flag_US += "AIStrategicArea.addAllowedVehicleGroup AmphibiusVehicles" & Chr(13) & Chr(10)
            Active_Flag_US += "AIStrategicArea.addAllowedVehicleGroup seaVehicles" & Chr(13) & Chr(10)

            Active_Flag_US += "AIStrategicArea.setOrderPosition Infantry " & Spawn_Flag.X.ToString & "/" & Spawn_Flag.Z.ToString & Chr(13) & Chr(10)
            Active_Flag_US += "AIStrategicArea.setOrderPosition Tank " & Spawn_Flag.X.ToString & "/" & Spawn_Flag.Z.ToString & Chr(13) & Chr(10)
            Active_Flag_US += "AIStrategicArea.setOrderPosition Car " & Spawn_Flag.X.ToString & "/" & Spawn_Flag.Z.ToString & Chr(13) & Chr(10)
            Active_Flag_US += "AIStrategicArea.setOrderPosition Amphibius " & Spawn_Flag.X.ToString & "/" & Spawn_Flag.Z.ToString & Chr(13) & Chr(10)

            ' US areas get side 1. The NVA loop below writes the same block with side 2.
            Active_Flag_US += "aiStrategicArea.setSide 1" & Chr(13) & Chr(10)
            Active_Flag_US += "aiStrategicArea.setTakeable 1 0" & Chr(13) & Chr(10)
            Active_Flag_US += "aiStrategicArea.vehicleSearchRadius 150.0" & Chr(13) & Chr(10)
            Active_Flag_US += "aiStrategicArea.playerSensitive 1" & Chr(13) & Chr(10)
            Active_Flag_US += "aiStrategicArea.playerSensitivity 5.0f" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        Next
        'DO NVA FLAGS
        SpawnAmount = Spawn_Flag_NVA.Count - 1
        ' Mirrors the US loop, with its own first-flag switch, so each side gets one Base area.
        For Stuff = 0 To SpawnAmount
            Spawn_Flag = Spawn_Flag_NVA.Dequeue()
            NVA_Flagstuff += "aiStrategicArea.create " & Spawn_Flag.Name & " " & Spawn_Flag.X - 10 & "/" & Spawn_Flag.Z - 10 & " " & Spawn_Flag.X + 10 & "/" & Spawn_Flag.Z + 10 & " 60 land" & Chr(13) & Chr(10)
            Active_Flag_NVA += "aiStrategicArea.setActive " & Spawn_Flag.Name & Chr(13) & Chr(10)

            If Firstflagoff_NVA Then
                Active_Flag_NVA += "aiStrategicArea.addObjectTypeFlag Route" & Chr(13) & Chr(10)
                Active_Flag_NVA += "aiStrategicArea.addObjectTypeFlag ControlPoint" & Chr(13) & Chr(10)
            Else
                Active_Flag_NVA += "aiStrategicArea.addObjectTypeFlag Base" & Chr(13) & Chr(10)
                Active_Flag_NVA += "aiStrategicArea.addObjectTypeFlag ControlPoint" & Chr(13) & Chr(10)
                Firstflagoff_NVA = True
            End If


            For x = 0 To FS_Number
                If Not Flag_Names(x).Equals(Spawn_Flag.Name) Then
                    Active_Flag_NVA += "AIStrategicArea.addNeighbour " & Flag_Names(x) & Chr(13) & Chr(10)
                End If
            Next

            Active_Flag_NVA += "AIStrategicArea.addAllowedVehicleGroup common" & Chr(13) & Chr(10)
            Active_Flag_NVA += "AIStrategicArea.addAllowedVehicleGroup Troops" & Chr(13) & Chr(10)
            Active_Flag_NVA += "AIStrategicArea.addAllowedVehicleGroup lightVehicles" & Chr(13) & Chr(10)
            Active_Flag_NVA += "AIStrategicArea.addAllowedVehicleGroup heavyVehicles" & Chr(13) & Chr(10)
            Active_Flag_NVA += "AIStrategicArea.addAllowedVehicleGroup airVehicles" & Chr(13) & Chr(10)
            Active_Flag_NVA += "AIStrategicArea.addAllowedVehicleGroup AmphibiusVehicles" & Chr(13) & Chr(10)
            Active_Flag_NVA += "AIStrategicArea.addAllowedVehicleGroup seaVehicles" & Chr(13) & Chr(10)

            Active_Flag_NVA += "AIStrategicArea.setOrderPosition Infantry " & Spawn_Flag.X.ToString & "/" & Spawn_Flag.Z.ToString & Chr(13) & Chr(10)
            Active_Flag_NVA += "AIStrategicArea.setOrderPosition Tank " & Spawn_Flag.X.ToString & "/" & Spawn_Flag.Z.ToString & Chr(13) & Chr(10)
            Active_Flag_NVA += "AIStrategicArea.setOrderPosition Car " & Spawn_Flag.X.ToString & "/" & Spawn_Flag.Z.ToString & Chr(13) & Chr(10)
            Active_Flag_NVA += "AIStrategicArea.setOrderPosition Amphibius " & Spawn_Flag.X.ToString & "/" & Spawn_Flag.Z.ToString & Chr(13) & Chr(10)

            Active_Flag_NVA += "aiStrategicArea.setSide 2" & Chr(13) & Chr(10)
            Active_Flag_NVA += "aiStrategicArea.setTakeable 1 0" & Chr(13) & Chr(10)
            Active_Flag_NVA += "aiStrategicArea.vehicleSearchRadius 150.0" & Chr(13) & Chr(10)
            Active_Flag_NVA += "aiStrategicArea.playerSensitive 1" & Chr(13) & Chr(10)
            Active_Flag_NVA += "aiStrategicArea.playerSensitivity 5.0f" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        Next
        ' The create lines for both sides come before any setActive block, with a blank line
        ' between the two sections.
        fileData = FLAGSTUFF & NVA_Flagstuff & Chr(13) & Chr(10) & Active_Flag_US & Active_Flag_NVA

        ' CreateText replaces any existing file and throws if the ai folder is missing.
        FileStreamW = System.IO.File.CreateText(Map_Directory & "\ai\StrategicAreas.con")
        FileStreamW.Write(fileData)
        FileStreamW.Close()

    End Sub

    ''' <summary>
    ''' Parses ObjectSpawns.con with the same scan as Read_Spawn_Flags, then sorts each spawn into a
    ''' queue by its name. Known spawner names go straight to their queue. Any other name opens
    ''' Form2 modally, and its Vehicle_Type decides the queue.
    ''' </summary>
    Private Sub Read_Spawn_Vehicles(ByVal Map_Directory As String)
        Dim FileStream As System.IO.StreamReader
        Dim Spawn_Name_Starts, Spawn_Name_Ends, ObjectAbsolutePosition_Starts, ObjectAbsolutePosition_End As Integer
        Dim fileData As String
        Dim Position_Parts As String()
        Dim Spawn_Vehicle As Spawn_Vehicle
        FileStream = System.IO.File.OpenText(Map_Directory & "\Conquest\ObjectSpawns.con")
        fileData += FileStream.ReadToEnd & vbCrLf
        FileStream.Close()

        Dim fileDataLower As String
        fileDataLower = fileData.ToLower

        Spawn_Name_Starts = fileDataLower.IndexOf("object.create", 0)

        While Spawn_Name_Starts <> -1
            ObjectAbsolutePosition_Starts = fileDataLower.IndexOf("object.absoluteposition", Spawn_Name_Starts)
            Spawn_Name_Ends = fileData.IndexOf(vbCrLf, Spawn_Name_Starts)
            Spawn_Vehicle.Name = fileData.Substring(Spawn_Name_Starts + 14, Spawn_Name_Ends - Spawn_Name_Starts - 14)
            ObjectAbsolutePosition_End = fileData.IndexOf(vbCrLf, ObjectAbsolutePosition_Starts)
            Position_Parts = fileData.Substring(ObjectAbsolutePosition_Starts + 23, ObjectAbsolutePosition_End - ObjectAbsolutePosition_Starts - 23).Split(New Char() {"/"c}, 3)
            Spawn_Vehicle.X = CInt(Position_Parts(0))
            Spawn_Vehicle.Y = CInt(Position_Parts(1))
            Spawn_Vehicle.Z = CInt(Position_Parts(2))

            ' The whole text after object.create is compared, so any extra characters on that line
            ' send a known spawner to the Form2 prompt. That is also why two spellings of the
            ' BTR60 name are each listed.
            Select Case Spawn_Vehicle.Name
                'TANKS
                Case "PattonSpawner", "M110Spawner", "M113Spawner", "PT76Spawner", "SheridanSpawner", "T54Spawner", "ZSUSpawner"
                    Spawn_Tank.Enqueue(Spawn_Vehicle)
                    'cars
                Case "BM21SAMSpawner", "MUTTSpawner", "UAZSpawner", "VespaSpawner"
                    Spawn_Car.Enqueue(Spawn_Vehicle)
                    'Boats
                Case "PBRSpawner", "SampanSpawner", "TangoSpawner"
                    Spawn_Boat.Enqueue(Spawn_Vehicle)
                    'HELICOPTERS
                Case "ChinookSpawner", "CobraSpawner", "CorsairSpawner", "F4PhantomSpawner", "JetMissileSpawner", "MI8Spawner", "MI8CargoSpawner", "MIG17Spawner", "MIG21Spawner", "UH1AssaultSpawner", "UH1TransportSpawner"
                    Spawn_Heli.Enqueue(Spawn_Vehicle)
                Case "BTR60spawner", "BTR60Spawner"
                    Spawn_Amphibius.Enqueue(Spawn_Vehicle)
                Case Else
                    Dim f2 As Form2
                    f2 = New Form2
                    f2.Label2.Text = Spawn_Vehicle.Name
                    ' For BF1942 maps, Button6 and Button7 on Form2 are disabled before the form
                    ' is shown.
                    If GT = Game_Type.BF1942 Then
                        f2.Button6.Enabled = False
                        f2.Button7.Enabled = False
                    End If
                    f2.ShowDialog()
                    ' The values map as follows: 1 tank, 2 infantry, 3 boat, 4 landing craft, 5
                    ' car, 6 amphibious, 7 heli. Any other value goes to infantry.
                    Select Case f2.Vehicle_Type
                        Case 1
                            Spawn_Tank.Enqueue(Spawn_Vehicle)
                        Case 2
                            Spawn_Infantry.Enqueue(Spawn_Vehicle)
                        Case 3
                            Spawn_Boat.Enqueue(Spawn_Vehicle)
                        Case 4
                            Spawn_LandingCraft.Enqueue(Spawn_Vehicle)
                        Case 5
                            Spawn_Car.Enqueue(Spawn_Vehicle)
                        Case 6
                            Spawn_Amphibius.Enqueue(Spawn_Vehicle)
                        Case 7
                            Spawn_Heli.Enqueue(Spawn_Vehicle)
                        Case Else
                            Spawn_Infantry.Enqueue(Spawn_Vehicle)
                    End Select
                    f2.Button6.Enabled = True
                    f2.Button7.Enabled = True
                    f2.Dispose()
            End Select
            Spawn_Name_Starts = fileDataLower.IndexOf("object.create", Spawn_Name_Starts + 13)
        End While
    End Sub

    ''' <summary>
    ''' Reads SoldierSpawns.con with the same scan and puts every entry into Spawn_Infantry, after
    ''' any vehicles already sorted there.
    ''' </summary>
    Private Sub Read_Spawn_Soldiers(ByVal Map_Directory As String)
        Dim FileStream As System.IO.StreamReader
        Dim Spawn_Name_Starts, Spawn_Name_Ends, ObjectAbsolutePosition_Starts, ObjectAbsolutePosition_End As Integer
        Dim fileData As String
        Dim Position_Parts As String()
        Dim Spawn_Vehicle As Spawn_Vehicle
        FileStream = System.IO.File.OpenText(Map_Directory & "\Conquest\SoldierSpawns.con")
        fileData += FileStream.ReadToEnd & vbCrLf
        FileStream.Close()

        Dim fileDataLower As String
        fileDataLower = fileData.ToLower

        Spawn_Name_Starts = fileDataLower.IndexOf("object.create", 0)

        While Spawn_Name_Starts <> -1
            ObjectAbsolutePosition_Starts = fileDataLower.IndexOf("object.absoluteposition", Spawn_Name_Starts)
            Spawn_Name_Ends = fileData.IndexOf(vbCrLf, Spawn_Name_Starts)
            Spawn_Vehicle.Name = fileData.Substring(Spawn_Name_Starts + 14, Spawn_Name_Ends - Spawn_Name_Starts - 14)
            ObjectAbsolutePosition_End = fileData.IndexOf(vbCrLf, ObjectAbsolutePosition_Starts)
            Position_Parts = fileData.Substring(ObjectAbsolutePosition_Starts + 23, ObjectAbsolutePosition_End - ObjectAbsolutePosition_Starts - 23).Split(New Char() {"/"c}, 3)
            Spawn_Vehicle.X = CInt(Position_Parts(0))
            Spawn_Vehicle.Y = CInt(Position_Parts(1))
            Spawn_Vehicle.Z = CInt(Position_Parts(2))

            Spawn_Infantry.Enqueue(Spawn_Vehicle)

            Spawn_Name_Starts = fileDataLower.IndexOf("object.create", Spawn_Name_Starts + 13)
        End While
    End Sub

    ''' <summary>
    ''' Writes AIpathFinding.con: a fixed rem header, then four lines per search map. These are
    ''' addSearchMap, addSearchType, setMapSpawnPoints listing each queued spawn as X/Z, and
    ''' setSmoothing. Maps 0 to 4 are always written. Maps 5 and 6 are written only for BFV, and
    ''' otherwise their queues are left untouched here. For BF1942 the whole content is wrapped in
    ''' an if v_arg1 == host block.
    ''' </summary>
    Private Sub Write_AIpathFinding(ByVal Map_Directory)
        Dim FileStreamW As System.IO.StreamWriter
        Dim AIpathFinding As String
        Dim Spawn_Vehicle As Spawn_Vehicle
        Dim S, p As Integer
        If GT = Game_Type.BF1942 Then
            AIpathFinding += "if v_arg1 == host" & vbCrLf
        End If
        AIpathFinding += "rem *** pathfinding debug mode" & Chr(13) & Chr(10)
        AIpathFinding += "rem game.aiPathfindingDebuggingActive 1" & Chr(13) & Chr(10)
        AIpathFinding += "" & Chr(13) & Chr(10)
        AIpathFinding += "rem *** Set number of maps ***" & Chr(13) & Chr(10)
        AIpathFinding += "rem ai.setNSearchMaps 2 *** DEPRICATED ***" & Chr(13) & Chr(10)
        AIpathFinding += "rem ai.setNSearchTypes 2 *** DEPRICATED ***" & Chr(13) & Chr(10)
        AIpathFinding += "" & Chr(13) & Chr(10)
        AIpathFinding += "rem *** Set number of AStar resources ***" & Chr(13) & Chr(10)
        AIpathFinding += "rem ai.numAStarResources 12" & Chr(13) & Chr(10)
        AIpathFinding += "rem *** Setup map parameters ***" & Chr(13) & Chr(10)
        AIpathFinding += "rem *** Tank ***" & Chr(13) & Chr(10)
        AIpathFinding += "rem *** searchMap name/ waterHeight/ waterDepth/maxSlope/brush/lowClipLevel/hiClipLevel/ " & Chr(13) & Chr(10)
        AIpathFinding += "rem considerAITypes/createSecondLayerMap/ firstLevel-secondlevel-thirdlevel (for second layer map)" & Chr(13) & Chr(10)
        AIpathFinding += "rem *** searchType name/mapNum/minSearchLevel" & Chr(13) & Chr(10)
        AIpathFinding += ""

        'TANK
        AIpathFinding += "rem *** Tank ***" & Chr(13) & Chr(10)
        AIpathFinding += "ai.addSearchMap Tank0 0 0 30 3.0 0.3 2.5 0 0 1.0/3.0/7.0" & Chr(13) & Chr(10)
        AIpathFinding += "ai.addSearchType Tank 0 0" & Chr(13) & Chr(10)
        AIpathFinding += "ai.setMapSpawnPoints 0 "
        ' S is Count - 1, so the separator goes after every entry but the last. For example, tanks
        ' at X 100, Z 200 and X 300, Z 400 give ai.setMapSpawnPoints 0 100/200 , 300/400. An empty
        ' queue gives S = -1, the loop body never runs, and the line ends right after the map
        ' number.
        S = Spawn_Tank.Count - 1
        For p = 0 To S
            Spawn_Vehicle = Spawn_Tank.Dequeue()
            AIpathFinding += Spawn_Vehicle.X.ToString & "/" & Spawn_Vehicle.Z.ToString
            If p < S Then AIpathFinding += " , "
        Next
        ' This line break closes the spawn point line, which was started without a terminator.
        AIpathFinding += Chr(13) & Chr(10) & "ai.setSmoothing 0 20" & vbCrLf

        'INFANTRY
        AIpathFinding += "rem *** Infantry ***" & Chr(13) & Chr(10)
        AIpathFinding += "ai.addSearchMap Infantry1 0 1.5 40 1.0 0.4 2.0 1 0 1.0/3.0/7.0" & Chr(13) & Chr(10)
        AIpathFinding += "ai.addSearchType Infantry 1 0" & Chr(13) & Chr(10)
        AIpathFinding += "ai.setMapSpawnPoints 1 "
        S = Spawn_Infantry.Count - 1
        For p = 0 To S
            Spawn_Vehicle = Spawn_Infantry.Dequeue()
            AIpathFinding += Spawn_Vehicle.X.ToString & "/" & Spawn_Vehicle.Z.ToString
            If p < S Then AIpathFinding += " , "
        Next
        AIpathFinding += Chr(13) & Chr(10) & "ai.setSmoothing 1 10" & vbCrLf

        'BOAT
        AIpathFinding += "rem *** Boat ***" & Chr(13) & Chr(10)
        AIpathFinding += "ai.addSearchMap Boat2 1 1.4 30 4.0 0.3 2.5 0 0 0/0/0" & Chr(13) & Chr(10)
        AIpathFinding += "ai.addSearchType Boat 2 2" & Chr(13) & Chr(10)
        AIpathFinding += "ai.setMapSpawnPoints 2 "
        S = Spawn_Boat.Count - 1
        For p = 0 To S
            Spawn_Vehicle = Spawn_Boat.Dequeue()
            AIpathFinding += Spawn_Vehicle.X.ToString & "/" & Spawn_Vehicle.Z.ToString
            If p < S Then AIpathFinding += " , "
        Next
        AIpathFinding += Chr(13) & Chr(10) & "ai.setSmoothing 2 20" & vbCrLf

        'LandingCraft
        AIpathFinding += "rem *** Landingcraft ***" & Chr(13) & Chr(10)
        AIpathFinding += "ai.addSearchMap LandingCraft3 1 1.4 30 4.0 0.3 2.5 0 0 0/0/0" & Chr(13) & Chr(10)
        AIpathFinding += "ai.addSearchType LandingCraft 3 2" & Chr(13) & Chr(10)
        AIpathFinding += "ai.setMapSpawnPoints 3 "
        S = Spawn_LandingCraft.Count - 1
        For p = 0 To S
            Spawn_Vehicle = Spawn_LandingCraft.Dequeue()
            AIpathFinding += Spawn_Vehicle.X.ToString & "/" & Spawn_Vehicle.Z.ToString
            If p < S Then AIpathFinding += " , "
        Next
        AIpathFinding += Chr(13) & Chr(10) & "ai.setSmoothing 3 20" & vbCrLf

        'Car
        AIpathFinding += "rem *** Car ***" & Chr(13) & Chr(10)
        AIpathFinding += "ai.addSearchMap Car4  0 0 35 3.0 0.3 2.5 0 0 0/0/0 " & Chr(13) & Chr(10)
        AIpathFinding += "ai.addSearchType Car 4 0" & Chr(13) & Chr(10)
        AIpathFinding += "ai.setMapSpawnPoints 4 "
        S = Spawn_Car.Count - 1
        For p = 0 To S
            Spawn_Vehicle = Spawn_Car.Dequeue()
            AIpathFinding += Spawn_Vehicle.X.ToString & "/" & Spawn_Vehicle.Z.ToString
            If p < S Then AIpathFinding += " , "
        Next
        AIpathFinding += Chr(13) & Chr(10) & "ai.setSmoothing 4 6" & vbCrLf

        If GT = Game_Type.BFV Then
            'Heli
            AIpathFinding += "rem *** Heli ***" & Chr(13) & Chr(10)
            AIpathFinding += "ai.addSearchMap Heli5 0 0 20 4.0 2.0 4.5 0 0 0/0/0 " & Chr(13) & Chr(10)
            AIpathFinding += "ai.addSearchType Heli 5 0" & Chr(13) & Chr(10)
            AIpathFinding += "ai.setMapSpawnPoints 5 "
            S = Spawn_Heli.Count - 1
            For p = 0 To S
                Spawn_Vehicle = Spawn_Heli.Dequeue()
                AIpathFinding += Spawn_Vehicle.X.ToString & "/" & Spawn_Vehicle.Z.ToString
                If p < S Then AIpathFinding += " , "
            Next
            AIpathFinding += Chr(13) & Chr(10) & "ai.setSmoothing 5 20" & vbCrLf

            'Amphibius
            AIpathFinding += "rem *** Amphibius ***" & Chr(13) & Chr(10)
            AIpathFinding += "ai.addSearchMap Amphibius6 0 5000 30 3.0 0.3 2.5 0 0 2" & Chr(13) & Chr(10)
            AIpathFinding += "ai.addSearchType Amphibius 6 0" & Chr(13) & Chr(10)
            AIpathFinding += "ai.setMapSpawnPoints 6 "
            S = Spawn_Amphibius.Count - 1
            For p = 0 To S
                Spawn_Vehicle = Spawn_Amphibius.Dequeue()
                AIpathFinding += Spawn_Vehicle.X.ToString & "/" & Spawn_Vehicle.Z.ToString
                If p < S Then AIpathFinding += " , "
            Next
            AIpathFinding += Chr(13) & Chr(10) & "ai.setSmoothing 6 20" + vbCrLf
        End If
        ' Clear_AI_Pathfinding later finds the StaticObjects and createAllMaps lines by exact
        ' text, so their wording here has to stay in step with it.
        AIpathFinding += "rem *** Load maps ***" + vbCrLf
        AIpathFinding += "ai.loadMaps" + vbCrLf
        AIpathFinding += "run StaticObjects.con" + vbCrLf
        AIpathFinding += "ai.createAllMaps" + vbCrLf
        If GT = Game_Type.BF1942 Then
            AIpathFinding += "endif" + vbCrLf
        End If

        ' Map_Directory has no declared type here, and + joins it as text because both operands
        ' are strings at run time.
        FileStreamW = System.IO.File.CreateText(Map_Directory + "\AIpathFinding.con")
        FileStreamW.Write(AIpathFinding)
        FileStreamW.Close()
    End Sub

    ''' <summary>
    ''' Turns off two debug switches in AI.con by text replacement: game.showAIstats 1 becomes 0,
    ''' and ai.showBotStats 1 becomes a bare line break. The read appends vbCrLf each time, so
    ''' repeat calls only add further blank lines at the end.
    ''' </summary>
    Private Sub Clear_AI_Debugging(ByVal Map_Directory)
        Dim FileStreamW As System.IO.StreamWriter
        Dim FileStream As System.IO.StreamReader
        Dim SEARCHDEBUG As String
        'READ
        FileStream = System.IO.File.OpenText(Map_Directory + "\AI.con")
        SEARCHDEBUG += FileStream.ReadToEnd & vbCrLf
        FileStream.Close()
        'CLEAR DEBUG FROM STRING
        SEARCHDEBUG = SEARCHDEBUG.Replace("game.showAIstats 1", "game.showAIstats 0")
        SEARCHDEBUG = SEARCHDEBUG.Replace("ai.showBotStats 1", Chr(13) & Chr(10))

        'WRITE
        FileStreamW = System.IO.File.CreateText(Map_Directory + "\AI.con")
        FileStreamW.Write(SEARCHDEBUG)
        FileStreamW.Close()
    End Sub

    ''' <summary>
    ''' Removes the StaticObjects run line and replaces ai.createAllMaps with a line break, which
    ''' leaves ai.loadMaps as the last command. Both search texts must match what
    ''' Write_AIpathFinding writes.
    ''' </summary>
    Private Sub Clear_AI_Pathfinding(ByVal Map_Directory)
        Dim FileStreamW As System.IO.StreamWriter
        Dim FileStream As System.IO.StreamReader
        Dim AIpathFinding As String
        'READ
        FileStream = System.IO.File.OpenText(Map_Directory + "\AIpathFinding.con")
        AIpathFinding += FileStream.ReadToEnd & vbCrLf
        FileStream.Close()
        'CLEAR DEBUG FROM STRING
        AIpathFinding = AIpathFinding.Replace("run StaticObjects.con", "")
        AIpathFinding = AIpathFinding.Replace("ai.createAllMaps", Chr(13) & Chr(10))

        'WRITE
        FileStreamW = System.IO.File.CreateText(Map_Directory + "\AIpathFinding.con")
        FileStreamW.Write(AIpathFinding)
        FileStreamW.Close()
    End Sub

    ''' <summary>
    ''' Opens the advanced settings form for the current map folder and hides this form, which stays
    ''' alive while hidden. Nothing in this handler shows it again.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim AT As New Advanced_tweeking()
        AT.Set_Map_Directory(TextBox1.Text)
        AT.Show()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Opens the help page with the system's default handler for web addresses.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("http://www.mapmaker.example/botinator/help")
    End Sub

    ''' <summary>
    ''' Skip button: after the user confirms, it runs the same clean-up as leaving page 3 and jumps
    ''' straight to page 4.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If MsgBox("Skipping this step will significally reduce the performance of your bots.  It's really worth putting in the effort to get it right!" + vbCrLf + vbCrLf + "Do you really want to skip the pathmaps?", MsgBoxStyle.OKCancel) = MsgBoxResult.Ok Then
            Clear_AI_Debugging(TextBox1.Text)
            Clear_AI_Pathfinding(TextBox1.Text)

            Panel4.BringToFront()
            Step_Number = 4
            Clear_AI_Debugging(TextBox1.Text)
            Clear_AI_Pathfinding(TextBox1.Text)
            UI_finish()
        End If
    End Sub
    ''' <summary>
    ''' Creates blank pathmaps for the search map names that Write_AIpathFinding writes: five
    ''' always, plus Heli5 and Amphibius6 for BFV. It relies on World_Size, so it must run after
    ''' Copy_World_Size.
    ''' </summary>
    Public Sub Make_Default_Pathmaps()
        Generate_Blank_Pathmap(TextBox1.Text, "Tank0")
        Generate_Blank_Pathmap(TextBox1.Text, "Infantry1")
        Generate_Blank_Pathmap(TextBox1.Text, "Boat2")
        Generate_Blank_Pathmap(TextBox1.Text, "Landingcraft3")
        Generate_Blank_Pathmap(TextBox1.Text, "Car4")
        If GT = Game_Type.BFV Then
            Generate_Blank_Pathmap(TextBox1.Text, "Heli5")
            Generate_Blank_Pathmap(TextBox1.Text, "Amphibius6")
        End If

    End Sub
    ''' <summary>
    ''' Writes three all-zero square byte grids for one map into the map's Pathfinding folder, then
    ''' passes the level files to Advanced_tweeking. For example, with World_Size 1024, Level0Size
    ''' is 1023. Level0 then gets 1024 by 1024 bytes, Level1 (step 2) gets 512 by 512, and Level2
    ''' (step 4) gets 256 by 256. The Pathfinding folder must already exist, because OpenWrite does
    ''' not create folders.
    ''' </summary>
    Public Sub Generate_Blank_Pathmap(ByVal Map_Directory As String, ByVal Current_Map As String)
        Map_Directory += "\Pathfinding\"
        Dim FS0 As System.IO.FileStream
        Dim FS1 As System.IO.FileStream
        Dim FS2 As System.IO.FileStream
        Dim Level0Size As Integer
        ' World_Size is a string, so the subtraction converts it to a number, and a non-numeric
        ' size throws here.
        Level0Size = World_Size - 1
        Dim a, b As Integer
        Dim tweek As Advanced_tweeking

        FS0 = System.IO.File.OpenWrite(Map_Directory & Current_Map & "Level0Map8Bit.raw")
        For a = 0 To Level0Size
            For b = 0 To Level0Size
                FS0.WriteByte(CByte(0))
            Next
        Next
        FS0.Close()

        FS1 = System.IO.File.OpenWrite(Map_Directory & Current_Map & "Level1Map8Bit.raw")
        For a = 0 To Level0Size Step 2
            For b = 0 To Level0Size Step 2
                FS1.WriteByte(CByte(0))
            Next
        Next
        FS1.Close()

        FS2 = System.IO.File.OpenWrite(Map_Directory & Current_Map & "Level2Map8Bit.raw")
        For a = 0 To Level0Size Step 4
            For b = 0 To Level0Size Step 4
                FS2.WriteByte(CByte(0))
            Next
        Next
        FS2.Close()

        tweek = New Advanced_tweeking
        tweek.Map_Directory = Map_Directory
        tweek.Current_Map = Current_Map
        tweek.World_Size = Level0Size + 1

        ' Each call passes a file name ending in Map.raw rather than Map8Bit.raw, the level
        ' number, and that level's side length: 1024, 512 and 256 in the example. The last call
        ' passes True and a name with the final character dropped, so Tank0 gives TankInfo.raw.
        tweek.AIPathMap(Map_Directory + Current_Map + "Level0Map.raw", 0, Level0Size + 1, False)
        tweek.AIPathMap(Map_Directory + Current_Map + "Level1Map.raw", 1, CInt((Level0Size + 1) / 2), False)
        tweek.AIPathMap(Map_Directory + Current_Map + "Level2Map.raw", 2, CInt((Level0Size + 1) / 4), False)
        tweek.AIPathMap(Map_Directory + Current_Map.Substring(0, Current_Map.Length - 1) + "Info.raw", 0, Level0Size + 1, True)

        ' Tank0 likewise becomes Tank.raw here. Substring removes exactly one trailing character,
        ' so a two-digit suffix would keep one of its digits.
        tweek.SmallOnePack(Map_Directory + Current_Map.Substring(0, Current_Map.Length - 1) + ".raw")

        tweek = Nothing

    End Sub

#Region " Declare Function "

    ''' <summary>
    ''' BFV is the first member and therefore the default value, which GT holds until Button4
    ''' accepts a folder.
    ''' </summary>
    Public Enum Game_Type
        BFV
        BF1942

    End Enum
#End Region

End Class
