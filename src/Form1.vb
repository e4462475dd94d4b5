' Holds the Act application and Act framework objects that callers hand over through two public
' properties. It also has fields for contact and company field descriptors, help file settings and
' a history path. The constructor only runs the designer's InitializeComponent.
Imports Microsoft.Win32
Imports Act.UI
Imports Act.UI.Core
Imports Act.Framework
Imports Crystaldecisions.Crystalreports.Engine
Imports CrystalDecisions.Shared
Imports System.Security
Imports System.Drawing.Image

Public Class Form1
    Private _MyActFM As Act.Framework.ActFramework
    Private _MyNewActFM As Act.Framework.ActFramework
    Private _MyActApp As Act.UI.ActApplication
    Private _UseHelpFile As Boolean
    Private _HelpFilePath As String = String.Empty
    Private _ContactFields() As Act.Framework.Contacts.ContactFieldDescriptor
    Private _ContactLookupField As Act.Framework.Contacts.ContactFieldDescriptor
    Private _CompanyFields() As Act.Framework.Companies.CompanyFieldDescriptor
    Private _CompanyLookupField As Act.Framework.Companies.CompanyFieldDescriptor
    Private _ShowAdvancedFunctions As Integer
    Private _HistoryFilePath As String

    Public Property MYACTAPP() As Act.UI.ActApplication
        Get
            Return _MyActApp
        End Get
        Set(ByVal value As Act.UI.ActApplication)
            _MyActApp = value
        End Set
    End Property

    ''' <summary>
    ''' Both accessors use _MyNewActFM, so a read returns what the last set stored; _MyActFM is not
    ''' touched by this property.
    ''' </summary>
    Public Property MYACTFM() As Act.Framework.ActFramework
        Get
            Return _MyNewActFM
        End Get
        Set(ByVal value As Act.Framework.ActFramework)
            _MyNewActFM = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

End Class
