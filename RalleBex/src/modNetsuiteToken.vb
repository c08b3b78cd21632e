' Builds a NetSuite token-based authentication passport from stored connection options. Each call
' creates a new random nonce and a Unix timestamp. These are signed with HMAC-SHA256 together with
' the account, consumer key and token ID, using a key made from the consumer secret and the token
' secret. The same nonce and timestamp are then placed in the passport beside the signature, so
' the receiver can rebuild the signed string.
Imports System.Security.Cryptography
Imports System.Text
Imports RalleBex.com.netsuite.webservices
Imports RalleBex.RegOptions.clsApplicationOptions.AccountingOptions

Module modNetsuiteToken
    Public Function CreateNSTokenPassport(ByVal oNetsuiteConnectionOptions As RegOptions.clsApplicationOptions.AccountingOptions.AccountingOptionsNetsuiteConnection) As com.netsuite.webservices.TokenPassport

        Dim compId As String = oNetsuiteConnectionOptions.account_id 'user's Account ID
        Dim consumerKey As String = oNetsuiteConnectionOptions.auth_consumer_key
        Dim consumerSecret As String = oNetsuiteConnectionOptions.auth_consumer_secret
        Dim tokenId As String = oNetsuiteConnectionOptions.auth_token_id
        Dim tokenSecret As String = oNetsuiteConnectionOptions.auth_token_secret

        ' The nonce and timestamp are computed once and used in both the signature and the
        ' passport; if they differed, the signature would not match.
        Dim nonce As String = ComputeNonce()
        Dim timeStamp As Long = ComputeTimestamp()
        Dim signature As TokenPassportSignature = ComputeSignature(compId, consumerKey, consumerSecret, tokenId, tokenSecret, nonce, timeStamp)

        Dim tokenPassport As New TokenPassport()
        tokenPassport.account = compId
        tokenPassport.consumerKey = consumerKey
        tokenPassport.token = tokenId
        tokenPassport.nonce = nonce
        tokenPassport.timestamp = timeStamp
        ' The two secrets are never put on the passport and reach it only through the signature.
        tokenPassport.signature = signature

        Return tokenPassport

    End Function

    Private Function ComputeNonce() As String
        Dim rng As RNGCryptoServiceProvider = New RNGCryptoServiceProvider()
        ' Twenty random bytes are filled, but only the first four are used: they are read as an
        ' Int32 and its absolute value becomes the decimal nonce string.
        Dim nonceBytes() As Byte = New Byte(19) {}
        rng.GetBytes(nonceBytes)
        Return (Math.Abs(BitConverter.ToInt32(nonceBytes, 0))).ToString()
    End Function

    Private Function ComputeTimestamp() As Long
        ' TotalSeconds is a Double, and it is rounded to a whole number of seconds when returned
        ' as Long.
        Return DateTime.UtcNow.Subtract(New DateTime(1970, 1, 1)).TotalSeconds
    End Function

    Private Function ComputeSignature(ByVal compId As String, ByVal consumerKey As String, ByVal consumerSecret As String, ByVal tokenId As String, ByVal tokenSecret As String, ByVal nonce As String, ByVal timestamp As Long) As TokenPassportSignature
        ' The field order is account, consumer key, token ID, nonce, timestamp, joined with "&",
        ' and the timestamp is appended as decimal digits.
        Dim baseString As String = compId & "&" & consumerKey & "&" & tokenId & "&" & nonce & "&" & timestamp
        Dim key As String = consumerSecret & "&" & tokenSecret
        ' ASCII encoding replaces any non-ASCII character with '?', so both strings are signed in
        ' their ASCII form.
        Dim secretKey() As Byte = New ASCIIEncoding().GetBytes(key)
        Dim dataToSign() As Byte = New ASCIIEncoding().GetBytes(baseString)

        Dim base64SignatureHash As String = ""

        Using hmac As HMACSHA256 = New HMACSHA256(secretKey)
            Dim hashBytes() As Byte = hmac.ComputeHash(dataToSign)
            ' The 32-byte SHA-256 HMAC is sent as Base64 text.
            base64SignatureHash = Convert.ToBase64String(hashBytes)
        End Using

        Dim signature As TokenPassportSignature = New TokenPassportSignature()
        ' This label must name the same algorithm as the HMAC computed above.
        signature.algorithm = "HMAC-SHA256"
        signature.Value = base64SignatureHash

        Return signature
    End Function

    ''' <summary>
    ''' Wraps the applicationid value read from the Netsuite Connection registry key in an
    ''' ApplicationInfo.
    ''' </summary>
    Private Function CreateApplicationId() As ApplicationInfo

        Dim oInfo As New ApplicationInfo
        Dim hmKey() As String = {PROFILE, "Accounting", "Netsuite", "Connection"}

        oInfo.applicationId = clCommon.GetRegValue(hmKey, "applicationid", "")

        Return oInfo

    End Function

End Module
