Imports Microsoft.VisualBasic

Public Class CommTools
    ''' <summary>
    ''' Applies a reversible character shift. Encoding adds 3 and then 5 to each character code, and
    ''' decoding subtracts them, so the net shift is 8. For example, "A" (65) becomes "D" and then
    ''' "I" (73), and decoding "I" returns "A".
    ''' </summary>
    Public Class SimpleEncrypt
        ''' <summary>
        ''' Holds the shift amounts, applied in array order. Changing them makes previously encoded
        ''' strings decode wrongly.
        ''' </summary>
        Private Shared ReadOnly Property encryBasedOn() As Integer()
            Get
                Return New Integer() {3, 5}
            End Get
        End Property

        Private Shared Function _encode(ByVal pwd As String, ByVal number As Integer) As String
            ' In VB, Nothing compares equal to "", so both null and empty input return "".
            If pwd = "" Then
                Return ""
            End If
            Dim retA As Char() = pwd.ToCharArray()
            Dim retS As String = ""
            For i As Integer = 0 To retA.Length - 1
                retA(i) = Convert.ToChar(Asc(retA(i)) + number)
                retS += retA(i).ToString()
            Next

            Return retS
        End Function

        Private Shared Function _decode(ByVal pwd As String, ByVal number As Integer) As String
            If pwd = "" Then
                Return ""
            End If
            Dim retA As Char() = pwd.ToCharArray()
            Dim retS As String = ""
            For i As Integer = 0 To retA.Length - 1
                retA(i) = Convert.ToChar(Asc(retA(i)) - number)
                retS += retA(i).ToString()
            Next

            Return retS
        End Function

        Public Shared Function StringEncoding(ByVal pwd As String) As String
            Try
                Dim ret As String = pwd
                ' Any failure, such as a shifted code going outside the Char range, is caught
                ' below and yields "".
                For i As Integer = 0 To encryBasedOn.Length - 1
                    ret = _encode(ret, encryBasedOn(i))
                    If ret = "" Then
                        Return ""
                    End If
                Next
                Return ret
            Catch ex As Exception
                Return ""
            End Try
        End Function

        Public Shared Function StringDecoding(ByVal pwd As String) As String
            Try
                Dim ret As String = pwd
                ' Subtracting in the same order works because the shifts commute. A character
                ' whose code is below the shift makes Convert.ToChar throw, and the method then
                ' returns "".
                For i As Integer = 0 To encryBasedOn.Length - 1
                    ret = _decode(ret, encryBasedOn(i))
                    If ret = "" Then
                        Return ""
                    End If
                Next
                Return ret
            Catch ex As Exception
                Return ""
            End Try
        End Function
    End Class
End Class
