' Replacement for CP.Windows.Forms.ShellFolderBrowser, an outside folder browser that no
' registry serves. It keeps the members the program calls and hands the work on to the
' framework's FolderBrowserDialog.
Namespace Global.CP.Windows.Forms

    <System.Flags()> Public Enum BrowseFlags
        ReturnOnlyFSDirs = &H1
    End Enum

    Public Class ShellFolderBrowser
        Inherits System.ComponentModel.Component

        Public Property Title As String = ""
        Public Property BrowseFlags As BrowseFlags
        Public Property FolderPath As String = ""

        ' True when a folder was chosen; FolderPath then holds it.
        Public Function ShowDialog() As Boolean
            Using dlg As New System.Windows.Forms.FolderBrowserDialog
                dlg.Description = Title
                dlg.SelectedPath = FolderPath
                If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    FolderPath = dlg.SelectedPath
                    Return True
                End If
            End Using
            Return False
        End Function
    End Class

End Namespace
