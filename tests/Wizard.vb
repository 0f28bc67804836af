Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the wizard as a user does. No test closes Form1 or the Advanced Tweaker: closing them
''' ends the whole process.
''' </summary>
Module Wizard
    ''' <summary>
    ''' Starts the wizard as the program does, from the build output where the co-op kits lie (the test output holds them too).
    ''' </summary>
    Function Start() As Form1
        Directory.SetCurrentDirectory(AppDomain.CurrentDomain.BaseDirectory)
        Dim Form As New Form1
        Form.Show()
        Return Form
    End Function

    ''' <summary>
    ''' The step panel in front, the one the user sees.
    ''' </summary>
    Function Shown_Step(ByVal Form As Form1) As Panel
        Return Form.Controls.OfType(Of Panel).OrderBy(Function(p) Form.Controls.GetChildIndex(p)).First()
    End Function

    ''' <summary>
    ''' Runs Action, answering each dialog it opens with the next answer in turn. Returns what each
    ''' dialog said: a message box as "[icon] text", another dialog by its title. A dialog that the
    ''' answers don't fit is closed and said as "unanswered".
    ''' </summary>
    Function Answering(ByVal Action As Action, ByVal ParamArray Answers As Func(Of Form, Boolean)()) As List(Of String)
        Dim Pending As New Queue(Of Func(Of Form, Boolean))(Answers)
        Dim Said As New List(Of String)
        Dim Timer As New Timer With {.Interval = 50}
        AddHandler Timer.Tick,
            Sub()
                For Each Dialog As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToArray()
                    Dim Text As Object = Field(Dialog, "msgbox_text")
                    Said.Add(If(Text Is Nothing, Dialog.Text, "[" & Field(Dialog, "alert_type").ToString & "] " & Text.ToString))
                    If Pending.Count = 0 OrElse Not Pending.Dequeue()(Dialog) Then
                        Said.Add("unanswered")
                        Dialog.Close()
                    End If
                Next
            End Sub
        Timer.Start()
        Action()
        Timer.Stop()
        Assert.Empty(Pending)
        Return Said
    End Function

    Private Function Field(ByVal Dialog As Form, ByVal Name As String) As Object
        Dim Info As FieldInfo = Dialog.GetType().GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance)
        Return If(Info Is Nothing, Nothing, Info.GetValue(Dialog))
    End Function

    ''' <summary>
    ''' Clicks the enabled button that reads Text.
    ''' </summary>
    Function Click(ByVal Text As String) As Func(Of Form, Boolean)
        Return Function(Dialog)
                   Dim Button As Button = Dialog.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Enabled AndAlso b.Text.Replace("&", "") = Text)
                   If Button Is Nothing Then Return False
                   Button.PerformClick()
                   Return True
               End Function
    End Function

    ''' <summary>
    ''' Picks Folder in the folder picker: opens Desktop, My Computer, the file system's root and
    ''' then each folder in turn, selects the last and clicks OK.
    ''' </summary>
    Function Pick_Folder(ByVal Folder As String) As Func(Of Form, Boolean)
        Return Function(Dialog)
                   Dim Tree As TreeView = Dialog.Controls.OfType(Of TreeView).FirstOrDefault()
                   If Tree Is Nothing Then Return False
                   Dim Node As TreeNode = Tree.Nodes(0)
                   Node.Expand()
                   Node = Node.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "My Computer")
                   Node.Expand()
                   Node = Node.Nodes.Cast(Of TreeNode).First(Function(n) "/".Equals(n.Tag))
                   For Each Name As String In Folder.Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)
                       Node.Expand()
                       Node = Node.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = Name)
                   Next
                   Tree.SelectedNode = Node
                   Return Click("OK")(Dialog)
               End Function
    End Function

    Function New_Folder() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    End Function

    Sub Write_Con(ByVal File As String, ByVal ParamArray Lines As String())
        Directory.CreateDirectory(Path.GetDirectoryName(File))
        IO.File.WriteAllText(File, String.Join(vbCrLf, Lines) & vbCrLf)
    End Sub

    ''' <summary>
    ''' A made-up map of world size 128: three flags, a known tank spawner, an unknown spawner and a
    ''' soldier spawn. Map_Answers answers its prompts.
    ''' </summary>
    Function Make_Map(ByVal Folder As String) As String
        Write_Con(Folder & "/Init/Terrain.con", "GeometryTemplate.worldSize 128")
        Write_Con(Folder & "/Conquest/ControlPoints.con", "Object.create AlphaFlag", "Object.absolutePosition 100/20/300", "Object.create BravoFlag", "Object.absolutePosition 50/10/60", "Object.create CharlieFlag", "Object.absolutePosition 70/5/80")
        Write_Con(Folder & "/Conquest/ObjectSpawns.con", "Object.create PattonSpawner", "Object.absolutePosition 10/0/20", "Object.create RaftSpawner", "Object.absolutePosition 30/0/40")
        Write_Con(Folder & "/Conquest/SoldierSpawns.con", "Object.create SoldierSpawn", "Object.absolutePosition 5/0/6")
        Return Folder
    End Function

    ''' <summary>
    ''' AlphaFlag is US, BravoFlag and CharlieFlag are not, and RaftSpawner spawns boats.
    ''' </summary>
    Function Map_Answers() As Func(Of Form, Boolean)()
        Return {Click("Yes"), Click("No"), Click("No"), Click("Boat")}
    End Function

    ''' <summary>
    ''' Types a new made-up map's folder on step 1 and presses Next until step 3. Returns the folder.
    ''' </summary>
    Function Convert_To_Step_3(ByVal Form As Form1) As String
        Dim Folder As String = Make_Map(New_Folder())
        Form.Button2.PerformClick()
        Form.TextBox1.Text = Folder
        Answering(AddressOf Form.Button2.PerformClick, Map_Answers())
        Form.Button2.PerformClick()
        Return Folder
    End Function
End Module
