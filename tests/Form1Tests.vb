Imports System.Net
Imports System.Net.Sockets
Imports System.Windows.Forms
Imports Xunit

' Drives Form1 as a user does: a click on Button1, then a client on port 2055.
Public Class Form1Tests

    <Fact>
    Public Sub ShowsTheClientsNameThenEachLine()
        Using form As New Server.Form1()
            form.Show()
            Using client As TcpClient = Greet(form, "Alice")
                For Each line In {"first line", "second line"}
                    Send(client, line)
                    ' TextBox1 replaces the greeting with the last line received, so each loop
                    ' pass waits for the text naming the line just sent.
                    WaitFor(Function() form.Controls("TextBox1").Text = "Last readed line is - " & line, line)
                Next
            End Using
            ' Once the client is disposed, the form must let go of port 2055; PortIsFree succeeds
            ' only when nothing listens on it.
            WaitFor(AddressOf PortIsFree, "port 2055 freed")
        End Using
    End Sub

    <Fact>
    Public Sub ListensAgainAfterTheClientLeaves()
        Using form As New Server.Form1()
            form.Show()
            For Each name In {"Alice", "Bob"}
                Dim client As TcpClient = Greet(form, name)
                If name = "Alice" Then ' Alice drops the connection: her socket closes with a reset
                    client.LingerState = New LingerOption(True, 0)
                    client.Client.Close()
                End If
                client.Close()
                ' Bob is greeted only after this wait, so the form must free the port even after
                ' Alice's reset.
                WaitFor(AddressOf PortIsFree, "port 2055 freed after " & name)
            Next
        End Using
    End Sub

    ' Clicks Button1, waits for "Available", then connects and sends the client's name.
    Private Shared Function Greet(ByVal form As Form, ByVal name As String) As TcpClient
        Dim status As Control = form.Controls("TextBox1")
        ' Each greeting clicks Button1 again, so in the second test the server is restarted for
        ' Bob.
        DirectCast(form.Controls("Button1"), Button).PerformClick()
        WaitFor(Function() status.Text = "Available", "Available")
        Dim client As New TcpClient("127.0.0.1", 2055)
        Send(client, name)
        ' Bob also expects "(1 time(s))", so the count does not carry over from Alice's
        ' connection.
        WaitFor(Function() status.Text = "Available, " & name & " just connected (1 time(s))", name)
        Return client
    End Function

    Private Shared Sub Send(ByVal client As TcpClient, ByVal line As String)
        ' A trailing line feed ends each message, so "first line" goes out as 11 bytes.
        Dim bytes As Byte() = Text.Encoding.UTF8.GetBytes(line & vbLf)
        client.GetStream().Write(bytes, 0, bytes.Length)
    End Sub

    Private Shared Function PortIsFree() As Boolean
        Dim probe As New TcpListener(IPAddress.Any, 2055)
        Try
            probe.Start()
            Return True
        Catch ex As SocketException
            Return False
        Finally
            ' Stop runs in both outcomes, so a successful probe releases 2055 before the form
            ' listens again.
            probe.Stop()
        End Try
    End Function

    ' Pumps the form's messages, since the server thread updates TextBox1 through Invoke.
    Private Shared Sub WaitFor(ByVal condition As Func(Of Boolean), ByVal what As String)
        Dim deadline As Date = Date.Now.AddSeconds(10)
        While Not condition() AndAlso Date.Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        ' The condition is checked once more after the loop, so a condition met right at the
        ' deadline still passes.
        Assert.True(condition(), "timed out waiting for " & what)
    End Sub
End Class
