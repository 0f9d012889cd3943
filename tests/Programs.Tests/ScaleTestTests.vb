''' <summary>005: the scale straight on COM1, which Mono opens as ./COM1: the scale stand-in's line.</summary>
Public Class ScaleTestTests
    Implements IDisposable

    ''' <summary>
    ''' No devices are needed; Configure serves here only for a fresh folder to hold COM1 and the
    ''' load file.
    ''' </summary>
    Private ReadOnly folder As String = Configure()
    Private ReadOnly scale As Process = StartScale(folder, "COM1", "1.25")
    Private ReadOnly form As New ScaleTest.Form1()

    Public Sub New()
        ' Set before Show and before any click, so a relative COM1 resolves inside this test's
        ' folder.
        Environment.CurrentDirectory = folder
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        StopLine(scale)
    End Sub

    <Fact>
    Public Sub GetWeightListsTheWeight()
        form.btnGetWeight.PerformClick()
        ' Load 1.25 is listed as two integer digits, three decimals and the unit: "01.250LB".
        Assert.Equal({"01.250LB"}, form.lstitems.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub GetWeightReportsMotionAndOverCapacity()
        SetLoad(folder, "motion")
        form.btnGetWeight.PerformClick()
        Assert.Equal("Scale in motion", form.ttStatus.Text)
        ' A load of 31 is reported as over capacity, and neither failed reading adds anything to
        ' the list.
        SetLoad(folder, "31")
        form.btnGetWeight.PerformClick()
        Assert.Equal("Scale Over Capacity", form.ttStatus.Text)
        Assert.Empty(form.lstitems.Items)
    End Sub

    <Fact>
    Public Sub ZeroScaleZeroesAStableScale()
        SetLoad(folder, "motion")
        ' Zeroing is refused while the scale is in motion and is accepted once the load is stable
        ' again.
        form.btnZero.PerformClick()
        Assert.Equal("Scale in motion", form.ttStatus.Text)
        SetLoad(folder, "1.25")
        form.btnZero.PerformClick()
        Assert.Equal("Scale at Zero", form.ttStatus.Text)
        form.btnGetWeight.PerformClick()
        ' After zeroing at 1.25, the same load is listed as "00.000LB".
        Assert.Equal({"00.000LB"}, form.lstitems.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub ScaleStatusShowsEachState()
        form.btnStatus.PerformClick()
        Assert.Equal("Scale Not at Zero and Stable", form.ttStatus.Text)
        SetLoad(folder, "motion")
        form.btnStatus.PerformClick()
        Assert.Equal("Scale in motion", form.ttStatus.Text)
        SetLoad(folder, "0")
        form.btnStatus.PerformClick()
        Assert.Equal("Scale at Zero and Stable", form.ttStatus.Text)
    End Sub

End Class

Public Class ScaleTestFaultyReplyTests

    ''' <summary>
    ''' Each call builds a fresh folder and a COM1 line answered with the given printf reply, and
    ''' then checks that the list stayed empty; Finally stops the line even when an assertion fails.
    ''' </summary>
    Private Sub UseLine(reply As String, use As Action(Of ScaleTest.Form1))
        Dim folder = Configure()
        Environment.CurrentDirectory = folder
        Dim line = StartReplier(folder, "COM1", reply)
        Try
            Using form As New ScaleTest.Form1()
                form.Show()
                use(form)
                Assert.Empty(form.lstitems.Items)
            End Using
        Finally
            StopLine(line)
        End Try
    End Sub

    <Fact>
    Public Sub AnEmptyReplyShowsAnErrorAndFreesThePort()
        UseLine("\002\003", Sub(form)
                                ' Get Weight comes both first and last, so the last click checks
                                ' the port again after the other three failures.
                                For Each button In {form.btnGetWeight, form.btnZero, form.btnStatus, form.btnGetWeight}
                                    form.ttStatus.Text = ""
                                    button.PerformClick()
                                    Assert.Equal("Scale Error", form.ttStatus.Text)
                                Next
                            End Sub)
    End Sub

    <Fact>
    Public Sub ASilentScaleShowsAnErrorInsteadOfHanging()
        ' The far end never answers here, so this passes only if the read gives up instead of
        ' blocking the test.
        UseLine("", Sub(form)
                        form.btnGetWeight.PerformClick()
                        Assert.Equal("Scale Error", form.ttStatus.Text)
                    End Sub)
    End Sub

End Class
