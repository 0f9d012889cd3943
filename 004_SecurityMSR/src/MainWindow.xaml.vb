Imports Microsoft.PointOfService
Imports System.Data.OleDb
Imports System.Text
''' <summary>
''' Badge check window: looks up each swiped card and shows one of three outcomes, granted, denied
''' or invalid.
''' </summary>
Class MainWindow

    Private WithEvents myExplore As PosExplorer
    Private WithEvents myMSR As Msr


    Private Delegate Sub AccessGrantedDelegate(ByVal Name As String)
    Private Delegate Sub AccessDeniedDelegate(ByVal Name As String)
    Public Sub New()
        'Initialize Window
        InitializeComponent()
        'Initialize MSR
        myExplore = New PosExplorer
        Dim mydeviceinfo As DeviceInfo = myExplore.GetDevice("Msr", "myMSR")
        ' Any failure while creating, opening, claiming or enabling the reader lands in the catch
        ' and leaves the reconnect message; the window still opens.
        Try
            myMSR = CType(myExplore.CreateInstance(mydeviceinfo), Msr)
            myMSR.Open()
            ' Exclusive access must be claimed, waiting up to 1000 ms, before the device can be
            ' enabled.
            myMSR.Claim(1000)
            myMSR.DeviceEnabled = True
            myMSR.DataEventEnabled = True
            'Turn on data event
            'Set Format of data to Be Returned
            myMSR.DecodeData = True
            txtEmployeeName.Text = "Ready"
        Catch ex As Exception
            txtEmployeeName.Text = "No MSR Attached - Reconnect or Replace"
        End Try
        'Make Sure Flags are InVisible at Start Up
        elpAccessDenied.Visibility = Windows.Visibility.Hidden
        lblAccessDenied.Visibility = Windows.Visibility.Hidden
        elpAccessGranted.Visibility = Windows.Visibility.Hidden
        lblAccessGranted.Visibility = Windows.Visibility.Hidden

    End Sub
    Private Sub myExplore_DeviceAddedEvent(ByVal sender As Object, ByVal e As Microsoft.PointOfService.DeviceChangedEventArgs) Handles myExplore.DeviceAddedEvent
        ' Create new instance of MSR and open properties
        If e.Device.Type = "Msr" Then
            ' Assigning to a WithEvents field moves the DataEvent handler onto the new instance.
            Me.myMSR = CType(myExplore.CreateInstance(e.Device), Msr)
            myMSR.Open()
            myMSR.Claim(1000)
            myMSR.DeviceEnabled = True
            myMSR.DataEventEnabled = True
            'Turn on data event
            'Set Format of data to Be Returned
            myMSR.DecodeData = True
            ' Device and data events may arrive off the UI thread, so WPF controls are only
            ' touched through the Dispatcher.
            Dispatcher.BeginInvoke(Windows.Threading.DispatcherPriority.Normal, New Action(AddressOf MSRAttached))
        End If
    End Sub
    Private Sub myExplore_DeviceRemovedEvent(ByVal sender As Object, ByVal e As Microsoft.PointOfService.DeviceChangedEventArgs) Handles myExplore.DeviceRemovedEvent
        ' Dispose of Msr instance because it has been disconnected.
        If e.Device.Type = "Msr" Then
            myMSR.DataEventEnabled = False
            myMSR.DecodeData = False
            ' Release undoes Claim and comes before Close, reversing the open sequence.
            myMSR.Release()
            myMSR.Close()
            Dispatcher.BeginInvoke(Windows.Threading.DispatcherPriority.Normal, New Action(AddressOf MSRDetached))
        End If
    End Sub
    Private Sub MSRDetached()
        txtEmployeeName.Text = "Msr Detached"
        elpAccessDenied.Visibility = Windows.Visibility.Hidden
        lblAccessDenied.Visibility = Windows.Visibility.Hidden
        elpAccessGranted.Visibility = Windows.Visibility.Hidden
        lblAccessGranted.Visibility = Windows.Visibility.Hidden
    End Sub
    Private Sub MSRAttached()
        txtEmployeeName.Text = "New Msr attached"
    End Sub
    ''' <summary>
    ''' Scans the whole Employees table on every swipe and compares each BadgeNumber as text with
    ''' the track 2 data.
    ''' </summary>
    Private Sub myMSR_DataEvent(ByVal sender As Object, ByVal e As Microsoft.PointOfService.DataEventArgs) Handles myMSR.DataEvent
        'Called if a card is swiped
        Dim encode As New ASCIIEncoding
        ' Stays True while no row has matched; any match clears it, so only unknown cards reach
        ' InvalidCard.
        Dim CardNotFound = True
        ' Track 2 bytes become ASCII text, so a stored BadgeNumber must hold exactly the same
        ' characters, with no trimming or case folding.
        Dim SwipedCardNum As String = encode.GetString(myMSR.Track2Data)
        Dim conn As New OleDbConnection
        Dim cmd As New OleDbCommand
        'Connect to database
        conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=c:\Database\POS_ID.mdb")
        conn.Open()
        'Read Data from database. This could be replaced with specific commands but it is better to build a Data Grid.
        'Use of a Data Grid would allow you to update user permissions for access.
        cmd = New OleDbCommand("SELECT EmployeeID, Name, BadgeNumber, Access FROM Employees", conn)
        'Select the data needed
        Dim reader As OleDbDataReader = cmd.ExecuteReader()
        'Read the rows and data
        While reader.Read()
            Dim EmployeeID As String = reader("EmployeeID")
            ' An empty Name reads as ""; a row without a BadgeNumber matches no card.
            Dim Name As String = reader("Name").ToString()
            If IsDBNull(reader("BadgeNumber")) Then Continue While
            Dim AccountCardNum As String = reader("BadgeNumber")
            Dim IsAllowed As Boolean = reader("Access")
            'Compare the card Number
            If AccountCardNum = SwipedCardNum Then
                'When card matched
                If IsAllowed Then
                    'Show access Granted/Name
                    Dispatcher.BeginInvoke(Windows.Threading.DispatcherPriority.Normal, New AccessGrantedDelegate(AddressOf AccessGranted), Name)
                    CardNotFound = False
                Else
                    'Show Access denied/Name
                    Dispatcher.BeginInvoke(Windows.Threading.DispatcherPriority.Normal, New AccessDeniedDelegate(AddressOf AccessDenied), Name)
                    CardNotFound = False
                End If

                ' The first matching row decides; later rows with the same BadgeNumber are never
                ' read.
                Exit While
            End If
        End While
        If CardNotFound Then
            Dispatcher.BeginInvoke(Windows.Threading.DispatcherPriority.Normal, New Action(AddressOf InvalidCard))
        End If
        'Close all database connections and empty variables
        reader.Close()
        reader = Nothing
        conn.Close()
        conn = Nothing
        'Flush MSR buffer otherwise events can start building and your program and MSR will start to run slow
        myMSR.DataEventEnabled = True
    End Sub
    Private Sub AccessGranted(ByVal Name As String)
        'Update Screen
        txtEmployeeName.Text = Name
        elpAccessGranted.Visibility = Windows.Visibility.Visible
        lblAccessGranted.Visibility = Windows.Visibility.Visible
        elpAccessDenied.Visibility = Windows.Visibility.Hidden
        lblAccessDenied.Visibility = Windows.Visibility.Hidden
    End Sub
    Private Sub AccessDenied(ByVal Name As String)
        'Update Screen
        txtEmployeeName.Text = Name
        elpAccessDenied.Visibility = Windows.Visibility.Visible
        lblAccessDenied.Visibility = Windows.Visibility.Visible
        elpAccessGranted.Visibility = Windows.Visibility.Hidden
        lblAccessGranted.Visibility = Windows.Visibility.Hidden
    End Sub
    Private Sub InvalidCard()
        'Update Screen
        txtEmployeeName.Text = "Invalid Card"
        elpAccessDenied.Visibility = Windows.Visibility.Visible
        lblAccessDenied.Visibility = Windows.Visibility.Visible
        elpAccessGranted.Visibility = Windows.Visibility.Hidden
        lblAccessGranted.Visibility = Windows.Visibility.Hidden
    End Sub
End Class
