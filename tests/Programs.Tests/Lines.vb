''' <summary>
''' What the tests need around a program: a POS configuration in a folder of its own, socat lines
''' (the scale stand-in on its other end, or the test's own input), and a wait that pumps the
''' form's messages so that events marshalled to it run.
''' </summary>
Module Lines

    Public ReadOnly Root As String = FindRoot()

    Private Function FindRoot() As String
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(folder, "POSSuite.sln"))
            folder = Path.GetDirectoryName(folder)
        Loop
        Return folder
    End Function

    ''' <summary>A new folder whose pos-config.xml, named by POS_CONFIG, holds these devices.</summary>
    Public Function Configure(ParamArray devices As XElement()) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Dim config = <PosConfiguration>
                         <ServiceObjects Folder=<%= Path.Combine(Root, "006_AveryBerkel6710SOCS/src/bin/Debug/net48") %>/>
                         <ServiceObjects Folder=<%= Path.Combine(Root, "stubs/devices/ServiceObjects/bin/Debug/net48") %>/>
                         <%= devices %>
                     </PosConfiguration>
        config.Save(Path.Combine(folder, "pos-config.xml"))
        Environment.SetEnvironmentVariable("POS_CONFIG", Path.Combine(folder, "pos-config.xml"))
        Return folder
    End Function

    ''' <summary>Starts a socat pty linked at linkPath whose other end is the given socat address.</summary>
    Public Function StartLine(linkPath As String, otherEnd As String) As Process
        Dim line = Process.Start(New ProcessStartInfo("socat", "pty,raw,echo=0,link=" & linkPath & " " & otherEnd) With
                                 {.UseShellExecute = False, .RedirectStandardInput = True})
        WaitFor(Function() File.Exists(linkPath))
        Return line
    End Function

    ''' <summary>The scale stand-in on a line at folder/linkName, its load in folder/load.</summary>
    Public Function StartScale(folder As String, linkName As String, load As String) As Process
        SetLoad(folder, load)
        Dim scale = Path.Combine(Root, "stubs/devices/Scale/bin/Debug/net48/ScaleStandIn.exe")
        Return StartLine(Path.Combine(folder, linkName), "EXEC:""mono " & scale & " " & Path.Combine(folder, "load") & """")
    End Function

    ''' <summary>A line at folder/linkName whose other end answers each command with reply (printf's
    ''' escapes; "" answers nothing).</summary>
    Public Function StartReplier(folder As String, linkName As String, reply As String) As Process
        Dim script = Path.Combine(folder, "replier.sh")
        File.WriteAllText(script, "while [ -n ""$(head -c 2)"" ]; do printf '" & reply & "'; done")
        Return StartLine(Path.Combine(folder, linkName), "EXEC:""sh " & script & """")
    End Function

    Public Sub SetLoad(folder As String, load As String)
        File.WriteAllText(Path.Combine(folder, "load"), load)
    End Sub

    ''' <summary>Ends a line as unplugging would: socat removes its link.</summary>
    Public Sub StopLine(line As Process)
        Process.Start("kill", line.Id.ToString()).WaitForExit()
        line.WaitForExit()
    End Sub

    Public Sub WaitFor(condition As Func(Of Boolean))
        Dim deadline As Date = Date.Now.AddSeconds(10)
        Do Until condition()
            If Date.Now > deadline Then Throw New TimeoutException()
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

End Module
