' Stands in for WMI (System.Management), which throws NotImplementedException under Mono.
' Only what ModConnect.Get_SystemInfo calls: a "Win32_bios" query answered with one object
' whose "serialnumber" is this machine's stable id.
Imports System.Collections
Imports System.Collections.Generic
Imports System.IO

Namespace System.Management

    Public Class SelectQuery
        Public ReadOnly Property ClassName As String
        Public Sub New(className As String)
            Me.ClassName = className
        End Sub
    End Class

    Public Class ManagementObjectSearcher
        Private ReadOnly _query As SelectQuery
        Public Sub New(query As SelectQuery)
            _query = query
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Dim items As New List(Of ManagementObject)
            ' Any class other than Win32_bios gives an empty collection here, while WMI answers
            ' queries for every class it defines.
            If String.Equals(_query.ClassName, "Win32_bios", StringComparison.OrdinalIgnoreCase) Then
                Dim bios As New ManagementObject
                ' The value is the first non-blank text of the listed files, or else the machine
                ' name, not a serial read from the BIOS as WMI gives.
                bios.Properties("SerialNumber") = MachineId()
                items.Add(bios)
            End If
            Return New ManagementObjectCollection(items)
        End Function

        ' /sys/class/dmi/id/product_serial when readable (needs root), else /etc/machine-id.
        Private Shared Function MachineId() As String
            For Each f In {"/sys/class/dmi/id/product_serial", "/etc/machine-id", "/var/lib/dbus/machine-id"}
                Try
                    Dim s = File.ReadAllText(f).Trim()
                    If s <> "" Then Return s
                Catch
                End Try
            Next
            Return Environment.MachineName
        End Function
    End Class

    Public Class ManagementObjectCollection
        Implements IEnumerable
        Private ReadOnly _items As List(Of ManagementObject)
        Friend Sub New(items As List(Of ManagementObject))
            _items = items
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    Public Class ManagementObject
        Friend ReadOnly Properties As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Default Public Property Item(propertyName As String) As Object
            Get
                Dim v As Object = Nothing
                Properties.TryGetValue(propertyName, v)
                Return v
            End Get
            Set(value As Object)
                Properties(propertyName) = value
            End Set
        End Property
    End Class

End Namespace
