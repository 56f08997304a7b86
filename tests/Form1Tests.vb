''' <summary>
''' Each job through Form1 as the program joins it, against the two devices that stubs/network
''' starts by default. A test that changes a device sets it back.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds this class anew for every test, so each test works on its own form, and Dispose
    ''' closes that form afterwards.
    ''' </summary>
    Private ReadOnly form As New Form1

    Sub New()
        ' The first test expects showing the form to fill the list with the two stub devices, so
        ' the other tests can select rows straight away.
        form.Show()
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    Private Function Rows() As List(Of String)
        Return form.ListView1.Items.Cast(Of ListViewItem)().Select(
            Function(item) String.Join(" ", item.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(cell) cell.Text))).ToList()
    End Function

    Private Sub SelectDevice(serial As String)
        ' Throws if no row's first cell holds that serial.
        form.ListView1.Items.Cast(Of ListViewItem)().First(Function(item) item.Text = serial).Selected = True
    End Sub

    Private Function Configure(serial As String, ip As String, mask As String) As List(Of String)
        SelectDevice(serial)
        form.txtIP.Text = ip
        form.txtMask.Text = mask
        ' Returns the texts of the message boxes that clicking OK shows, so an empty list means
        ' the change went through without a message.
        Return Answer(Sub() form.btnOK.PerformClick())
    End Function

    <Fact>
    Sub StartOpensTheWindowAndSearches()
        Assert.True(form.Visible)
        Assert.Equal("IP Configuration Tool, Ver.: 2022.07.27", form.Text)
        Assert.Equal(2, form.ListView1.Items.Count)
        Assert.False(form.Panel1.Visible)
    End Sub

    <Fact>
    Sub SearchListsEachDeviceWithItsValuesAndAdapter()
        form.ListView1.Items.Clear()
        form.Button1.PerformClick()
        Assert.Equal({"1001 Alpha False 192.168.10.21 255.255.255.0 192.168.10.1 StandIn-1.0 eth0",
                      "1002 Beta False 192.168.10.22 255.255.255.0 192.168.10.1 StandIn-1.0 eth0"}, Rows())
        Assert.True(form.Button1.Enabled)
    End Sub

    <Fact>
    Sub SelectingARowFillsThePanel()
        SelectDevice("1002")
        Assert.True(form.Panel1.Visible)
        Assert.Equal("IP Configuration for: Beta", form.Label4.Text)
        Assert.Equal({"1002", "192.168.10.22", "255.255.255.0", "192.168.10.1"},
                     {form.lblSernum.Text, form.txtIP.Text, form.txtMask.Text, form.txtGateway.Text})
        Assert.False(form.chkDHCP.Checked)
        Assert.True(form.txtIP.Enabled)
    End Sub

    <Fact>
    Sub TheDHCPBoxTurnsTheAddressBoxesOffAndOn()
        SelectDevice("1001")
        form.chkDHCP.Checked = True
        Assert.Equal({False, False, False}, {form.txtIP.Enabled, form.txtMask.Enabled, form.txtGateway.Enabled})
        form.chkDHCP.Checked = False
        Assert.Equal({True, True, True}, {form.txtIP.Enabled, form.txtMask.Enabled, form.txtGateway.Enabled})
    End Sub

    <Fact>
    Sub ANewAddressIsSentAndTheListSearchedAgainShowsIt()
        Try
            Assert.Empty(Configure("1001", " 192.168. 10. 031", "255.255.255.0"))
            Assert.Contains("1001 Alpha False 192.168.10.31 255.255.255.0 192.168.10.1 StandIn-1.0 eth0", Rows())
            Assert.False(form.Panel1.Visible)
        Finally
            ' Sets the stub device back so later tests find its default address.
            Configure("1001", "192.168.10.21", "255.255.255.0")
        End Try
        Assert.Contains("1001 Alpha False 192.168.10.21 255.255.255.0 192.168.10.1 StandIn-1.0 eth0", Rows())
    End Sub

    <Fact>
    Sub AConfigurationTheDeviceRefusesShowsConfigError()
        ' The stub refuses this mask because its bits, 11111111 00000000 11111111 00000000, are
        ' not a run of ones followed by zeros, so it keeps 255.255.255.0.
        Assert.Equal({"Config Error"}, Configure("1002", "192.168.10.22", "255.0.255.0"))
        Assert.Contains("1002 Beta False 192.168.10.22 255.255.255.0 192.168.10.1 StandIn-1.0 eth0", Rows())
    End Sub

    <Fact>
    Sub ADeviceThatDoesNotAnswerShowsNoAnswer()
        SelectDevice("1002")
        ' A device that has gone since the search: no device answers this serial.
        form.lblSernum.Text = "9999"
        Assert.Equal({"no answer !"}, Answer(Sub() form.btnOK.PerformClick()))
    End Sub

    <Fact>
    Sub AWrongAddressStopsTheConfigurationAndLeavesOKOff()
        SelectDevice("1001")
        form.txtGateway.Text = "192.168.10.300"
        ' 300 does not fit in a byte, so parseIP rejects the address and its message names the
        ' Gateway field.
        Dim messages = Answer(Sub() form.btnOK.PerformClick())
        Assert.Contains("Gateway", Assert.Single(messages))
        Assert.False(form.btnOK.Enabled)
        Assert.True(form.Panel1.Visible)
    End Sub
End Class
