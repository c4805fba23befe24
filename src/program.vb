' Starts the program: records the working directory in ApplicationPath, then runs FrmTop as the
' main window.
Imports System
Imports Microsoft.VisualBasic
Imports System.Windows.Forms

Module program
    <STAThread()> _
    Public Sub Main()
        Dim dir As String
        dir = System.IO.Directory.GetCurrentDirectory()
        ApplicationPath = dir

        Application.Run(New FrmTop())
    End Sub
End Module
