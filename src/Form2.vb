Public Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 1 to 7 for tank, infantry, boat, landing craft, car, amphibious and heli, the order
    ''' Read_Spawn_Vehicles reads. It stays 0 when the dialog is closed without a choice.
    ''' </summary>
    Public Vehicle_Type As Integer = 0

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub Vehicle_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click, Button2.Click, Button3.Click, Button4.Click, Button5.Click, Button6.Click, Button7.Click
        ' The button's number is the vehicle type: Button1 gives 1, Button7 gives 7.
        Vehicle_Type = CInt(CType(sender, Button).Name.Substring(6))
        Me.Close()
    End Sub
End Class
