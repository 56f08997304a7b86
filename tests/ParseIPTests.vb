''' <summary>
''' Checks that parseIP shows one message naming the field for a wrong address, clears ok and
''' returns the text unchanged.
''' </summary>
Public Class ParseIPTests
    <Theory>
    <InlineData("192.168.1")>
    <InlineData("192.168.a.1")>
    Sub AWrongAddressNamesTheFieldAndIsNotOk(text As String)
        Dim ok As Boolean = True
        Dim result As String = Nothing
        Dim messages = Answer(Sub() result = parseIP(text, "Gateway", ok))
        Assert.False(ok)
        Assert.Equal(text, result)
        Assert.Contains("Gateway", Assert.Single(messages))
    End Sub
End Class
