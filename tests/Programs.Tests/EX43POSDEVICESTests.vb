''' <summary>001: Get POS Devices lists the POSDevice instances that the WMI stand-in serves.</summary>
Public Class EX43POSDEVICESTests

    ''' <summary>
    ''' Each call builds and disposes its own form, and the items are copied into an array before
    ''' Using disposes it, so the result holds what one click listed.
    ''' </summary>
    Private Function GetPOSDevices() As String()
        Using form As New EX43_POSDEVICES.Form1()
            form.Show()
            form.btnGetPOSDevices.PerformClick()
            Return form.lstPOSDevices.Items.Cast(Of String)().ToArray()
        End Using
    End Function

    <Fact>
    Public Sub ListsEachDeviceWithItsEnabledFlag()
        Dim folder = Configure(
            <Device ServiceObject="Avery Berkel 6710 Scale" Path="scale"/>,
            <Device ServiceObject="Stand-in Scanner" Path="scanner" Enabled="false"/>)
        ' Each listed line is tab-separated: three fixed-width fields, then the WMI path; for
        ' example, "Scale".PadRight(15) is "Scale" followed by ten spaces.
        Dim listed = GetPOSDevices().Select(Function(line) line.Split(CChar(vbTab))).ToArray()
        Assert.Equal(2, listed.Length)
        Assert.Equal({"Scale".PadRight(15), "Avery Berkel 6710 Scale".PadRight(40), "Y"}, listed(0).Take(3))
        Assert.Equal({"Scanner".PadRight(15), "Stand-in Scanner".PadRight(40), "N"}, listed(1).Take(3))
        ' The path carries the Path as Configure wrote it, joined to the new folder, together with
        ' the service object name and type.
        Assert.EndsWith("POSDevice.Path=""" & Path.Combine(folder, "scanner") & """,SoName=""Stand-in Scanner"",Type=""Scanner""", listed(1)(3))
    End Sub

    <Fact>
    Public Sub ListsNothingWithoutDevices()
        Configure()
        Assert.Empty(GetPOSDevices())
    End Sub

    <Fact>
    Public Sub CopyToWrapsOnlyTheCopiedSlots()
        Configure(<Device ServiceObject="Avery Berkel 6710 Scale" Path="scale"/>)
        ' The markers in slots 0 and 2 must survive: copying the one configured device at index 1
        ' may fill only slot 1.
        Dim devices As Object() = {"kept", Nothing, "kept"}
        EX43_POSDEVICES.ROOT.MICROSOFTPOINTOFSERVICE.POSDevice.GetInstances().CopyTo(devices, 1)
        Assert.Equal("Scale", CType(devices(1), EX43_POSDEVICES.ROOT.MICROSOFTPOINTOFSERVICE.POSDevice).Type)
        Assert.Equal({"kept", "kept"}, {devices(0), devices(2)})
    End Sub

    <Fact>
    Public Sub ClickingTwiceListsTheDevicesOnce()
        Configure(<Device ServiceObject="Avery Berkel 6710 Scale" Path="scale"/>)
        Using form As New EX43_POSDEVICES.Form1()
            form.Show()
            form.btnGetPOSDevices.PerformClick()
            ' A second click must replace the list rather than add to it: one device gives Count
            ' 1, not 2.
            form.btnGetPOSDevices.PerformClick()
            Assert.Equal(1, form.lstPOSDevices.Items.Count)
        End Using
    End Sub

End Class
