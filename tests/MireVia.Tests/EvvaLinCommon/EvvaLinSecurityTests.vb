Imports System.Security.Cryptography
Imports EvvaLin.Security
Imports Xunit

Namespace EvvaLinCommon
    Public Class EvvaLinSecurityTests
        <Fact>
        Public Sub DecryptGivesBackWhatEncryptMadeWithTheSameKey()
            Dim security As New EvvaLinSecurity("key of the session")
            Dim cipher As String = security.Encrypt("p@ss wörd;1")

            Assert.NotEqual("p@ss wörd;1", cipher)
            Assert.Equal("p@ss wörd;1", New EvvaLinSecurity("key of the session").Decrypt(cipher))
        End Sub

        <Fact>
        Public Sub AnotherKeyDoesNotGiveTheTextBack()
            Dim cipher As String = New EvvaLinSecurity("right key").Encrypt("secret text")
            Dim result As String = Nothing
            Try
                result = New EvvaLinSecurity("wrong key").Decrypt(cipher)
            Catch ex As CryptographicException
            End Try
            Assert.NotEqual("secret text", result)
        End Sub

        <Fact>
        Public Sub StoredFieldValuesRoundTripAndPlainValuesStayAsTheyAre()
            Dim stored As String = Global.EvvaLinCommon.EvvaLinHash.Encrypt("edf value", "", "", "phrase")
            Assert.Equal("edf value", Global.EvvaLinCommon.EvvaLinHash.Decrypt(stored, "", "phrase"))
            Assert.Equal("not encrypted", Global.EvvaLinCommon.EvvaLinHash.Decrypt("not encrypted", "", "phrase"))
        End Sub
    End Class
End Namespace
