' Stand-in for WMI (System.Management), which Mono does not implement: only the members that
' ModuleLicence calls. The WMI class is read out of the query or the path, and its properties are
' answered from this machine's files; a value that can't be read is Nothing.
Imports System.IO
Imports System.Text.RegularExpressions

Namespace System.Management

    Public Class ManagementObjectSearcher
        Private ReadOnly mClassName As String

        ' "SELECT SerialNumber FROM Win32_BaseBoard"
        Public Sub New(queryString As String)
            mClassName = Regex.Match(queryString, "\bFROM\s+(\w+)", RegexOptions.IgnoreCase).Groups(1).Value
        End Sub

        Public Function [Get]() As List(Of ManagementObject)
            Dim obj As New ManagementObject(mClassName)
            obj.Get()
            Return New List(Of ManagementObject) From {obj}
        End Function
    End Class

    Public Class ManagementObject
        Private ReadOnly mClassName As String
        Private ReadOnly mProperties As New Dictionary(Of String, Object)

        ' "Win32_LogicalDisk.DeviceID=""C:""" or a bare class name
        Public Sub New(path As String)
            mClassName = path.Split("."c)(0)
        End Sub

        Public Sub [Get]()
            mProperties.Clear()
            Select Case mClassName
                Case "Win32_BaseBoard"
                    mProperties("SerialNumber") = ReadValue("/sys/class/dmi/id/board_serial")
                Case "Win32_Processor"
                    mProperties("ProcessorId") = ReadCpuId()
                Case "Win32_LogicalDisk"
                    mProperties("VolumeSerialNumber") = ReadValue("/etc/machine-id")
            End Select
        End Sub

        Default Public ReadOnly Property Item(propertyName As String) As Object
            Get
                Dim value As Object = Nothing
                mProperties.TryGetValue(propertyName, value)
                Return value
            End Get
        End Property

        Private Shared Function ReadValue(fileName As String) As String
            Try
                Dim text As String = File.ReadAllText(fileName).Trim()
                If text <> "" Then Return text
            Catch ex As IOException
            Catch ex As UnauthorizedAccessException
            End Try
            Return Nothing
        End Function

        ' The "Serial" line of /proc/cpuinfo, else its "model name" line.
        Private Shared Function ReadCpuId() As String
            Dim text As String = ReadValue("/proc/cpuinfo")
            If text Is Nothing Then Return Nothing
            For Each key As String In {"Serial", "model name"}
                Dim found As Match = Regex.Match(text, "^" & key & "\s*:\s*(.+)$", RegexOptions.Multiline)
                If found.Success Then Return found.Groups(1).Value.Trim()
            Next
            Return Nothing
        End Function
    End Class

End Namespace
