' Stand-in for the Telbebex TRZ program that the setup installs and launches: it only shows that
' it started, and from which folder.
Imports System.Windows.Forms

Module Program
    Sub Main()
        Dim message As String = "Telbebex TRZ started from " & AppDomain.CurrentDomain.BaseDirectory
        Console.WriteLine(message)
        Dim window As New Form With {.Text = "Telbebex TRZ", .Width = 420, .Height = 120}
        window.Controls.Add(New Label With {.Text = message, .Dock = DockStyle.Fill})
        Application.Run(window)
    End Sub
End Module
