Namespace LibraryGlobal

    ''' <summary>
    ''' Network helpers.
    ''' </summary>
    Public Module NetWorkMgnt

        ''' <summary>
        ''' IP address of a host: its first address of the family that is not a loopback one, else
        ''' its first address of the family.
        ''' </summary>
        ''' <param name="theHost">Host name or address.</param>
        ''' <param name="ipV6">True for an IPv6 address, False for IPv4.</param>
        ''' <returns>The address, or "" when the host has none.</returns>
        Public Function GetIPAddress(theHost As String, Optional ipV6 As Boolean = False) As String
            Try
                If Len(theHost) <= 0 Then Return ""
                Dim theFamily As Net.Sockets.AddressFamily = If(ipV6, Net.Sockets.AddressFamily.InterNetworkV6, Net.Sockets.AddressFamily.InterNetwork)
                Dim theAddresses As Net.IPAddress() = Net.Dns.GetHostAddresses(theHost).Where(Function(a) a.AddressFamily = theFamily).ToArray()
                If theAddresses.Length <= 0 Then Return ""
                Dim theAddress As Net.IPAddress = theAddresses.FirstOrDefault(Function(a) Not Net.IPAddress.IsLoopback(a))
                Return If(theAddress, theAddresses(0)).ToString
            Catch ex As Exception
                ErrorListMgnt.AddError("Network- getting IP address failed: " & theHost & "|" & ex.Message)
            End Try
            Return ""
        End Function

    End Module

End Namespace
