''' <summary>
''' A SerialPort whose DataReceived comes on every runtime. Where the framework raises the event
''' itself (Windows) it is handed on once, on the framework's thread. Mono never raises it, so
''' there Open starts a thread that raises it whenever bytes wait to be read, until the port closes.
''' </summary>
Public Class ReceivingSerialPort
    Inherits System.IO.Ports.SerialPort

    Public Shadows Event DataReceived As System.IO.Ports.SerialDataReceivedEventHandler

    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyBase.New(container)
        AddHandler MyBase.DataReceived, Sub(sender, e) RaiseEvent DataReceived(sender, e)
    End Sub

    Public Shadows Sub Open()
        MyBase.Open()
        If Type.GetType("Mono.Runtime") IsNot Nothing Then
            Dim watcher As New System.Threading.Thread(AddressOf Watch)
            watcher.IsBackground = True
            watcher.Start(BaseStream)
        End If
    End Sub

    Private Sub Watch(ByVal stream As Object)
        ' The event's arguments have no public constructor; Chars is what a received byte raises.
        Dim e As System.IO.Ports.SerialDataReceivedEventArgs = CType(Activator.CreateInstance(GetType(System.IO.Ports.SerialDataReceivedEventArgs), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Object() {System.IO.Ports.SerialData.Chars}, Nothing), System.IO.Ports.SerialDataReceivedEventArgs)
        Try
            ' A port closed, or closed and opened again, ends this thread.
            While IsOpen AndAlso BaseStream Is stream
                If BytesToRead > 0 Then
                    RaiseEvent DataReceived(Me, e)
                Else
                    System.Threading.Thread.Sleep(10)
                End If
            End While
        Catch
        End Try
    End Sub
End Class
