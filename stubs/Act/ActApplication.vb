' Stand-in for the Act! host program's UI API (the host is not rebuilt here): a plain window with a
' real MenuStrip, the log-on and log-off events, and the command register the plug-in calls.
Imports System.Collections.Generic
Imports System.Windows.Forms

Namespace Act.UI

    Public Interface IPlugin
        Sub OnLoad(ByVal App As ActApplication)
        Sub OnUnLoad()
    End Interface

    ''' <summary>Called with the text of the menu item that was clicked.</summary>
    Public Delegate Sub CommandHandler(ByVal text As String)

    Public Enum RegisterType
        Application
    End Enum

    Public Class ActApplication
        Inherits Form

        Public Event BeforeLogon As EventHandler
        Public Event AfterLogon As EventHandler
        Public Event BeforeLogoff As EventHandler
        Public Event AfterLogoff As EventHandler
        Public Event Shutdown As EventHandler
        Public Event UIClosing As EventHandler

        Public ReadOnly Property ActFramework As New Act.Framework.ActFramework
        Public ReadOnly Property Explorer As ActExplorer
        Public Property PADFileToOpen As String

        Private ReadOnly _commands As New Dictionary(Of String, CommandHandler)
        Private _loggedOn As Boolean

        Public Sub New()
            MainMenuStrip = New MenuStrip With {.Name = "MenuStrip"}
            Controls.Add(MainMenuStrip)
            Explorer = New ActExplorer(Me)
            Text = "Act!"
        End Sub

        ''' <summary>The host's log-on: sets the database and user, then raises the log-on events.</summary>
        Public Sub Logon(ByVal padFile As String, ByVal userName As String)
            RaiseEvent BeforeLogon(Me, EventArgs.Empty)
            PADFileToOpen = padFile
            ActFramework.CurrentUser.UserLogOn = userName
            _loggedOn = True
            RaiseEvent AfterLogon(Me, EventArgs.Empty)
        End Sub

        Public Sub Logoff()
            If Not _loggedOn Then Return
            RaiseEvent BeforeLogoff(Me, EventArgs.Empty)
            _loggedOn = False
            PADFileToOpen = Nothing
            ActFramework.CurrentUser.UserLogOn = Nothing
            RaiseEvent AfterLogoff(Me, EventArgs.Empty)
        End Sub

        Public Sub RegisterCommand(ByVal urn As String, ByVal handler As CommandHandler, ByVal type As RegisterType)
            _commands(urn) = handler
        End Sub

        Public Sub RevokeCommand(ByVal urn As String)
            _commands.Remove(urn)
        End Sub

        Friend Sub RunCommand(ByVal urn As String, ByVal text As String)
            Dim handler As CommandHandler = Nothing
            If _commands.TryGetValue(urn, handler) Then handler(text)
        End Sub

        ' Closing the window logs off, as the host does.
        Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
            RaiseEvent UIClosing(Me, EventArgs.Empty)
            Logoff()
            MyBase.OnFormClosing(e)
        End Sub

        Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
            MyBase.OnFormClosed(e)
            RaiseEvent Shutdown(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class ActExplorer
        Private ReadOnly _app As ActApplication

        Friend Sub New(ByVal app As ActApplication)
            _app = app
        End Sub

        ''' <summary>The tool strip of the host window with this name.</summary>
        Public Function CommandBarCollection(ByVal name As String) As Act.UI.Core.CommandBar
            Return New Act.UI.Core.CommandBar(CType(_app.Controls(name), ToolStrip))
        End Function
    End Class

End Namespace
