' Lists point-of-service devices found through WMI: the button click connects to the
' root\microsoftpointofservice namespace, reads the POSDevice instances and shows one
' tab-separated row per device.
Imports System.Management
Imports EX43_POSDEVICES.ROOT.MICROSOFTPOINTOFSERVICE

Public Class Form1

    Private Sub btnGetPOSDevices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetPOSDevices.Click

        Dim pos As New ManagementScope("root\microsoftpointofservice")
        pos.Connect()
        Dim posDevices As POSDevice.POSDeviceCollection = POSDevice.GetInstances(pos, "")

        Dim avail As String = "N"
        Dim type As String
        Dim soName As String
        Dim line As String
        lstPOSDevices.Items.Clear()
        If posDevices.Count > 0 Then
            For Each dev As POSDevice In posDevices
                ' Reset on each pass so a disabled device listed after an enabled one does not
                ' show "Y".
                avail = "N"
                If dev.Enabled = True Then avail = "Y"
                type = dev.Type
                soName = dev.SoName
                ' PadRight widens short values but never truncates, so a Type over 15 or SoName
                ' over 40 characters shifts that row's columns.
                line = type.PadRight(15) & vbTab & soName.PadRight(40) & vbTab & avail & vbTab & dev.Path.ToString
                lstPOSDevices.Items.Add(line)
            Next
        End If


    End Sub

End Class
