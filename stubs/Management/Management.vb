' Stand-in for WMI's System.Management, written for this program: Win32_PNPEntity lists this
' machine's serial ports, each file or link named COM<n> in the working directory. A link to a USB
' serial adapter (target holding "ttyUSB") shows as a Prolific USB-to-Serial port, the others as
' communications ports; both are of the Ports class.
Namespace System.Management

    Public Class ManagementClass

        Private ReadOnly className As String

        Public Sub New(path As String)
            className = path
        End Sub

        <Runtime.InteropServices.DllImport("libc", CharSet:=Runtime.InteropServices.CharSet.Ansi)>
        Private Shared Function readlink(path As String, buffer As Byte(), size As Integer) As Integer
        End Function

        Public Function GetInstances() As List(Of ManagementObject)
            Dim list As New List(Of ManagementObject)
            If className <> "Win32_PNPEntity" Then Return list
            For Each file In Directory.GetFileSystemEntries(Directory.GetCurrentDirectory(), "COM*")
                Dim port = Path.GetFileName(file)
                Dim no As Integer
                If Not Integer.TryParse(port.Substring(3), no) Then Continue For
                Dim target(4095) As Byte
                Dim length = readlink(file, target, target.Length)
                If length > 0 AndAlso Text.Encoding.UTF8.GetString(target, 0, length).Contains("ttyUSB") Then
                    list.Add(New ManagementObject("Prolific USB-to-Serial Comm Port (" & port & ")", "Prolific"))
                Else
                    list.Add(New ManagementObject("Communications Port (" & port & ")", "(Standard port types)"))
                End If
            Next
            Return list
        End Function

    End Class

    Public Class ManagementObject

        Private ReadOnly properties As New Dictionary(Of String, Object)

        Friend Sub New(name As String, manufacturer As String)
            properties("Name") = name
            properties("Manufacturer") = manufacturer
            properties("ClassGuid") = "{4D36E978-E325-11CE-BFC1-08002BE10318}"
        End Sub

        Public Function GetPropertyValue(propertyName As String) As Object
            Dim value As Object = Nothing
            properties.TryGetValue(propertyName, value)
            Return value
        End Function

    End Class

End Namespace
