Imports System.Net.WebRequestMethods
Imports System.Net.Sockets
Imports System.Net
Imports System.IO
Public Class Form1
    Private server As TcpListener ' server of the app
    Private client As TcpClient ' client of the app
    Private networkStream As NetworkStream ' communication pipeline, used to exchange data between clients and the server
    Private reader As StreamReader ' reads from the network's stream
    Private writer As StreamWriter ' writes to the network's stream
    Delegate Sub SetTextBoxCallback(ByVal ControlName As String, ByVal Text As String)
    ''' <summary>
    ''' Must run on a worker thread, because AcceptTcpClient and ReadLine block until data arrives
    ''' and would freeze the form.
    ''' </summary>
    Sub toServerSide() ' places all the server logic, such as listening for connections, sending/receiving messages, disconnecting, etc, in a separate thread
        ' Start throws a SocketException if port 2055 is already in use.
        server = New TcpListener(IPAddress.Any, 2055) ' start listening for connections at port 2055 from anyone
        server.Start() ' start server - listen for connections

        SetControlPropertyThreadSafe(TextBox1, "Text", "Available") ' edit textBox1 (shows if server is online) from a different thread

        Dim count As Integer = 1 ' keeps the number of client connection attempts - used for testings
        ' Called once per run, so a second client is never accepted and count always stays 1.
        client = server.AcceptTcpClient() ' accepts only the 1st client that tries to connect and uses this variable to it (used only to connect 1 client)
        networkStream = client.GetStream() ' create the pipeline, this is gonna be used as the communication pipe (stream) between the client and the server
        Try
            reader = New StreamReader(networkStream) ' pass the network stream to the reader and writer - these objects are gonna be used for recieving-sending data
            writer = New StreamWriter(networkStream)
            writer.AutoFlush = True ' automatically sends buffer's data - dunno if needed
            Dim message As String = "" ' the message that's gonna be send

            message = reader.ReadLine() ' wait for the 1st message (this is the name of the client, since the client's 1st function is to send its name)
            SetControlPropertyThreadSafe(TextBox1, "Text", "Available, " + message + " just connected (" + count.ToString() + " time(s))") ' just informational

            While client.Connected
                message = reader.ReadLine() ' wait for the next message
                ' Connected stays True after the peer closes gracefully, and ReadLine keeps
                ' returning Nothing, so this check is what ends the loop; without it the loop
                ' would spin forever.
                If message Is Nothing Then Exit While ' the client closed the connection
                SetControlPropertyThreadSafe(TextBox1, "Text", "Last readed line is - " + message)
                End While
        Catch ex As IOException ' the client dropped the connection, so the session ends as when it closes
        End Try

        server.Stop() ' disconnect clients, stop server (No more communication between client and server)
        networkStream.Close() ' close streams
        reader.Close()
        writer.Close()
    End Sub
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim serverThread As New System.Threading.Thread(AddressOf toServerSide) ' AcceptTcpClient and ReadLine block, so the server runs off the UI thread
        serverThread.IsBackground = True ' closing the window ends the program even while the server waits
        serverThread.Start()
    End Sub
    Private Sub SetControlPropertyThreadSafe(ByVal control As Control, ByVal propertyName As String, ByVal propertyValue As String) ' sets control's property value in a different thread
        If control.InvokeRequired = True Then ' check if an invokation is needed, this is the case when the changes are made from a different thread
            Dim d As New Action(Of Control, String, String)(AddressOf SetControlPropertyThreadSafe)
            ' Invoke waits until the UI thread has applied the change before the worker continues.
            Me.Invoke(d, New Object() {control, propertyName, propertyValue}) ' invoke changes in the same thread (in the UI thread)
        Else
            Dim propertyInfo As System.Reflection.PropertyInfo = control.GetType().GetProperty(propertyName) ' get the property that is about to be changed
            ' propertyName must name a property of the control's type, and the string must be
            ' convertible to that property's type.
            propertyInfo.SetValue(control, Convert.ChangeType(propertyValue, propertyInfo.PropertyType), Nothing) ' change its value
        End If
    End Sub
End Class
