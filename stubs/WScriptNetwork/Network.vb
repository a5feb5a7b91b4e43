' Stand-in for Windows' COM object "WScript.Network", which is not on this machine.
' Only EnumNetworkDrives is here. The mapped drives come from the environment variable
' WSCRIPT_NETWORK_DRIVES, a list of letter=UNC pairs separated by ";" (for example
' "T:=\\server\share;P:=\\files\public"), and are listed as Windows lists them: the drive at
' each even index, its UNC path right after it.
<Runtime.InteropServices.ProgId("WScript.Network")>
Public Class Network
    Public Function EnumNetworkDrives() As List(Of String)
        Dim Drives As New List(Of String)
        For Each Pair As String In Split(Environ("WSCRIPT_NETWORK_DRIVES"), ";")
            Dim iEquals As Integer = InStr(Pair, "=")
            If iEquals > 0 Then
                Drives.Add(UCase(Trim(Left(Pair, iEquals - 1))))
                Drives.Add(Trim(Mid(Pair, iEquals + 1)))
            End If
        Next
        Return Drives
    End Function
End Class
