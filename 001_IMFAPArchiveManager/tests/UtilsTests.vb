Imports ImfapLib

''' <summary>
''' ImfapLib.Utils.DecodeString, which the detail pane shows a Subject through.
''' </summary>
Public Class UtilsTests

    ''' <summary>
    ''' Utils holds no per-instance state, so one decoder serves every test.
    ''' </summary>
    Private ReadOnly Decoder As New Utils

    <Fact>
    Public Sub DecodesBAndQWordsInTheirCharset()
        Assert.Equal("Grüße", Decoder.DecodeString("=?UTF-8?B?R3LDvMOfZQ==?=", MailPart.Subject))
        Assert.Equal("café au lait", Decoder.DecodeString("=?iso-8859-1?q?caf=E9_au_lait?=", MailPart.Subject))
    End Sub

    <Fact>
    Public Sub JoinsAdjacentWordsAndKeepsPlainText()
        ' The spaces and the tab between the two decoded words are dropped, and the Q word's
        ' trailing "_" gives the one space.
        Assert.Equal("Hello World", Decoder.DecodeString("=?utf-8?Q?Hello_?=  " & vbTab & "=?utf-8?B?V29ybGQ=?=", MailPart.Subject))
        Assert.Equal("Re: [list] café now", Decoder.DecodeString("Re: [list] =?utf-8?Q?caf=C3=A9?= now", MailPart.Subject))
        ' A lone "=?" is not a whole encoded word, so nothing matches and the text, double space
        ' included, comes back unchanged.
        Assert.Equal("Plain  subject =? no", Decoder.DecodeString("Plain  subject =? no", MailPart.Subject))
        Assert.Equal("", Decoder.DecodeString("", MailPart.Subject))
    End Sub

    <Fact>
    Public Sub KeepsWordsWithAnUnknownCharsetOrBrokenDataAsWritten()
        ' x-none names no known encoding, so its word stays raw. The space after it is kept
        ' because the word before ok was not decoded.
        Assert.Equal("=?x-none?Q?abc?= ok", Decoder.DecodeString("=?x-none?Q?abc?= =?utf-8?Q?ok?=", MailPart.Subject))
        ' "###" is not Base64 and "G1" is not hex, so each conversion throws and the word stays as
        ' written.
        Assert.Equal("=?utf-8?B?###?=", Decoder.DecodeString("=?utf-8?B?###?=", MailPart.Subject))
        Assert.Equal("=?utf-8?Q?bad=G1?=", Decoder.DecodeString("=?utf-8?Q?bad=G1?=", MailPart.Subject))
    End Sub

End Class
