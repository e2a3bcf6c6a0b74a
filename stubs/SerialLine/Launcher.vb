' Part of the serial-line stand-in (see serial-line.sh). Mono's SerialPort never raises
' DataReceived, on which FormSerial and FormSerialSim rely. SerialLauncher.exe PROGRAM.exe [ARGS]
' runs the program unchanged in an AppDomain of its own (base folder = the program's) and, while
' bytes wait on an open SerialPort held in a field of an open form (or of a form held in such a
' field), raises the event through SerialPort's internal OnDataReceived.
Imports System.IO
Imports System.IO.Ports
Imports System.Reflection
Imports System.Threading

Module Launcher

    Public Function Main(ByVal args() As String) As Integer
        Dim exe As String = Path.GetFullPath(args(0))
        Dim setup As New AppDomainSetup With {.ApplicationBase = Path.GetDirectoryName(exe), .ConfigurationFile = exe & ".config"}
        Dim domain As AppDomain = AppDomain.CreateDomain(Path.GetFileNameWithoutExtension(exe), Nothing, setup)
        domain.CreateInstanceFromAndUnwrap(GetType(SerialPump).Assembly.Location, GetType(SerialPump).FullName)
        Return domain.ExecuteAssembly(exe, args.Skip(1).ToArray())
    End Function

End Module

''' <summary>
''' Raises SerialPort.DataReceived for the ports of the open forms of its AppDomain, from a
''' background thread as the framework does.
''' </summary>
Public Class SerialPump
    Inherits MarshalByRefObject

    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    ''' <summary>Created in the program's AppDomain: starts the pump there.</summary>
    Public Sub New()
        Start()
    End Sub

    Public Shared Sub Start()
        Dim t As New Thread(AddressOf Run) With {.IsBackground = True, .Name = "SerialPump"}
        t.Start()
    End Sub

    Private Shared Sub Run()
        Dim raise As MethodInfo = GetType(SerialPort).GetMethod("OnDataReceived", Flags, Nothing, {GetType(SerialDataReceivedEventArgs)}, Nothing)
        Dim e As Object = Activator.CreateInstance(GetType(SerialDataReceivedEventArgs), Flags, Nothing, New Object() {SerialData.Chars}, Nothing)
        Do
            Thread.Sleep(10)
            For Each port As SerialPort In OpenPorts()
                Try
                    If port.IsOpen AndAlso port.BytesToRead > 0 Then
                        raise.Invoke(port, {e})
                    End If
                Catch ex As Exception               ' closed meanwhile
                End Try
            Next
        Loop
    End Sub

    Private Shared Function OpenPorts() As List(Of SerialPort)
        Dim ports As New List(Of SerialPort)
        Try
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                Collect(f, ports, True)
            Next
        Catch ex As Exception                       ' the list of forms changed meanwhile
        End Try
        Return ports
    End Function

    Private Shared Sub Collect(ByVal o As Object, ByVal ports As List(Of SerialPort), ByVal deeper As Boolean)
        For Each fi As FieldInfo In o.GetType().GetFields(Flags)
            Dim v As Object = fi.GetValue(o)
            If TypeOf v Is SerialPort Then
                ports.Add(DirectCast(v, SerialPort))
            ElseIf deeper AndAlso TypeOf v Is Form Then
                Collect(v, ports, False)
            End If
        Next
    End Sub

End Class
