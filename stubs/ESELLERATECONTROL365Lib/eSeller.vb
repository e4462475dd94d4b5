' Stand-in for the eSellerate billing and licence service, which cannot be reached here. It refuses
' every serial, activation and update check, and answers a purchase unpaid unless a test's own code
' has set PurchasePaid. Its ProgId is "34177" because LicenseForm asks CreateObject for
' StringLookup.qm(34177), and StringLookup decodes nothing: each key reads as its own number.
Imports System.Runtime.InteropServices

Namespace ESELLERATECONTROL365Lib

    <ProgId("34177")>
    Public Class eSeller
        ''' <summary>The code for every refused call.</summary>
        Public Const Refused As Integer = -2

        ''' <summary>Only a test sets this; no run or setting of the program does.</summary>
        Public Shared PurchasePaid As Boolean

        Public Function Purchase(ByVal productCode As String, ByVal customerName As String, ByVal customerEmail As String, ByVal customerPhone As String, ByVal a As String, ByVal b As String, ByVal c As Integer, ByVal d As String, ByVal affiliateId As String, ByVal e As String, ByVal activationKey As String, ByVal f As String) As Integer
            Return If(PurchasePaid, 0, Refused)
        End Function

        Public Function CheckForUpdate(ByVal productCode As String, ByVal customerName As String, ByVal customerEmail As String, ByVal customerPhone As String, ByVal a As String, ByVal b As String, ByVal c As Integer, ByVal d As String, ByVal e As String, ByVal f As String, ByVal g As String, ByVal h As String) As Integer
            Return Refused
        End Function

        Public Function ActivateSerialNumber(ByVal productCode As String, ByVal activationKey As String, ByVal serialNumber As String, ByVal mode As Integer) As Integer
            Return Refused
        End Function

        ''' <summary>Above zero means valid; this stand-in never says so.</summary>
        Public Function ValidateSerialNumber(ByVal serialNumber As String, ByVal a As String, ByVal b As String, ByVal validationKey As String) As Integer
            Return 0
        End Function

        Public Function ValidateActivation(ByVal productCode As String, ByVal activationKey As String, ByVal serialNumber As String) As Integer
            Return Refused
        End Function

        Public Function GetSerialNumberCount() As Integer
            Return 0
        End Function

        Public Function GetSerialNumber(ByVal index As Integer) As String
            Return String.Empty
        End Function

        Public Function GetFileLocationCount() As Integer
            Return 0
        End Function

        Public Function GetFileLocation(ByVal index As Integer) As String
            Return String.Empty
        End Function

        Public Function LaunchUpdate(ByVal location As String, ByVal executablePath As String) As Integer
            Return Refused
        End Function
    End Class

End Namespace
