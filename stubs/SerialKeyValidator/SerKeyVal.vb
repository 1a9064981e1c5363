' Stand-in for the vendor's licence library SerialKeyValidator, which can't be had here. It
' refuses every registration number, so the licence stays in force.
Namespace SerialKeyValidator

    Public Class SerKeyVal

        ''' <summary>The System ID Key: a digest of this machine's and user's names.</summary>
        Public Function getSystemChallengeKey() As String
            Dim digest As Byte() = Security.Cryptography.SHA1.Create().ComputeHash( _
                Text.Encoding.UTF8.GetBytes(Environment.MachineName & "\" & Environment.UserName))
            Return BitConverter.ToString(digest, 0, 10)
        End Function

        Public Function validateAuthenticateKey(ByVal key As String) As Boolean
            Return False
        End Function

    End Class

End Namespace
