Imports System.IO
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports DemoWebService

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The sample reader of stubs/, temporary readers folders, the program run as a user starts it,
''' and its forms in this process. The built program and libscapi_ope.so stand beside this assembly.
''' </summary>
Friend Module TestSupport

    Friend ReadOnly Output As String = AppDomain.CurrentDomain.BaseDirectory
    Friend ReadOnly SampleReaders As String = Path.GetFullPath(Path.Combine(Output, "../../../../stubs/readers"))

    ''' <summary>
    ''' Adds a reader to a readers folder (made when missing), with a copy of the sample card or
    ''' with no card.
    ''' </summary>
    Friend Function AddReader(ByVal readers As String, ByVal name As String, ByVal withCard As Boolean) As String
        Dim dir As String = Directory.CreateDirectory(Path.Combine(readers, name)).FullName
        If withCard Then
            For Each file As String In Directory.GetFiles(Path.Combine(SampleReaders, "SampleReader"))
                IO.File.Copy(file, Path.Combine(dir, Path.GetFileName(file)))
            Next
        End If
        Return dir
    End Function

    Friend Function NewReadersFolder() As String
        Return Path.Combine(Path.GetTempPath(), "readers-" & Guid.NewGuid().ToString("N"))
    End Function

    ''' <summary>
    ''' Runs DemoWebService.exe of the folder with the argument (none when Nothing) against the
    ''' readers folder, waits for it to end, and returns the URL it handed to the browser, read from
    ''' Mono's log, or Nothing. libscapi_ope.so is loaded from the tests' output folder.
    ''' </summary>
    Friend Function HandedOnUrl(ByVal readers As String, ByVal argument As String, Optional ByVal folder As String = Nothing) As String
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(If(folder, Output), "DemoWebService.exe") & """" & If(argument Is Nothing, "", " """ & argument & """")) With {
            .UseShellExecute = False, .RedirectStandardError = True, .RedirectStandardOutput = True}
        start.EnvironmentVariables("SCAPI_READERS") = readers
        start.EnvironmentVariables("LD_LIBRARY_PATH") = Output
        start.EnvironmentVariables("MONO_LOG_LEVEL") = "debug"
        start.EnvironmentVariables("MONO_LOG_MASK") = "io-layer-process"
        Using program As Process = Process.Start(start)
            ' Mono writes its log to standard output when that is not a terminal.
            Dim errors = program.StandardError.ReadToEndAsync()
            Dim log As String = program.StandardOutput.ReadToEnd() & errors.Result
            Assert.True(program.WaitForExit(60000), "the program did not end")
            Dim found As Match = Regex.Match(log, "Couldn't find executable (\S+)")
            Return If(found.Success, found.Groups(1).Value, Nothing)
        End Using
    End Function

    Friend Function QueryValues(ByVal url As String) As Dictionary(Of String, String)
        Return New Uri(url).Query.TrimStart("?"c).Split("&"c).ToDictionary(
            Function(pair) pair.Split("="c)(0), Function(pair) Uri.UnescapeDataString(pair.Split("="c)(1)))
    End Function

    ''' <summary>
    ''' The main form, by default the one that the program makes (My.Forms), shown with its Load
    ''' handler taken off: Load reads the card and closes the form, and buttons click only on a
    ''' shown form.
    ''' </summary>
    Friend Function ShowMainForm(Optional ByVal form As frmReadData_OPER = Nothing) As frmReadData_OPER
        If form Is Nothing Then form = DemoWebService.My.MyProject.Forms.frmReadData_OPER
        RemoveHandler form.Load, CType([Delegate].CreateDelegate(GetType(EventHandler), form, "frmReadData_OPER_Load"), EventHandler)
        form.Show()
        Return form
    End Function

    ''' <summary>
    ''' Opens the reader and selects the MOI applet, as the start leaves them.
    ''' </summary>
    Friend Sub OpenCard(ByVal readers As String, ByVal reader As String)
        Dim status As Integer
        Environment.SetEnvironmentVariable("SCAPI_READERS", readers)
        Assert.Equal(0S, SCAPI_COM.Open_Reader(reader, SCAPI_COM.m_card_type, status))
        Assert.Equal(0S, SCAPI_COM.Select_Applet(SCAPI_COM.MOI_AID, status))
    End Sub

    ''' <summary>
    ''' Runs the action, closing the modal message box that it opens; returns the box's text.
    ''' </summary>
    Friend Function MessageShownBy(ByVal action As Action) As String
        Dim text As String = Nothing
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToList()
                        ' Mono's message box keeps its text in this field.
                        text = CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                        box.Close()
                    Next
                End Sub
            timer.Start()
            action()
        End Using
        Return text
    End Function

End Module
