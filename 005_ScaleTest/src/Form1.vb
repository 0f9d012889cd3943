Imports System.IO.Ports
Imports System.Threading
Public Class Form1

    ''' <summary>
    ''' Settings must match the scale: 9600 baud, even parity, 7 data bits, one stop bit. Each click
    ''' opens and closes the port. A read waits at most one second for the end marker.
    ''' </summary>
    Dim sPort As New SerialPort("COM1", 9600, Parity.Even, 7, StopBits.One) With {.ReadTimeout = 1000}

    Private Sub btnGetWeight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetWeight.Click

        Dim reply() As Char

        sPort.Open()
        sPort.Write("W" & Chr(13))
        ' Waits one second for the reply, blocking the form meanwhile.
        Thread.Sleep(1000)
        Try
            ' Reads up to the Chr(3) end marker, which ReadTo drops; character 0 is never used.
            reply = sPort.ReadTo(Chr(3)).ToCharArray
            ' Characters 1 to 3 hold the status code; any other code is read as a weight,
            ' characters 1 to 8. A failed read or a shorter reply shows the error and lists nothing.
            If reply(1) & reply(2) & reply(3) = "S10" Then
                ttStatus.Text = "Scale in motion"
            ElseIf reply(1) & reply(2) & reply(3) = "S11" Then
                ttStatus.Text = "Scale Over Capacity"
            Else
                lstitems.Items.Add(reply(1) & reply(2) & reply(3) & reply(4) & reply(5) & reply(6) & reply(7) & reply(8))
            End If
        Catch ex As Exception
            ttStatus.Text = "Scale Error"
        End Try
        sPort.Close()
    End Sub

    Private Sub btnZero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZero.Click

        Dim reply() As Char

        sPort.Open()
        sPort.Write("Z" & Chr(13))
        Thread.Sleep(1000)
        Try
            reply = sPort.ReadTo(Chr(3)).ToCharArray
            If reply(1) & reply(2) & reply(3) = "S10" Then
                ttStatus.Text = "Scale in motion"
            ElseIf reply(1) & reply(2) & reply(3) = "S20" Then
                ttStatus.Text = "Scale at Zero"
            End If
        Catch ex As Exception
            ttStatus.Text = "Scale Error"
        End Try
        sPort.Close()
    End Sub

    Private Sub btnStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStatus.Click
        Dim reply() As Char

        sPort.Open()
        sPort.Write("S" & Chr(13))
        Thread.Sleep(1000)
        Try
            reply = sPort.ReadTo(Chr(3)).ToCharArray
            If reply(1) & reply(2) & reply(3) = "S10" Then
                ttStatus.Text = "Scale in motion"
            ElseIf reply(1) & reply(2) & reply(3) = "S20" Then
                ttStatus.Text = "Scale at Zero and Stable"
            ElseIf reply(1) & reply(2) & reply(3) = "S00" Then
                ttStatus.Text = "Scale Not at Zero and Stable"
            End If
        Catch ex As Exception
            ttStatus.Text = "Scale Error"
        End Try
        sPort.Close()
    End Sub
End Class
