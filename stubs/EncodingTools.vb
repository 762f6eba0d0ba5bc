' Stand-in for the href.Utils EncodingTools library: opens a text file in the encoding that the
' UTF.Unknown package detects for it.
Imports System.IO

Namespace Global.href.Utils

    Public Class EncodingTools

        Public Shared Function OpenTextFile(ByVal path As String) As StreamReader
            Dim detected As UtfUnknown.DetectionDetail = UtfUnknown.CharsetDetector.DetectFromFile(path).Detected
            If detected Is Nothing OrElse detected.Encoding Is Nothing Then
                Return New StreamReader(path, System.Text.Encoding.Default, True)
            End If
            Return New StreamReader(path, detected.Encoding, True)
        End Function

    End Class

End Namespace
