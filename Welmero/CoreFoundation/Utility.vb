Namespace Welmero.CoreFoundation
    Partial Public Class Utility
        ''' <summary>Waits the given seconds while the window goes on answering.</summary>
        Public Shared Sub WaitSeconds(ByVal seconds As Single)
            Dim until As DateTime = DateTime.Now.AddSeconds(seconds)
            Do While DateTime.Now < until
                If Windows.Forms.Application.MessageLoop Then Windows.Forms.Application.DoEvents()
                Threading.Thread.Sleep(10)
            Loop
        End Sub

        ''' <summary>Unpacks a zip file into the folder, replacing files; the number of files unpacked, 0 on failure.</summary>
        Public Shared Function unzip(ByVal zipFile As String, ByVal folder As String) As Integer
            Try
                Dim count As Integer = 0
                Dim root As String = IO.Path.GetFullPath(folder)
                Using zip As IO.Compression.ZipArchive = IO.Compression.ZipFile.OpenRead(zipFile)
                    For Each entry As IO.Compression.ZipArchiveEntry In zip.Entries
                        Dim target As String = IO.Path.GetFullPath(IO.Path.Combine(root, entry.FullName))
                        If Not target.StartsWith(root) Then Continue For
                        If entry.Name.Length = 0 Then
                            IO.Directory.CreateDirectory(target)
                            Continue For
                        End If
                        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(target))
                        IO.Compression.ZipFileExtensions.ExtractToFile(entry, target, True)
                        count += 1
                    Next
                End Using
                Return count
            Catch ex As Exception
                Common.LogException(ex)
                Return 0
            End Try
        End Function

        Public Shared Function LoadAssmebly(ByVal path As String) As Reflection.Assembly
            Return Reflection.Assembly.LoadFrom(path)
        End Function

        ''' <summary>A new instance of the named class of the assembly, made with the constructor that takes args.</summary>
        Public Shared Function LoadClass(ByVal asm As Reflection.Assembly, ByVal className As String, ByVal args As Object()) As Object
            Return Activator.CreateInstance(asm.GetType(className, True), args)
        End Function

        ''' <summary>Gets or sets a property of an object by its name.</summary>
        Public Shared Function tbCallByName(ByVal target As Object, ByVal name As String, ByVal callType As enmCallType, ByVal value As Object) As Object
            Dim prop As Reflection.PropertyInfo = target.GetType().GetProperty(name)
            If callType = enmCallType.PropertySet Then
                prop.SetValue(target, value, Nothing)
                Return Nothing
            End If
            Return prop.GetValue(target, Nothing)
        End Function

        ''' <summary>Calls a shared method of the named class of the assembly.</summary>
        Public Shared Function tbCallSharedFunctionByName(ByVal asm As Reflection.Assembly, ByVal className As String, ByVal methodName As String, ByVal args As Object) As Object
            Dim method As Reflection.MethodInfo = asm.GetType(className, True).GetMethod(methodName, Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
            Return method.Invoke(Nothing, TryCast(args, Object()))
        End Function

        ''' <summary>Joins the named event of dllObject (of the named class of the assembly) to target's method of that name.</summary>
        Public Shared Sub tbCallEvent(ByVal asm As Reflection.Assembly, ByVal className As String, ByVal eventName As String, ByVal dllObject As Object, ByVal target As Object, ByVal method As String)
            Dim ev As Reflection.EventInfo = asm.GetType(className, True).GetEvent(eventName)
            Dim handler As [Delegate] = [Delegate].CreateDelegate(ev.EventHandlerType, target, method)
            ev.AddEventHandler(dllObject, handler)
        End Sub

        ''' <summary>The decoded value of the key in a query ("a=1&amp;b=2", or an address with one), "" when absent.</summary>
        Public Shared Function GetParamValueFromQuery(ByVal key As String, ByVal query As String, ByVal charset As Object, Optional ByVal mode As Object = Nothing) As String
            If String.IsNullOrEmpty(query) Then Return ""
            Dim enc As Text.Encoding = TryCast(charset, Text.Encoding)
            If enc Is Nothing Then
                Try
                    enc = Text.Encoding.GetEncoding(CStr(charset))
                Catch
                    enc = Text.Encoding.UTF8
                End Try
            End If
            Dim q As String = query
            If q.Contains("?") Then q = q.Substring(q.IndexOf("?"c) + 1)
            For Each part As String In q.Split("&"c)
                Dim i As Integer = part.IndexOf("="c)
                Dim k As String = If(i >= 0, part.Substring(0, i), part)
                If String.Equals(k, key, StringComparison.OrdinalIgnoreCase) Then
                    Return If(i >= 0, Web.HttpUtility.UrlDecode(part.Substring(i + 1), enc), "")
                End If
            Next
            Return ""
        End Function

        ''' <summary>A byte count as "512 B", "1.5 KB", "2.25 MB" or "1.02 GB".</summary>
        Public Shared Function FormatFileSize(ByVal size As Long) As String
            Dim units As String() = {"B", "KB", "MB", "GB", "TB"}
            Dim value As Double = size
            Dim u As Integer = 0
            Do While value >= 1024 AndAlso u < units.Length - 1
                value /= 1024
                u += 1
            Loop
            Return If(u = 0, size.ToString() & " B", value.ToString("0.##") & " " & units(u))
        End Function

        ''' <summary>The image scaled to fit the size, keeping its proportions, centred on a clear background.</summary>
        Public Shared Function GetThumbnail(ByVal img As Drawing.Image, ByVal size As Drawing.Size, ByVal stretch As Boolean, Optional ByVal highQuality As Boolean = False) As Drawing.Image
            If img Is Nothing Then Return Nothing
            Dim scale As Double = Math.Min(size.Width / img.Width, size.Height / img.Height)
            Dim w As Integer = If(stretch, size.Width, Math.Max(1, CInt(img.Width * scale)))
            Dim h As Integer = If(stretch, size.Height, Math.Max(1, CInt(img.Height * scale)))
            Dim bmp As New Drawing.Bitmap(size.Width, size.Height)
            Using g As Drawing.Graphics = Drawing.Graphics.FromImage(bmp)
                If highQuality Then g.InterpolationMode = Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
                g.DrawImage(img, (size.Width - w) \ 2, (size.Height - h) \ 2, w, h)
            End Using
            Return bmp
        End Function

        Public Shared Function GetImageFormFile(ByVal path As String) As Drawing.Image
            Return Common.ImageFromFile(path)
        End Function

        Public Enum enmCallType
            PropertyGet
            PropertySet
        End Enum
    End Class
End Namespace
