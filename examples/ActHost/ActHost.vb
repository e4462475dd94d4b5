' The example host: it does the Act! program's part and no more. It creates the Act! stand-in window,
' puts in it the menu whose urn is "se" (the plug-in's items hang from it), loads the plug-in, logs on
' with the PAD file and user name given on the command line once the window shows, and runs the window.
' Closing the window logs off.
Imports System.Windows.Forms

Module ActHost
    <STAThread>
    Sub Main(ByVal args() As String)
        Dim app As New Act.UI.ActApplication
        app.MainMenuStrip.Items.Add(New ToolStripMenuItem("se") With {.Name = "se"})
        Dim plugin As Act.UI.IPlugin = New ValdaTro.Plugin
        plugin.OnLoad(app)
        AddHandler app.Shown, Sub() app.Logon(args(0), args(1))
        Application.Run(app)
        plugin.OnUnLoad()
    End Sub
End Module
