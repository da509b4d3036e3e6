''' <summary>
''' Checks that AES encryption of a password gives the same text on repeated calls, differs from
''' both the plain text and a slightly changed input, decrypts back, and keeps an empty string empty
''' in both directions.
''' </summary>
Public Class KryptographieTests

    <Fact>
    Public Sub PasswortVerschluesselungIstGleichbleibendUndUmkehrbar()
        ' Gespeicherte und eingegebene Passwörter werden verschlüsselt verglichen.
        Dim a = Kryptographie.AES.AESVerschluesseln("Geheim!123")
        Assert.Equal(a, Kryptographie.AES.AESVerschluesseln("Geheim!123"))
        Assert.NotEqual("Geheim!123", a)
        Assert.NotEqual(a, Kryptographie.AES.AESVerschluesseln("Geheim!124"))
        Assert.Equal("Geheim!123", Kryptographie.AES.AESEntschluesseln(a))
        Assert.Equal("", Kryptographie.AES.AESVerschluesseln(""))
        Assert.Equal("", Kryptographie.AES.AESEntschluesseln(""))
    End Sub

End Class
