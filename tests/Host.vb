Imports System.Reflection
Imports System.Threading
Imports Act.UI

''' <summary>
''' The host's part, as examples/ActHost does it: the Act! stand-in window with the menu "se" and
''' the plug-in loaded into it.
''' </summary>
Public Class Host
    Public ReadOnly App As New ActApplication
    Public ReadOnly Plugin As New Plugin

    ''' <summary>Goes on with the trial in the licence window.</summary>
    Friend Shared ReadOnly Trial As Action(Of LicenseForm) = Sub(l) l.ContinueButton.PerformClick()

    Public Sub New()
        App.MainMenuStrip.Items.Add(New ToolStripMenuItem("se") With {.Name = "se"})
        Plugin.OnLoad(App)
        App.Show()
    End Sub

    ''' <summary>Logs on with the windows answered as ui says, runs body on the host, then closes its window.</summary>
    Public Shared Function LogOn(ByVal ui As Ui, ByVal body As Action(Of Host)) As Ui
        ui.Run(Sub()
                   Dim host As New Host
                   host.App.Logon("db.pad", "Chris")
                   body(host)
                   host.App.Close()
               End Sub)
        Return ui
    End Function

    ''' <summary>The menu item with this urn, or Nothing.</summary>
    Public Function Item(ByVal urn As String) As ToolStripMenuItem
        Dim control As Act.UI.Core.CommandBarControl = App.Explorer.CommandBarCollection("MenuStrip").ControlCollection(urn)
        Return If(control Is Nothing, Nothing, control.MenuItem)
    End Function

    ''' <summary>The thread of the last report started, or Nothing.</summary>
    Public ReadOnly Property ReportThread As Thread
        Get
            Return CType(GetType(Plugin).GetField("MyThread", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Plugin), Thread)
        End Get
    End Property

    ''' <summary>Clicks the item, then waits until the report it started has ended.</summary>
    Public Sub RunReport(ByVal urn As String, ByVal ui As Ui)
        Item(urn).PerformClick()
        ui.WaitUntil(Function() Not ReportThread.IsAlive)
    End Sub
End Class
