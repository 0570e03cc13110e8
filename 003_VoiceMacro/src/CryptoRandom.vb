' Draws random numbers from the platform's cryptographic generator and builds integer ranges from
' NextDouble. The generator is shared and set by each constructor, so an instance must exist
' before any call.
Imports System.Security.Cryptography

Friend Class CryptoRandom
    Inherits System.Security.Cryptography.RandomNumberGenerator

    Private Shared r As RandomNumberGenerator

    Public Sub New()
        r = RandomNumberGenerator.Create()
    End Sub

    Public Overrides Sub GetBytes(buffer As Byte())
        r.GetBytes(buffer)
    End Sub

    Public Overrides Sub GetNonZeroBytes(data As Byte())
        Throw New NotImplementedException()
    End Sub

    Public Function NextDouble() As Double
        Dim b As Byte() = New Byte(3) {}
        r.GetBytes(b)
        Return CDbl(BitConverter.ToUInt32(b, 0)) / UInteger.MaxValue
    End Function

    Public Function [Next](minValue As Integer, maxValue As Integer) As Integer
        ' Both bounds are inclusive: for 1 and 6, a draw of 0.5 gives Floor(3) + 1 = 4, and a draw
        ' of exactly 1 gives 7, which the Min below clamps to 6.
        Dim result As Double = Math.Floor(NextDouble() * (CDbl(maxValue) + 1 - minValue)) + minValue
        Return CInt(Math.Min(result, maxValue))
    End Function

    Public Function [Next]() As Integer
        Return [Next](0, Integer.MaxValue)
    End Function

    Public Function [Next](maxValue As Integer) As Integer
        Return [Next](0, maxValue)
    End Function

End Class
