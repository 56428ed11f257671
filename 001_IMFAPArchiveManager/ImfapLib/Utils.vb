Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' The header a string was taken from.
''' </summary>
Public Enum MailPart
    Subject
End Enum

Public Class Utils

    ' An RFC 2047 encoded word: =?charset?B?base64?= or =?charset?Q?quoted?=
    Private Shared ReadOnly EncodedWord As New Regex("=\?([^?\s]+)\?([BQ])\?([^?\s]*)\?=", RegexOptions.IgnoreCase)

    ''' <summary>
    ''' Decodes the encoded words of a header. White space between two decoded words is dropped,
    ''' and a word whose charset is unknown or whose data is broken stays as it was written.
    ''' </summary>
    Public Function DecodeString(ByVal strIn As String, ByVal Part As MailPart) As String
        If String.IsNullOrEmpty(strIn) Then Return ""
        Dim strOut As New StringBuilder, Last As Integer = 0, LastDecoded As Boolean = False
        For Each Word As Match In EncodedWord.Matches(strIn)
            Dim Between As String = strIn.Substring(Last, Word.Index - Last)
            Dim Decoded As String = DecodeWord(Word)
            If Not (LastDecoded AndAlso Decoded IsNot Nothing AndAlso Between.Trim = "") Then
                strOut.Append(Between)
            End If
            strOut.Append(If(Decoded, Word.Value))
            LastDecoded = Decoded IsNot Nothing
            Last = Word.Index + Word.Length
        Next
        Return strOut.Append(strIn.Substring(Last)).ToString
    End Function

    ''' <summary>
    ''' Returns Nothing when the charset is unknown or the data is broken.
    ''' </summary>
    Private Shared Function DecodeWord(ByVal Word As Match) As String
        Dim Data As String = Word.Groups(3).Value
        Try
            ' A language tag after "*" (RFC 2231) is not part of the charset name.
            Dim Charset As Encoding = Encoding.GetEncoding(Word.Groups(1).Value.Split("*"c)(0))
            If UCase(Word.Groups(2).Value) = "B" Then
                Return Charset.GetString(Convert.FromBase64String(Data))
            End If
            ' Q: "_" is a space and "=XX" a byte in hex.
            Dim Bytes As New List(Of Byte), i As Integer = 0
            Do While i < Data.Length
                Select Case Data(i)
                    Case "_"c
                        Bytes.Add(32)
                    Case "="c
                        Bytes.Add(Convert.ToByte(Data.Substring(i + 1, 2), 16))
                        i += 2
                    Case Else
                        Bytes.Add(CByte(AscW(Data(i))))
                End Select
                i += 1
            Loop
            Return Charset.GetString(Bytes.ToArray)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

End Class
