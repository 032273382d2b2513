''' <summary>
''' The stand-in for the maker's licence service, which cannot be had here: SerialFromKey refuses every
''' key. FromBase36 reads base-36 text as a number.
''' </summary>
Public Module modSerial
    Private Const strBase36Digits As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"

    Public Function FromBase36(ByVal strValue As String) As Long
        FromBase36 = 0
        For Each chrDigit As Char In strValue.ToUpper
            FromBase36 = FromBase36 * 36 + strBase36Digits.IndexOf(chrDigit)
        Next
    End Function

    ''' <summary>The licence stand-in: a new random value on each call, which no entered or stored ActivationKey equals.</summary>
    Public Function SerialFromKey(ByVal lngKey As Long) As String
        Return Guid.NewGuid().ToString()
    End Function
End Module
