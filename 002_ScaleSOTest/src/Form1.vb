' A Windows form finds a scale through POS for .NET and readies it for use. The constructor opens,
' claims and enables the scale, and closing the form undoes those steps. Buttons read a weight,
' zero the scale or query its status, and each result is shown as a status message. If no scale is
' found, myScale stays Nothing, so each handler's first call on it throws and is caught as "Scale
' Error".
Imports Microsoft.PointOfService

Public Class Form1

    Private WithEvents myPosExplorer As PosExplorer
    ''' <summary>
    ''' Stays Nothing when no scale is found.
    ''' </summary>
    Private myScale As Scale

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        myPosExplorer = New PosExplorer(Me)

        ' GetDevice returns Nothing when no device of the "Scale" type is present.
        Dim di As DeviceInfo = myPosExplorer.GetDevice("Scale")
        If di Is Nothing Then
            ttStatus.Text = "Scale Not Found"
            Exit Sub
        End If


        ' The order is required: a device must be opened before it is claimed, and claimed before
        ' it is enabled. Claim waits up to 1000 ms.
        myScale = CType(myPosExplorer.CreateInstance(di), Scale)
        myScale.Open()
        myScale.Claim(1000)
        myScale.DeviceEnabled = True

        ttStatus.Text = "Scale Ready"

    End Sub

    Private Sub btnGW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGW.Click
        Dim res As Decimal
        Dim errmsg As String
        Try
            res = myScale.ReadWeight(1000)

        Catch ex As Exception
            ' A failed or timed-out read, or no scale, shows an error and keeps the last weight.
            ttStatus.Text = "Scale Error"
            Exit Sub
        End Try

        'Error Weight in negatives
        If res = -1 Then
            ' A weight of -1 is treated as a failure, and the string returned by the health check
            ' picks the message.
            errmsg = myScale.CheckHealth(HealthCheckLevel.Internal)
            Select Case errmsg
                Case "11"
                    ttStatus.Text = "Scale Stable and not at Zero"
                Case "12"
                    ttStatus.Text = "Scale is in motion and not ready"
                Case "13"
                    ttStatus.Text = "Scale is at Zero and Stable"
                Case Else
                    ttStatus.Text = "Unkown Error"
            End Select
        Else
            ' For example, a weight of 2.5 shows "2.5 lbs". The unit is fixed text and is not read
            ' from the device.
            lblResult.Text = CType(res, String) & " lbs"
            ttStatus.Text = "Ready"

        End If


    End Sub

    Private Sub btnZS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZS.Click
        Try
            myScale.ZeroScale()
            ttStatus.Text = "Zero Command called, check scale display"
        Catch ex As Exception
            ttStatus.Text = "Scale Error"
        End Try

    End Sub

    Private Sub btnStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStatus.Click
        Dim errmsg As String
        Try
            errmsg = myScale.CheckHealth(HealthCheckLevel.Internal)
        Catch ex As Exception
            ttStatus.Text = "Scale Error"
            Exit Sub
        End Try
        ' This uses the same code-to-message mapping as the weight handler, and any other string
        ' gets the generic message.
        Select Case errmsg
            Case "11"
                ttStatus.Text = "Scale Stable and not at Zero"
            Case "12"
                ttStatus.Text = "Scale is in motion and not ready"
            Case "13"
                ttStatus.Text = "Scale is at Zero and Stable"
            Case Else
                ttStatus.Text = "Unkown Error"
        End Select


    End Sub

    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Undoes the constructor's open, claim and enable, in reverse order.
        If myScale IsNot Nothing Then
            myScale.DeviceEnabled = False
            myScale.Release()
            myScale.Close()
        End If
    End Sub
End Class
