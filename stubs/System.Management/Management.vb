' Stand-in for System.Management (WMI), whose ManagementObjectSearcher.Get() Mono does not
' implement. It holds only what Form1's drive space labels call, and answers
' "SELECT * FROM Win32_LogicalDisk" from this machine's drives (System.IO.DriveInfo).
Imports System.Collections.Generic
Imports System.IO

Namespace System.Management

    Public Class ManagementObjectSearcher
        Private ReadOnly queryString As String

        Public Sub New(ByVal queryString As String)
            Me.queryString = queryString
        End Sub

        Public Function [Get]() As List(Of ManagementObject)
            Dim result As New List(Of ManagementObject)
            If queryString.IndexOf("Win32_LogicalDisk", StringComparison.OrdinalIgnoreCase) < 0 Then Return result
            For Each drive As DriveInfo In DriveInfo.GetDrives()
                If drive.IsReady Then result.Add(New ManagementObject(drive))
            Next
            Return result
        End Function
    End Class

    Public Class ManagementObject
        Private ReadOnly properties As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(ByVal drive As DriveInfo)
            properties("DeviceID") = drive.Name
            ' Win32_LogicalDisk.MediaType: 12 is a fixed hard disk, 11 removable media, 0 unknown;
            ' a network drive has none.
            Select Case drive.DriveType
                Case DriveType.Fixed : properties("MediaType") = 12UI
                Case DriveType.Removable : properties("MediaType") = 11UI
                Case DriveType.Network : properties("MediaType") = Nothing
                Case Else : properties("MediaType") = 0UI
            End Select
            properties("Size") = CULng(drive.TotalSize)
            properties("FreeSpace") = CULng(drive.AvailableFreeSpace)
        End Sub

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                Return properties(propertyName)
            End Get
        End Property
    End Class

End Namespace
