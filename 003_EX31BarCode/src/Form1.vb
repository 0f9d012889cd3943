''' <summary>
''' Connects the form to a POS for .NET scanner through PosExplorer, lists each decoded scan in
''' lstItems, and follows scanners being plugged in or removed. The constructor and the device-added
''' handler open, claim and enable the scanner in that required order. The removal handler undoes
''' these steps in reverse.
''' </summary>
Public Class Form1

    Private WithEvents myExplorer As Microsoft.PointOfService.PosExplorer
    Private WithEvents myScanner As Microsoft.PointOfService.Scanner

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        myExplorer = New Microsoft.PointOfService.PosExplorer(Me)
        ' Finds the scanner by its configured logical name; Nothing means none is set up.
        Dim info As Microsoft.PointOfService.DeviceInfo = myExplorer.GetDevice( _
                "Scanner", "myScanner")
        If info Is Nothing Then
            lstItems.Items.Add("Scanner not found")
            Return
        End If

        myScanner = myExplorer.CreateInstance(info)
        myScanner.Open()
        ' Waits up to 1000 ms for exclusive access.
        myScanner.Claim(1000)
        myScanner.DeviceEnabled = True
        myScanner.DataEventEnabled = True
        ' ScanDataLabel then holds the decoded label rather than raw device data.
        myScanner.DecodeData = True

    End Sub

    Private Sub myExplorer_DeviceAddedEvent(ByVal sender As Object, _
            ByVal e As Microsoft.PointOfService.DeviceChangedEventArgs) Handles _
            myExplorer.DeviceAddedEvent

        If e.Device.Type = "Scanner" Then
            myScanner = myExplorer.CreateInstance(e.Device)
            myScanner.Open()
            myScanner.Claim(1000)
            myScanner.DeviceEnabled = True
            myScanner.DataEventEnabled = True
            Me.myScanner.DecodeData = True
            lstItems.Items.Add("Scanner attached")
        End If

    End Sub

    Private Sub myExplorer_DeviceRemovedEvent(ByVal sender As Object, ByVal e As _
        Microsoft.PointOfService.DeviceChangedEventArgs) Handles _
        myExplorer.DeviceRemovedEvent

        If e.Device.Type = "Scanner" Then
            myScanner.DataEventEnabled = False
            myScanner.DeviceEnabled = False
            myScanner.Release()
            myScanner.Close()
            lstItems.Items.Add("Scanner removed")
        End If

    End Sub

    Private Sub myScanner_DataEvent(ByVal sender As Object, ByVal e As _
            Microsoft.PointOfService.DataEventArgs) Handles myScanner.DataEvent
        Dim encoder As New System.Text.ASCIIEncoding
        ' Label bytes are read as ASCII text.
        lstItems.Items.Add(encoder.GetString(Me.myScanner.ScanDataLabel))
        ' Data events switch off after each delivery, so this re-arms the scanner for the next
        ' scan.
        Me.myScanner.DataEventEnabled = True
    End Sub

End Class
