''' <summary>002: the scale through 006's service object, on a line to the scale stand-in.</summary>
Public Class ScaleSOTestTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own folder, line and form,
    ''' created in this order before New runs.
    ''' </summary>
    Private ReadOnly folder As String = Configure(<Device ServiceObject="Avery Berkel 6710 Scale" Path="scale"/>)
    Private ReadOnly scale As Process = StartScale(folder, "scale", "1.25")
    ''' <summary>
    ''' The form is built after Configure has set POS_CONFIG and after the scale's line exists.
    ''' </summary>
    Private ReadOnly form As New ScaleSOTest.Form1()

    Public Sub New()
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        ' The form is disposed first, so it lets go of the line before socat is killed.
        StopLine(scale)
    End Sub

    <Fact>
    Public Sub GetWeightShowsTheWeight()
        ' No click is needed for this status: the form already found the scale by the time New
        ' returns.
        Assert.Equal("Scale Ready", form.ttStatus.Text)
        form.btnGW.PerformClick()
        ' The load "1.25" is shown with three decimals: "1.250 lbs".
        Assert.Equal("1.250 lbs", form.lblResult.Text)
        Assert.Equal("Ready", form.ttStatus.Text)
    End Sub

    <Fact>
    Public Sub GetWeightReadsTheScalesPointUnderACommaCulture()
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        ' Under de-DE the decimal separator is a comma, while the scale still answers with a
        ' point; Finally restores the culture so later tests on this thread are unaffected.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            form.btnGW.PerformClick()
            Assert.Equal("1,250 lbs", form.lblResult.Text)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact>
    Public Sub GetWeightInMotionAsksTheStatus()
        ' With the load set to "motion", Get Weight shows this status instead of a weight.
        SetLoad(folder, "motion")
        form.btnGW.PerformClick()
        Assert.Equal("Scale is in motion and not ready", form.ttStatus.Text)
    End Sub

    <Fact>
    Public Sub ZeroScaleThenGetWeightShowsZero()
        ' Zeroing at the load 1.25 makes the next weight 0.000, although the load file still holds
        ' 1.25.
        form.btnZS.PerformClick()
        form.btnGW.PerformClick()
        Assert.Equal("0.000 lbs", form.lblResult.Text)
        form.btnStatus.PerformClick()
        Assert.Equal("Scale is at Zero and Stable", form.ttStatus.Text)
    End Sub

    <Fact>
    Public Sub ClosingTheFormFreesTheScale()
        Assert.True(HoldsTheLine())
        form.Close()
        Assert.False(HoldsTheLine())
    End Sub

    ''' <summary>Whether this process has the scale's line open.</summary>
    Private Function HoldsTheLine() As Boolean
        ' With -L, find follows the links in /proc/<pid>/fd, and -samefile matches any of them
        ' that leads to the same pty as the line's link.
        Dim find = Process.Start(New ProcessStartInfo("find", "-L /proc/" & Process.GetCurrentProcess().Id & "/fd -samefile " & Path.Combine(folder, "scale")) With
                                 {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
        ' The output is read before WaitForExit so that a full pipe cannot block find; any output
        ' at all means a descriptor is open.
        Dim held As Boolean = find.StandardOutput.ReadToEnd() <> ""
        find.WaitForExit()
        Return held
    End Function

    <Fact>
    Public Sub StatusShowsEachStateOfTheScale()
        ' The same form reads each state in turn, so Status must re-read the scale on every click.
        form.btnStatus.PerformClick()
        Assert.Equal("Scale Stable and not at Zero", form.ttStatus.Text)
        SetLoad(folder, "motion")
        form.btnStatus.PerformClick()
        Assert.Equal("Scale is in motion and not ready", form.ttStatus.Text)
        SetLoad(folder, "0")
        form.btnStatus.PerformClick()
        Assert.Equal("Scale is at Zero and Stable", form.ttStatus.Text)
    End Sub

End Class

''' <summary>
''' No shared fields: each test builds its own configuration, because each needs a different one
''' before the form is built.
''' </summary>
Public Class ScaleSOTestNotFoundTests

    <Fact>
    Public Sub NoPresentEnabledScaleIsNotFound()
        ' None configured; configured but its line absent; present but disabled.
        Configure()
        Using form As New ScaleSOTest.Form1()
            ' The form is never shown: this status comes from construction alone.
            Assert.Equal("Scale Not Found", form.ttStatus.Text)
        End Using
        ' Configured, but no line is started, so nothing exists at its path.
        Configure(<Device ServiceObject="Avery Berkel 6710 Scale" Path="scale"/>)
        Using form As New ScaleSOTest.Form1()
            Assert.Equal("Scale Not Found", form.ttStatus.Text)
        End Using
        Dim folder = Configure(<Device ServiceObject="Avery Berkel 6710 Scale" Path="scale" Enabled="false"/>)
        ' Here the line exists and answers, so only Enabled="false" keeps the scale from being
        ' found.
        Dim scale = StartScale(folder, "scale", "1.25")
        Try
            Using form As New ScaleSOTest.Form1()
                Assert.Equal("Scale Not Found", form.ttStatus.Text)
            End Using
        Finally
            StopLine(scale)
        End Try
    End Sub

    <Fact>
    Public Sub EachButtonWithoutAScaleShowsAnError()
        Configure()
        Using form As New ScaleSOTest.Form1()
            form.Show()
            For Each button In {form.btnGW, form.btnZS, form.btnStatus}
                ' The status is cleared before each click, so each "Scale Error" comes from that
                ' button and not from the one before.
                form.ttStatus.Text = ""
                button.PerformClick()
                Assert.Equal("Scale Error", form.ttStatus.Text)
            Next
            Assert.DoesNotContain("lbs", form.lblResult.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ASilentScaleShowsAnErrorInsteadOfHanging()
        Dim folder = Configure(<Device ServiceObject="Avery Berkel 6710 Scale" Path="scale"/>)
        ' An empty reply makes the far end read each command and answer nothing; the test
        ' finishing at all shows that each click gives up.
        Dim scale = StartReplier(folder, "scale", "")
        Try
            Using form As New ScaleSOTest.Form1()
                form.Show()
                form.btnStatus.PerformClick()
                ' Status reports this text, while the other two buttons give "Scale Error".
                Assert.Equal("Unkown Error", form.ttStatus.Text)
                form.btnGW.PerformClick()
                Assert.Equal("Scale Error", form.ttStatus.Text)
                form.ttStatus.Text = ""
                form.btnZS.PerformClick()
                Assert.Equal("Scale Error", form.ttStatus.Text)
            End Using
        Finally
            StopLine(scale)
        End Try
    End Sub

End Class
