Namespace Welmero.CoreFoundation
    Partial Public Class Common
        Private Shared ReadOnly _logLock As New Object()

        ''' <summary>Appends a line to the log file in the data folder; logging never ends the program.</summary>
        Public Shared Sub Log(ByVal message As Object)
            Try
                SyncLock _logLock
                    Folder.CheckFolder()
                    IO.File.AppendAllText(IO.Path.Combine(Folder.ObroTorFolder, "obroTor.log"), DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & Convert.ToString(message) & Environment.NewLine)
                End SyncLock
            Catch
            End Try
        End Sub

        Public Shared Sub LogException(ByVal ex As Object)
            Log(ex)
        End Sub

        ''' <summary>Opens a file, folder or web address with the system's default program; a blank one opens nothing.</summary>
        Public Shared Sub OpenExplorer(ByVal path As String)
            If String.IsNullOrEmpty(path) Then Return
            Try
                Process.Start(path)
            Catch ex As Exception
                ' Mono's shell start finds no handler here; the desktop's opener takes the address.
                If Environment.OSVersion.Platform = PlatformID.Unix Then
                    Try
                        Process.Start(New ProcessStartInfo("xdg-open", ControlChars.Quote & path & ControlChars.Quote) With {.UseShellExecute = False})
                        Return
                    Catch
                    End Try
                End If
                LogException(ex)
            End Try
        End Sub

        ''' <summary>The open form of the given type, or Nothing.</summary>
        Public Shared Function CheckFormExist(ByVal formType As Type) As Windows.Forms.Form
            For Each frm As Windows.Forms.Form In Windows.Forms.Application.OpenForms
                If frm.GetType() Is formType Then Return frm
            Next
            Return Nothing
        End Function

        Public Shared Sub KillThread(ByVal thd As Threading.Thread)
            Try
                If thd IsNot Nothing AndAlso thd.IsAlive Then thd.Abort()
            Catch
            End Try
        End Sub

        ''' <summary>Loads an image without keeping its file open; Nothing when it can't be read.</summary>
        Public Shared Function ImageFromFile(ByVal path As String) As Drawing.Image
            Try
                If Not IO.File.Exists(path) Then Return Nothing
                Using ms As New IO.MemoryStream(IO.File.ReadAllBytes(path))
                    Return New Drawing.Bitmap(Drawing.Image.FromStream(ms))
                End Using
            Catch
                Return Nothing
            End Try
        End Function

        ''' <summary>Shortens a text to the given length, with "..." when it was cut and asked for.</summary>
        Public Shared Function StringFormat(ByVal text As String, ByVal length As Integer, ByVal withEllipsis As Boolean) As String
            If text Is Nothing OrElse text.Length <= length Then Return text
            Return text.Substring(0, length) & If(withEllipsis, "...", "")
        End Function

        ''' <summary>Replaces the characters Windows forbids in a file name with "_".</summary>
        Public Shared Function ReplaceWinIllegalName(ByVal name As String) As String
            If name Is Nothing Then Return name
            For Each c As Char In "\/:*?""<>|"
                name = name.Replace(c, "_"c)
            Next
            Return name
        End Function
    End Class
End Namespace
