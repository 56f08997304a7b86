Module Module1
    ''' <summary>
    ''' One device found by a search, with the settings it reported and the adapter it answered at.
    ''' </summary>
    Public Structure BeckDevice
        Public AdapterName As String
        Public AdapterAdress As String
        Public SerNum As String
        Public DHCP As Boolean
        Public IP As String
        Public Mask As String
        Public Gateway As String
        Public Name As String
        Public OSVersion As String
        Public MACadress As String
        Public ProzessorName As String
    End Structure

    ''' <summary>
    ''' The devices of the last search, filled from index 1, room for the hosts of one /24 network.
    ''' BeckCnt is both the count and the last index used.
    ''' </summary>
    Public BECK(255) As BeckDevice
    Public BeckCnt As Integer

    ''' <summary>
    ''' Returns the address in a MaskedTextBox's text (spaces allowed) in plain dotted form and sets
    ''' ok. On anything but four numbers 0 to 255 it names the wrong field in a message box, sets ok
    ''' False and returns the text as it was.
    ''' </summary>
    Public Function parseIP(text As String, name As String, ByRef ok As Boolean) As String
        Dim parts As String() = text.Replace(" ", "").Split(".")
        Dim numbers(3) As Byte
        ok = parts.Length = 4
        For i As Integer = 0 To parts.Length - 1
            If ok Then ok = Byte.TryParse(parts(i), Globalization.NumberStyles.None, Nothing, numbers(i))
        Next
        If Not ok Then
            MsgBox("The " & name & " is not valid: " & text, MsgBoxStyle.Exclamation, "")
            Return text
        End If
        Return String.Join(".", numbers)
    End Function
End Module
