''' <summary>003: scans from the scanner "myScanner", a line the test types into, as it comes and goes.</summary>
Public Class EX31BarCodeTests
    Implements IDisposable

    ' Another present scanner comes first: only the logical name picks "myScanner".
    Private ReadOnly folder As String = Configure(
        <Device ServiceObject="Stand-in Scanner" Path="other"><LogicalName>otherScanner</LogicalName></Device>,
        <Device ServiceObject="Stand-in Scanner" Path="scanner"><LogicalName>myScanner</LogicalName></Device>)
    ''' <summary>
    ''' The other scanner's line opens when the test class is built, before the test runs, and stays
    ''' open until Dispose; "-" makes socat's standard input its far end, and nothing is ever
    ''' written there.
    ''' </summary>
    Private ReadOnly other As Process = StartLine(Path.Combine(folder, "other"), "-")
    ''' <summary>
    ''' Left Nothing until StartScanner runs, so each test decides whether the scanner's line exists
    ''' before or after the form starts.
    ''' </summary>
    Private scanner As Process
    Private form As EX31_Bar_Code.Form1

    Private Sub Start()
        form = New EX31_Bar_Code.Form1()
        form.Show()
    End Sub

    Private Sub StartScanner()
        scanner = StartLine(Path.Combine(folder, "scanner"), "-")
    End Sub

    Private Sub Scan(label As String)
        ' The carriage return follows each label; Flush pushes it to socat at once, so the later
        ' WaitFor can see the scan listed.
        scanner.StandardInput.Write(label & vbCr)
        scanner.StandardInput.Flush()
    End Sub

    Private Function Listed() As String()
        Return form.lstItems.Items.Cast(Of String)().ToArray()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        StopLine(other)
        ' ARemovedScannerIsReported has already stopped it, and a test might never start it, so it
        ' is stopped only when started and still running.
        If scanner IsNot Nothing AndAlso Not scanner.HasExited Then StopLine(scanner)
    End Sub

    <Fact>
    Public Sub EachScanIsListedInOrder()
        StartScanner()
        Start()
        Scan("0123456789012")
        Scan("ABC-42")
        ' Both scans are awaited together, since they reach the list only when WaitFor lets the
        ' form's queued messages run.
        WaitFor(Function() Listed().Length = 2)
        Assert.Equal({"0123456789012", "ABC-42"}, Listed())
    End Sub

    <Fact>
    Public Sub AScannerAttachedLaterIsUsed()
        Start()
        ' With no scanner line yet, this entry is already listed when Start returns, without any
        ' wait.
        Assert.Equal({"Scanner not found"}, Listed())
        StartScanner()
        WaitFor(Function() Listed().Length = 2)
        Assert.Equal("Scanner attached", Listed()(1))
        Scan("4006381333931")
        WaitFor(Function() Listed().Length = 3)
        Assert.Equal("4006381333931", Listed()(2))
    End Sub

    <Fact>
    Public Sub ARemovedScannerIsReported()
        StartScanner()
        Start()
        StopLine(scanner)
        WaitFor(Function() Listed().Length = 1)
        Assert.Equal({"Scanner removed"}, Listed())
    End Sub

End Class
