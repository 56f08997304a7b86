' Stand-in for the devices on a network that CybeTro finds and configures, not a real device.
' Plays the devices given on the command line, five arguments each: serial, name, IP, mask,
' gateway (DHCP starts off). Listens on UDP port 8001 and answers the sender's address and port.

Module Program
    Sub Main(args As String())
        ' Each device is kept as the first fields of its search reply: serial, DHCP, IP, mask,
        ' gateway, name.
        Dim devices As New List(Of String())
        For i As Integer = 0 To args.Length - 5 Step 5
            devices.Add({args(i), "0", args(i + 2), args(i + 3), args(i + 4), args(i + 1)})
        Next

        Dim socket As New UdpClient(8001)
        socket.EnableBroadcast = True
        Do
            Dim sender As New IPEndPoint(IPAddress.Any, 0)
            Dim request As String = Encoding.ASCII.GetString(socket.Receive(sender))
            Dim tok As String() = request.Split(" "c)
            For Each played In devices
                Dim answer As String = Nothing
                If request = "0 1 A" Then
                    ' Fields 6 to 15; CybeTro reads 7 (OS version), 11 (MAC address), 15 (processor).
                    answer = String.Join(" ", played) & " - StandIn-1.0 - - - 02-00-00-00-" & played(0) & " - - - StandInCPU"
                ElseIf tok.Length = 6 AndAlso tok(0) = played(0) AndAlso tok(1) = "5" Then
                    Dim bits As String = String.Concat(IPAddress.Parse(tok(4)).GetAddressBytes().Select(Function(b) Convert.ToString(b, 2).PadLeft(8, "0"c)))
                    ' A mask must be a run of ones followed by zeros, else the old settings stay.
                    If bits.Contains("01") Then
                        answer = played(0) & " 5 0"
                    Else
                        Array.Copy(tok, 2, played, 1, 4)
                        answer = played(0) & " 5 1"
                    End If
                End If
                If answer IsNot Nothing Then
                    Dim bytes As Byte() = Encoding.ASCII.GetBytes(answer)
                    socket.Send(bytes, bytes.Length, sender)
                End If
            Next
        Loop
    End Sub
End Module
