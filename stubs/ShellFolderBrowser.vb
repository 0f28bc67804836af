' Stand-in for the outside shell folder-picker library CP.Windows.Forms, which no package
' registry serves. It holds only the members Form1 calls and hands the picking on to
' System.Windows.Forms.FolderBrowserDialog.
Namespace Global.CP.Windows.Forms

    Public Enum BrowseFlags
        None = 0
    End Enum

    Public Class ShellFolderBrowser
        Public BrowseFlags As BrowseFlags
        Public Title As String
        ''' <summary>
        ''' The chosen folder, with backslash separators as the Windows shell gives it.
        ''' </summary>
        Public FolderPath As String

        ''' <summary>
        ''' Returns True when a folder was chosen.
        ''' </summary>
        Public Function ShowDialog(ByVal owner As System.Windows.Forms.IWin32Window) As Boolean
            Dim dialog As New System.Windows.Forms.FolderBrowserDialog
            dialog.Description = Title
            If dialog.ShowDialog(owner) <> System.Windows.Forms.DialogResult.OK Then Return False
            FolderPath = dialog.SelectedPath.Replace("/"c, "\"c)
            Return True
        End Function
    End Class
End Namespace
