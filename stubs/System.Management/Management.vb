' Stand-in for Windows' WMI (System.Management), which Mono lacks: only what Ticket's Tools.getMac calls.
' The class Win32_NetworkAdapterConfiguration is filled from System.Net.NetworkInformation.
Imports System.Net.NetworkInformation

Public Class ManagementBaseObject
    Protected ReadOnly werte As New Dictionary(Of String, Object)

    Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
        Get
            ' A name that was never set throws KeyNotFoundException here, while WMI's indexer
            ' throws ManagementException for an unknown property; this stub sets only IPEnabled
            ' and MacAddress.
            Return werte(propertyName)
        End Get
    End Property

    Friend Sub Setzen(ByVal propertyName As String, ByVal wert As Object)
        werte(propertyName) = wert
    End Sub
End Class

Public Class ManagementObject
    Inherits ManagementBaseObject
End Class

Public Class ManagementClass
    Inherits ManagementObject

    Private ReadOnly sPfad As String

    Public Sub New(ByVal path As String)
        sPfad = path
    End Sub

    Public Function GetInstances() As ManagementObjectCollection
        Dim instanzen As New List(Of ManagementBaseObject)
        ' Only this one WMI class is imitated; any other path throws NotSupportedException.
        If sPfad <> "Win32_NetworkAdapterConfiguration" Then Throw New NotSupportedException("Unbekannte WMI-Klasse: " & sPfad)
        For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
            If nic.NetworkInterfaceType <> NetworkInterfaceType.Loopback Then
                Dim adapter As New ManagementObject()
                Dim mac As Byte() = nic.GetPhysicalAddress().GetAddressBytes()
                adapter.Setzen("IPEnabled", nic.OperationalStatus = OperationalStatus.Up AndAlso nic.Supports(NetworkInterfaceComponent.IPv4))
                adapter.Setzen("MacAddress", If(mac.Length = 0, Nothing, BitConverter.ToString(mac).Replace("-", ":")))
                instanzen.Add(adapter)
            End If
        Next
        Return New ManagementObjectCollection(instanzen)
    End Function
End Class

Public Class ManagementObjectCollection
    Private ReadOnly instanzen As List(Of ManagementBaseObject)

    Friend Sub New(ByVal instanzen As List(Of ManagementBaseObject))
        Me.instanzen = instanzen
    End Sub

    Public Function GetEnumerator() As ManagementObjectEnumerator
        Return New ManagementObjectEnumerator(instanzen)
    End Function

    Public Class ManagementObjectEnumerator
        Implements IDisposable

        Private ReadOnly instanzen As List(Of ManagementBaseObject)
        Private iPosition As Integer = -1

        Friend Sub New(ByVal instanzen As List(Of ManagementBaseObject))
            Me.instanzen = instanzen
        End Sub

        Public Function MoveNext() As Boolean
            iPosition += 1
            Return iPosition < instanzen.Count
        End Function

        Public ReadOnly Property Current As ManagementBaseObject
            Get
                Return instanzen(iPosition)
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Class
