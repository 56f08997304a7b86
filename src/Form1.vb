' Finds devices on the local IPv4 networks by UDP broadcast and lets the user change one device's
' address settings. SearchDevices sends a request from every local IPv4 address. It parses each
' reply into the next BECK entry, counted by BeckCnt, and lists it in ListView1. Selecting a row
' copies that entry into the edit panel and keeps its index in SelectedBeck. The OK button builds
' a set command from the panel, sends it through SendBytes from the local address the device
' answered on, then searches again; all network work runs on the UI thread, so labels are
' repainted by hand.
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports System.Text


Public Class Form1
    ''' <summary>
    ''' Index into BECK of the row last chosen in the list; it is -1 until a row is chosen, and the
    ''' edit panel that uses it stays hidden until then.
    ''' </summary>
    Dim SelectedBeck As Integer = -1

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A width of -2 sizes each column to its header text; SearchDevices resizes them again
        ' after each search.
        ListView1.Columns.Add("Serial", -2, HorizontalAlignment.Left)
        ListView1.Columns.Add("Name", -2, HorizontalAlignment.Left)
        ListView1.Columns.Add("DHCP", -2, HorizontalAlignment.Left)
        ListView1.Columns.Add("IP Adress", -2, HorizontalAlignment.Left)
        ListView1.Columns.Add("IP Mask", -2, HorizontalAlignment.Left)
        ListView1.Columns.Add("IP Gateway", -2, HorizontalAlignment.Left)
        ListView1.Columns.Add("OS Ver", -2, HorizontalAlignment.Left)
        ListView1.Columns.Add("found at adapter", -2, HorizontalAlignment.Left)
        ListView1.View = View.Details
        ListView1.LabelEdit = False
        ListView1.AllowColumnReorder = False
        ListView1.CheckBoxes = False
        ListView1.FullRowSelect = True
        ListView1.GridLines = True
        ' Rows are kept sorted by their item text, which is the serial number.
        ListView1.Sorting = SortOrder.Ascending

        lblHint.Text = ""
        Me.Text = "IP Configuration Tool, Ver.: 2022.07.27"
        ' Showing the form before the first search keeps the window visible while SearchDevices
        ' blocks on its receive timeouts.
        Me.Show()
        SearchDevices()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        SearchDevices()
    End Sub

    Private Sub ListView1_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles ListView1.ItemSelectionChanged

        Dim s As String = e.Item.Text

        ' The serial of the row is looked up in BECK, and the first entry with that serial is
        ' taken; if none matches, the edit panel is hidden.
        For i As Integer = 0 To BeckCnt
            If BECK(i).SerNum = s Then
                SelectedBeck = i

                Label4.Text = "IP Configuration for: " & BECK(i).Name
                txtIP.Text = BECK(i).IP
                txtMask.Text = BECK(i).Mask
                txtGateway.Text = BECK(i).Gateway
                chkDHCP.Checked = BECK(i).DHCP
                ' Address fields are editable only while DHCP is off, the same rule
                ' chkDHCP_CheckedChanged keeps afterwards.
                txtIP.Enabled = Not BECK(i).DHCP
                txtGateway.Enabled = Not BECK(i).DHCP
                txtMask.Enabled = Not BECK(i).DHCP
                lblSernum.Text = BECK(i).SerNum
                Panel1.Visible = True
                Return
            End If
        Next
        Panel1.Visible = False
    End Sub

    Private Sub chkDHCP_CheckedChanged(sender As Object, e As EventArgs) Handles chkDHCP.CheckedChanged
        txtIP.Enabled = Not chkDHCP.Checked
        txtGateway.Enabled = Not chkDHCP.Checked
        txtMask.Enabled = Not chkDHCP.Checked
    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim b As Boolean


        ' The early exits below leave OK disabled after a rejected field; a key press in any
        ' address box turns it on again.
        btnOK.Enabled = False
        Dim s As String = lblSernum.Text & " "
        s &= "5 "
        s &= IIf(chkDHCP.Checked, "1", "0") & " "

        ' Each field goes through parseIP and is written back to its box; the send goes on only
        ' while b comes back True.
        txtIP.Text = parseIP(txtIP.Text, "IP-Adress", b)
        If Not b Then Exit Sub
        s &= txtIP.Text & " "

        txtMask.Text = parseIP(txtMask.Text, "Mask", b)
        If Not b Then Exit Sub
        s &= txtMask.Text & " "

        txtGateway.Text = parseIP(txtGateway.Text, "Gateway", b)
        If Not b Then Exit Sub
        s &= txtGateway.Text

        lblWait.Visible = True
        ' Refresh paints the wait label now, because SendBytes blocks the UI thread for up to 6000
        ' ms.
        lblWait.Refresh()
        Dim answer As String = SendBytes(BECK(SelectedBeck).AdapterAdress, s, 6000)
        ' SendBytes gives Nothing when no adapter got a reply, and VB compares Nothing equal to an
        ' empty string.
        If answer = "" Then answer = "no answer !"
        lblWait.Visible = False

        ' The reply ends in " 1" on success and " 0" on a rejected configuration. Anything else, a
        ' send error too, is shown to the user as it is.
        Select Case Mid(answer, answer.Length - 1, 2)
            ' Success shows no message; the search below refreshes the list with the device's
            ' current settings.
            Case " 1"

            Case " 0"
                MsgBox("Config Error", MsgBoxStyle.Critical, "")
            Case Else
                MsgBox(answer)
        End Select
        btnOK.Enabled = True
        SearchDevices()     ' reset the view

    End Sub

    Sub SearchDevices()
        Button1.Enabled = False
        Panel1.Visible = False
        ' prepare the thing
        BeckCnt = 0
        ListView1.Items.Clear()

        Dim sendbuf As Byte() = Encoding.ASCII.GetBytes("0 1 A") ' Das Request

        ' Requests go to the limited broadcast address on port 8001, while each socket listens on
        ' local port 8002.
        Dim groupEP As New IPEndPoint(IPAddress.Broadcast, 8001)

        ' Every interface is tried whatever its type; an exception on one is swallowed by the
        ' outer Catch and the search goes on with the next.
        For Each netIface As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces
            lblAdapter.Text = "Searching at: " & netIface.Name & " ..."
            Try
                Dim ifaceProperties As IPInterfaceProperties = netIface.GetIPProperties()
                For Each ip In ifaceProperties.UnicastAddresses
                    If ip.Address.AddressFamily = AddressFamily.InterNetwork Then
                        ' One socket per local IPv4 address, bound to it, so the broadcast leaves
                        ' through that adapter and each device is recorded with the address it
                        ' answered on. Disposing it before the next address frees port 8002 for
                        ' the next bind.
                        Using Sender As New Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)
                            Sender.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.Broadcast, 1)
                            Sender.ReceiveTimeout = 500 '' sonst bleibt die Schleife an Receive hängen ... (Vor Bind() !!!)
                            Dim EndPoint As New System.Net.IPEndPoint(ip.Address, 8002)

                            Sender.Bind(EndPoint)
                            Sender.SendTo(sendbuf, groupEP)
                            Dim recbuf As Integer = 1024
                            Dim recBytes(recbuf - 1) As Byte
                            Dim count As Integer
                            ' Replies are read until Receive throws, which after 500 ms without
                            ' data ends the loop for this address.
                            Do
                                Try
                                    Dim received As Integer = Sender.Receive(recBytes)

                                    ' Zero bytes become spaces and runs of spaces shrink to one,
                                    ' so Split yields one token per field; e.g. "A", two zero
                                    ' bytes, "B" becomes "A B".
                                    For count = 0 To recBytes.Length - 1
                                        If recBytes(count) = 0 Then recBytes(count) = 32
                                    Next
                                    Dim s As String = Encoding.ASCII.GetString(recBytes, 0, received).Trim()
                                    Do While InStr(s, "  ") <> 0
                                        s = Trim(s.Replace("  ", " "))
                                    Loop

                                    ' A reply needs at least 16 fields, since tok(15) is read. A
                                    ' shorter reply is left out, and the loop waits for the next.
                                    Dim tok As String() = s.Split(" ")
                                    If tok.Length < 16 Then Continue Do

                                    BeckCnt += 1

                                    With BECK(BeckCnt)
                                        .AdapterName = netIface.Name
                                        .AdapterAdress = ip.Address.ToString
                                        .SerNum = tok(0)
                                        .DHCP = (tok(1) = "1")
                                        .IP = tok(2)
                                        .Mask = tok(3)
                                        .Gateway = tok(4)
                                        .Name = tok(5)
                                        ' Tokens 6, 8 to 10 and 12 to 14 are not kept.
                                        .OSVersion = tok(7)
                                        .MACadress = tok(11)
                                        .ProzessorName = tok(15)


                                        Dim lvItem = New ListViewItem(.SerNum)
                                        lvItem.SubItems.Add(.Name)
                                        ' The Boolean DHCP is shown in its string form, True or
                                        ' False.
                                        lvItem.SubItems.Add(.DHCP)
                                        lvItem.SubItems.Add(.IP)
                                        lvItem.SubItems.Add(.Mask)
                                        lvItem.SubItems.Add(.Gateway)
                                        lvItem.SubItems.Add(.OSVersion)
                                        lvItem.SubItems.Add(.AdapterName)
                                        ListView1.Items.Add(lvItem)
                                    End With

                                Catch
                                    Exit Do
                                End Try
                            Loop While Sender.ReceiveTimeout
                        End Using
                    End If

                Next

            Catch
            End Try
        Next
        ' With no devices, columns fit their headers only, since there is no content to measure.
        ListView1.Columns(0).AutoResize(IIf(BeckCnt > 0, ColumnHeaderAutoResizeStyle.ColumnContent, ColumnHeaderAutoResizeStyle.HeaderSize))
        ListView1.Columns(1).AutoResize(IIf(BeckCnt > 0, ColumnHeaderAutoResizeStyle.ColumnContent, ColumnHeaderAutoResizeStyle.HeaderSize))
        ListView1.Columns(2).AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize)
        ListView1.Columns(3).AutoResize(IIf(BeckCnt > 0, ColumnHeaderAutoResizeStyle.ColumnContent, ColumnHeaderAutoResizeStyle.HeaderSize))
        ListView1.Columns(4).AutoResize(IIf(BeckCnt > 0, ColumnHeaderAutoResizeStyle.ColumnContent, ColumnHeaderAutoResizeStyle.HeaderSize))
        ListView1.Columns(5).AutoResize(IIf(BeckCnt > 0, ColumnHeaderAutoResizeStyle.ColumnContent, ColumnHeaderAutoResizeStyle.HeaderSize))
        ListView1.Columns(6).AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize)
        ' The last column takes the rest of the list's width, less 5 pixels.
        ListView1.Columns(7).Width = ListView1.Width - ListView1.Columns(6).Width - ListView1.Columns(5).Width - ListView1.Columns(4).Width - ListView1.Columns(3).Width - ListView1.Columns(2).Width - ListView1.Columns(1).Width - ListView1.Columns(0).Width - 5


        lblAdapter.Text = ""
        lblHint.Text = ""
        Button1.Enabled = True
    End Sub

    ''' <summary>
    ''' Sends Tx as a broadcast from the local address AdapterAdress and returns the first reply as
    ''' text. Only Ethernet interfaces with IPv4 support are searched for that address. A socket
    ''' error returns its message instead and any other error is skipped; if no reply arrives the
    ''' function ends without a value, so the caller gets Nothing.
    ''' </summary>
    Function SendBytes(AdapterAdress As String, Tx As String, timeout As Integer) As String

        Dim sendbuf As Byte() = Encoding.ASCII.GetBytes(Tx) ' Das Request
        Dim groupEP As New IPEndPoint(IPAddress.Broadcast, 8001)

        For Each netIface As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces

            If netIface.NetworkInterfaceType <> NetworkInterfaceType.Ethernet Then Continue For
            If Not netIface.Supports(NetworkInterfaceComponent.IPv4) Then Continue For

            Try
                Dim ifaceProperties As IPInterfaceProperties = netIface.GetIPProperties()

                For Each ip In ifaceProperties.UnicastAddresses
                    If ip.Address.ToString() = AdapterAdress Then

                        Using Sender As New Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)

                            Sender.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.Broadcast, 1)
                            Sender.ReceiveTimeout = timeout '' sonst bleibt die Schleife an Receive hängen ... (VOR BIND() usw)!!!!

                            Dim EndPoint As New System.Net.IPEndPoint(ip.Address, 8002)
                            Sender.Bind(EndPoint)
                            Sender.SendTo(sendbuf, groupEP)

                            Dim buf As Integer = 1024
                            Dim recBytes(buf - 1) As Byte
                            Dim anz As Integer = 0
                            ' Receive blocks for up to timeout ms; a timeout throws and ends the
                            ' loop with anz still 0.
                            Do
                                Try
                                    anz = Sender.Receive(recBytes)
                                Catch
                                    Exit Do
                                End Try

                            Loop While anz = 0 And Sender.ReceiveTimeout <> 0

                            For count = 0 To recBytes.Length - 1
                                If recBytes(count) = 0 Then recBytes(count) = 32
                            Next

                            ' Only a received reply is returned; otherwise the search goes on with
                            ' the remaining addresses and interfaces.
                            If anz > 0 Then
                                Return Encoding.ASCII.GetString(recBytes, 0, recBytes.Length - 1).Trim
                            End If
                        End Using
                    End If
                Next
            Catch ex As SocketException
                Return ex.Message
            Catch
            End Try
        Next
    End Function

    Private Sub txtIP_KeyDown(sender As Object, e As KeyEventArgs) Handles txtIP.KeyDown
        ' Any key in an address box re-enables OK after a send or a rejected field disabled it.
        btnOK.Enabled = True
    End Sub

    Private Sub txtMask_KeyDown(sender As Object, e As KeyEventArgs) Handles txtMask.KeyDown
        btnOK.Enabled = True
    End Sub

    Private Sub txtGateway_KeyDown(sender As Object, e As KeyEventArgs) Handles txtGateway.KeyDown
        btnOK.Enabled = True
    End Sub

    Private Sub lblAdapter_TextChanged(sender As Object, e As EventArgs) Handles lblAdapter.TextChanged
        ' Repaints the adapter label at once, since the search loop keeps the UI thread busy and
        ' would otherwise show only the last text.
        lblAdapter.Refresh()
    End Sub
End Class
