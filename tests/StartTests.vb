''' <summary>
''' Checks the wizard's first screen, and that Next and Back move one step at a time, keep
''' Step_Number in line and enable Back only away from step 0.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub Opens_On_Getting_Started()
        Dim Form As Form1 = Start()
        Assert.True(Form.Visible)
        Assert.Same(Form.Panel0, Shown_Step(Form))
        Assert.Equal(New Size(216, 32), Form.PictureBox1.Image.Size)
        Assert.False(Form.Button1.Enabled)
        Assert.True(Form.Button2.Enabled)
        Assert.True(Form.Button3.Enabled)
    End Sub

    <Fact>
    Public Sub Next_And_Back_Move_Between_Steps()
        Dim Form As Form1 = Start()
        ' Next from Getting Started only shows step 1 and raises no dialog.
        Form.Button2.PerformClick()
        Assert.Same(Form.Panel1, Shown_Step(Form))
        Assert.Equal(1, Form.Step_Number)
        Assert.True(Form.Button1.Enabled And Form.Button2.Enabled And Form.Button3.Enabled)

        Form.Button1.PerformClick()
        Assert.Same(Form.Panel0, Shown_Step(Form))
        Assert.Equal(0, Form.Step_Number)
        Assert.False(Form.Button1.Enabled)
        Assert.True(Form.Button2.Enabled And Form.Button3.Enabled)
    End Sub
End Class
