' Stand-in for the simulator's SimConnect library (Microsoft.FlightSimulator.SimConnect.dll): the real
' one is a Windows DLL that talks to a running flight simulator, and neither can be had here. This one
' plays the simulator from a text file named by the environment variable SIMCONNECT_STANDIN, a
' simulation variable a line as NAME=value, and prints each client event that it is sent. It holds
' only what SIMRadio calls.
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices

Namespace Microsoft.FlightSimulator.SimConnect

    Public Enum SIMCONNECT_PERIOD
        NEVER
        ONCE
        VISUAL_FRAME
        SIM_FRAME
        SECOND
    End Enum

    Public Enum SIMCONNECT_DATATYPE
        FLOAT32
        STRING256
    End Enum

    Public Enum SIMCONNECT_DATA_REQUEST_FLAG
        [DEFAULT]
    End Enum

    Public Enum SIMCONNECT_EVENT_FLAG
        GROUPID_IS_PRIORITY
    End Enum

    Public Class SIMCONNECT_RECV
    End Class

    Public Class SIMCONNECT_RECV_OPEN
        Inherits SIMCONNECT_RECV
    End Class

    Public Class SIMCONNECT_RECV_EXCEPTION
        Inherits SIMCONNECT_RECV
    End Class

    Public Class SIMCONNECT_RECV_SIMOBJECT_DATA
        Inherits SIMCONNECT_RECV
        Public dwRequestID As UInteger
        Public dwData As Object()
    End Class

    Public Class SimConnect
        Implements IDisposable

        Public Event OnRecvOpen(sender As SimConnect, data As SIMCONNECT_RECV_OPEN)
        Public Event OnRecvQuit(sender As SimConnect, data As SIMCONNECT_RECV)
        Public Event OnRecvException(sender As SimConnect, data As SIMCONNECT_RECV_EXCEPTION)
        Public Event OnRecvSimobjectData(sender As SimConnect, data As SIMCONNECT_RECV_SIMOBJECT_DATA)

        Private ReadOnly simFile As String
        Private ReadOnly window As IntPtr
        Private ReadOnly messageId As Integer
        Private WithEvents messageTimer As New System.Windows.Forms.Timer With {.Interval = 100}
        Private opened, quit As Boolean
        Private ReadOnly eventNames As New Dictionary(Of [Enum], String)
        Private ReadOnly definitions As New Dictionary(Of [Enum], List(Of KeyValuePair(Of String, SIMCONNECT_DATATYPE)))
        Private ReadOnly structTypes As New Dictionary(Of [Enum], Type)
        Private ReadOnly requests As New Dictionary(Of [Enum], Request)
        Private ReadOnly reported As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>
        ''' Throws COMException, as the real one does with no simulator running, when the variable is
        ''' unset or its file is missing. Else the window gets the message UserEventWin32 about ten
        ''' times a second, on its own thread, as when data waits.
        ''' </summary>
        Public Sub New(szName As String, hWnd As IntPtr, UserEventWin32 As UInteger, hEventHandle As System.Threading.WaitHandle, ConfigIndex As UInteger)
            simFile = Environment.GetEnvironmentVariable("SIMCONNECT_STANDIN")
            If String.IsNullOrEmpty(simFile) OrElse Not File.Exists(simFile) Then
                Throw New COMException("No simulator is running")
            End If
            window = hWnd
            messageId = CInt(UserEventWin32)
            messageTimer.Start()
        End Sub

        ' Mono has no PostMessage: the message goes through the window's own WndProc to its DefWndProc.
        Private Sub messageTimer_Tick(sender As Object, e As EventArgs) Handles messageTimer.Tick
            Dim target = Control.FromHandle(window)
            If target Is Nothing Then Return
            GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).
                Invoke(target, New Object() {Message.Create(window, messageId, IntPtr.Zero, IntPtr.Zero)})
        End Sub

        ''' <summary>
        ''' Raises OnRecvOpen once first; OnRecvQuit once when the file is gone; else OnRecvException
        ''' once for each defined variable that the file does not name, and OnRecvSimobjectData for
        ''' each request that is due with a new structure that holds the file's values now.
        ''' </summary>
        Public Sub ReceiveMessage()
            If Not opened Then
                opened = True
                RaiseEvent OnRecvOpen(Me, New SIMCONNECT_RECV_OPEN)
                Return
            End If
            If Not File.Exists(simFile) Then
                If Not quit Then
                    quit = True
                    RaiseEvent OnRecvQuit(Me, New SIMCONNECT_RECV)
                End If
                Return
            End If
            Dim vars = ReadVariables()
            For Each datums In definitions.Values
                For Each datum In datums
                    If Not vars.ContainsKey(datum.Key) AndAlso reported.Add(datum.Key) Then
                        RaiseEvent OnRecvException(Me, New SIMCONNECT_RECV_EXCEPTION)
                    End If
                Next
            Next
            For Each request In requests.ToArray()
                If Not request.Value.Due() Then Continue For
                ' Held as ValueType, not Object, so that Visual Basic does not copy the box that the fields are set in.
                Dim data = CType(Activator.CreateInstance(structTypes(request.Value.DefineID)), ValueType)
                Dim fields = data.GetType().GetFields().OrderBy(Function(f) f.MetadataToken).ToArray()
                Dim datums = definitions(request.Value.DefineID)
                For i = 0 To datums.Count - 1
                    Dim value As String = Nothing
                    If Not vars.TryGetValue(datums(i).Key, value) Then Continue For
                    If datums(i).Value = SIMCONNECT_DATATYPE.STRING256 Then
                        fields(i).SetValue(data, value)
                    Else
                        fields(i).SetValue(data, Single.Parse(value, CultureInfo.InvariantCulture))
                    End If
                Next
                RaiseEvent OnRecvSimobjectData(Me, New SIMCONNECT_RECV_SIMOBJECT_DATA With {
                    .dwRequestID = Convert.ToUInt32(request.Key), .dwData = New Object() {data}})
            Next
        End Sub

        Private Function ReadVariables() As Dictionary(Of String, String)
            Dim vars As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each line In File.ReadAllLines(simFile)
                Dim at = line.IndexOf("="c)
                If at > 0 Then vars(line.Substring(0, at).Trim()) = line.Substring(at + 1).Trim()
            Next
            Return vars
        End Function

        Public Sub MapClientEventToSimEvent(EventID As [Enum], EventName As String)
            eventNames(EventID) = EventName
        End Sub

        Public Sub AddToDataDefinition(DefineID As [Enum], DatumName As String, UnitsName As String, DatumType As SIMCONNECT_DATATYPE, fEpsilon As Single, DatumID As UInteger)
            If Not definitions.ContainsKey(DefineID) Then
                definitions(DefineID) = New List(Of KeyValuePair(Of String, SIMCONNECT_DATATYPE))
            End If
            definitions(DefineID).Add(New KeyValuePair(Of String, SIMCONNECT_DATATYPE)(DatumName, DatumType))
        End Sub

        Public Sub RegisterDataDefineStruct(Of T)(dwID As [Enum])
            structTypes(dwID) = GetType(T)
        End Sub

        Public Sub RequestDataOnSimObject(RequestID As [Enum], DefineID As [Enum], ObjectID As UInteger, Period As SIMCONNECT_PERIOD, Flags As SIMCONNECT_DATA_REQUEST_FLAG, origin As UInteger, interval As UInteger, limit As UInteger)
            requests(RequestID) = New Request With {.DefineID = DefineID, .Period = Period, .Interval = interval}
        End Sub

        ' A data request. A period passes on each message for the frame periods and once a second for
        ' SECOND; after a send, Interval periods are left out. ONCE sends a single time, NEVER not at all.
        Private Class Request
            Public DefineID As [Enum]
            Public Period As SIMCONNECT_PERIOD
            Public Interval, Skipped As UInteger
            Public Sent As Boolean
            Public LastSecond As DateTime

            Public Function Due() As Boolean
                If Period = SIMCONNECT_PERIOD.NEVER OrElse (Period = SIMCONNECT_PERIOD.ONCE AndAlso Sent) Then Return False
                If Period = SIMCONNECT_PERIOD.SECOND Then
                    If DateTime.Now < LastSecond.AddSeconds(1) Then Return False
                    LastSecond = DateTime.Now
                End If
                If Sent AndAlso Skipped < Interval Then
                    Skipped += 1UI
                    Return False
                End If
                Sent = True
                Skipped = 0
                Return True
            End Function
        End Class

        ''' <summary>
        ''' Prints the simulator event mapped to EventID and the data in hexadecimal.
        ''' </summary>
        Public Sub TransmitClientEvent(ObjectID As UInteger, EventID As [Enum], dwData As UInteger, GroupID As [Enum], Flags As SIMCONNECT_EVENT_FLAG)
            Console.WriteLine(eventNames(EventID) & " " & Hex(dwData))
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            messageTimer.Dispose()
        End Sub
    End Class

End Namespace
