Namespace Welmero.CoreFoundation
    ''' <summary>A small JSON reader: objects become JsonObject, strings JsonString, other values JsonValue.</summary>
    Partial Public Class JSON
        ''' <summary>Parses a JSON text whose top level is an object; anything else gives Nothing.</summary>
        Public Shared Function parse(a0 As String) As JsonObject
            Dim pos As Integer = 0
            Return TryCast(ReadValue(a0, pos), JsonObject)
        End Function

        Private Shared Sub SkipSpace(s As String, ByRef pos As Integer)
            While pos < s.Length AndAlso Char.IsWhiteSpace(s(pos))
                pos += 1
            End While
        End Sub

        Private Shared Function ReadValue(s As String, ByRef pos As Integer) As IJsonType
            SkipSpace(s, pos)
            If pos >= s.Length Then Throw New FormatException("JSON: unexpected end")
            Select Case s(pos)
                Case "{"c
                    Dim obj As New JsonObject()
                    pos += 1
                    SkipSpace(s, pos)
                    If pos < s.Length AndAlso s(pos) = "}"c Then pos += 1 : Return obj
                    Do
                        SkipSpace(s, pos)
                        Dim key As String = ReadString(s, pos)
                        SkipSpace(s, pos)
                        Expect(s, pos, ":"c)
                        obj(key) = ReadValue(s, pos)
                        SkipSpace(s, pos)
                        If pos < s.Length AndAlso s(pos) = ","c Then pos += 1 : Continue Do
                        Expect(s, pos, "}"c)
                        Return obj
                    Loop
                Case "["c
                    Dim items As New List(Of IJsonType)
                    pos += 1
                    SkipSpace(s, pos)
                    If pos < s.Length AndAlso s(pos) = "]"c Then pos += 1 : Return New JsonValue With {.Value = items}
                    Do
                        items.Add(ReadValue(s, pos))
                        SkipSpace(s, pos)
                        If pos < s.Length AndAlso s(pos) = ","c Then pos += 1 : Continue Do
                        Expect(s, pos, "]"c)
                        Return New JsonValue With {.Value = items}
                    Loop
                Case """"c
                    Return New JsonString With {.Value = ReadString(s, pos)}
                Case Else
                    Dim start As Integer = pos
                    While pos < s.Length AndAlso ",}]".IndexOf(s(pos)) < 0 AndAlso Not Char.IsWhiteSpace(s(pos))
                        pos += 1
                    End While
                    Dim word As String = s.Substring(start, pos - start)
                    Select Case word
                        Case "true" : Return New JsonValue With {.Value = True}
                        Case "false" : Return New JsonValue With {.Value = False}
                        Case "null" : Return New JsonValue With {.Value = Nothing}
                    End Select
                    Return New JsonValue With {.Value = Double.Parse(word, Globalization.CultureInfo.InvariantCulture)}
            End Select
        End Function

        Private Shared Sub Expect(s As String, ByRef pos As Integer, c As Char)
            If pos >= s.Length OrElse s(pos) <> c Then Throw New FormatException("JSON: '" & c & "' expected at " & pos)
            pos += 1
        End Sub

        Private Shared Function ReadString(s As String, ByRef pos As Integer) As String
            Expect(s, pos, """"c)
            Dim sb As New Text.StringBuilder()
            Do
                If pos >= s.Length Then Throw New FormatException("JSON: unterminated string")
                Dim c As Char = s(pos)
                pos += 1
                If c = """"c Then Return sb.ToString()
                If c <> "\"c Then sb.Append(c) : Continue Do
                Dim e As Char = s(pos)
                pos += 1
                Select Case e
                    Case "n"c : sb.Append(vbLf)
                    Case "r"c : sb.Append(vbCr)
                    Case "t"c : sb.Append(vbTab)
                    Case "b"c : sb.Append(ChrW(8))
                    Case "f"c : sb.Append(ChrW(12))
                    Case "u"c
                        sb.Append(ChrW(Convert.ToInt32(s.Substring(pos, 4), 16)))
                        pos += 4
                    Case Else : sb.Append(e)
                End Select
            Loop
        End Function
    End Class

    ''' <summary>A JSON number, boolean, null or array (a List(Of IJsonType)).</summary>
    Public Class JsonValue
        Implements IJsonType
        Public Property Value As Object
    End Class
End Namespace
