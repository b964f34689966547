Imports System.Reflection
Imports System.Text.RegularExpressions

Namespace Welmero.CoreFoundation
    Partial Public Class Utility
        ''' <summary>Waits; on a thread with a message loop the loop goes on meanwhile.</summary>
        Public Shared Sub WaitSeconds(seconds As Single)
            Dim until As DateTime = DateTime.Now.AddSeconds(seconds)
            Do While DateTime.Now < until
                If System.Windows.Forms.Application.MessageLoop Then System.Windows.Forms.Application.DoEvents()
                Threading.Thread.Sleep(10)
            Loop
        End Sub

        ''' <summary>
        ''' The net disk of an address, by the patterns NetDisk115, NetDiskXunlei and NetDiskDbank of
        ''' the rules file; any other address is Other.
        ''' </summary>
        Public Shared Function CheckUrlIsNetDisk(url As String) As NetDiskSource
            If String.IsNullOrEmpty(url) Then Return NetDiskSource.Other
            For Each kv As KeyValuePair(Of String, NetDiskSource) In {
                    New KeyValuePair(Of String, NetDiskSource)("NetDisk115", NetDiskSource.netDisk_115),
                    New KeyValuePair(Of String, NetDiskSource)("NetDiskXunlei", NetDiskSource.netDisk_Xunlei),
                    New KeyValuePair(Of String, NetDiskSource)("NetDiskDbank", NetDiskSource.netDisk_Dbank)}
                Dim pattern As String = GetRules115Value(kv.Key)
                If pattern.Length > 0 AndAlso Regex.IsMatch(url, pattern, RegexOptions.IgnoreCase) Then Return kv.Value
            Next
            Return NetDiskSource.Other
        End Function

        Private Shared _rules115 As Dictionary(Of String, String)

        ''' <summary>
        ''' The rules file Rules115.ini beside the program (shipped with the core module): lines
        ''' "key=value", "#" starts a comment. "{Server}" in a value stands for the 115 server
        ''' address: the environment variable OBROTOR_SERVER115, else the file's own Server key.
        ''' </summary>
        Public Shared Function GetRules115() As Dictionary(Of String, String)
            If _rules115 Is Nothing Then
                Dim rules As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                Dim folder As String = Welmero.CoreFoundation.Folder.AppFolder
                If String.IsNullOrEmpty(folder) Then folder = IO.Path.GetDirectoryName(GetType(Utility).Assembly.Location)
                Dim file As String = IO.Path.Combine(folder, "Rules115.ini")
                If IO.File.Exists(file) Then
                    For Each line As String In IO.File.ReadAllLines(file, System.Text.Encoding.UTF8)
                        Dim i As Integer = line.IndexOf("="c)
                        If line.TrimStart().StartsWith("#") OrElse i <= 0 Then Continue For
                        rules(line.Substring(0, i).Trim()) = line.Substring(i + 1).Trim()
                    Next
                End If
                Dim server As String = Environment.GetEnvironmentVariable("OBROTOR_SERVER115")
                If String.IsNullOrEmpty(server) Then server = If(rules.ContainsKey("Server"), rules("Server"), "")
                For Each key As String In New List(Of String)(rules.Keys)
                    rules(key) = rules(key).Replace("{Server}", server.TrimEnd("/"c))
                Next
                _rules115 = rules
            End If
            Return _rules115
        End Function

        Public Shared Function GetRules115Value(key As String) As String
            Dim value As String = Nothing
            If GetRules115().TryGetValue(key, value) Then Return value
            Return String.Empty
        End Function

        ''' <summary>Loads the assembly from its bytes (Mono cannot shadow-copy a file named .r3).</summary>
        Public Shared Function LoadAssmebly(path As String) As Assembly
            Return Assembly.Load(IO.File.ReadAllBytes(path))
        End Function

        ''' <summary>Creates className of asm with the constructor that fits args.</summary>
        Public Shared Function LoadClass(asm As Assembly, className As String, args As Object()) As Object
            Return Activator.CreateInstance(asm.GetType(className, True), args)
        End Function

        Public Shared Function tbCallByName(target As Object, name As String, callType As enmCallType, value As Object) As Object
            If callType = enmCallType.PropertySet Then
                Microsoft.VisualBasic.CallByName(target, name, Microsoft.VisualBasic.CallType.Let, value)
                Return Nothing
            End If
            Return Microsoft.VisualBasic.CallByName(target, name, Microsoft.VisualBasic.CallType.Get)
        End Function

        Public Shared Function tbCallSharedFunctionByName(asm As Assembly, className As String, methodName As String, args As Object) As Object
            Return asm.GetType(className, True).InvokeMember(methodName, BindingFlags.InvokeMethod Or BindingFlags.Public Or BindingFlags.Static, Nothing, Nothing, CType(args, Object()))
        End Function

        ''' <summary>
        ''' Joins target.method to the member eventName of dllObject: an event gets it as a handler,
        ''' a method taking one delegate is called with it.
        ''' </summary>
        Public Shared Sub tbCallEvent(asm As Assembly, className As String, eventName As String, dllObject As Object, target As Object, method As String)
            Dim t As Type = asm.GetType(className, True)
            Dim ev As EventInfo = t.GetEvent(eventName)
            If ev IsNot Nothing Then
                ev.AddEventHandler(dllObject, [Delegate].CreateDelegate(ev.EventHandlerType, target, method))
                Return
            End If
            Dim m As MethodInfo = t.GetMethod(eventName)
            m.Invoke(dllObject, New Object() {[Delegate].CreateDelegate(m.GetParameters()(0).ParameterType, target, method)})
        End Sub
    End Class
End Namespace
