' Opens or closes the program's SimConnect session from one toggle method, chosen by whether
' fsx_simconnect is already set. Connecting wires open, quit and exception handlers, maps client
' event IDs to simulator event names, builds and registers two data definitions and asks for
' periodic data on both. It then enables the timers and relabels the button. Disconnecting sends
' "@P0" on serial channels 1 and 2, stops the refresh timer, disposes the session and resets the
' display.
Imports System.Runtime.InteropServices
Imports Microsoft.FlightSimulator.SimConnect

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts as a toggle: the same call connects when no session exists and disconnects when one
    ''' does, so btnSCConnect's caption is switched to "Disconnect" only after a successful connect.
    ''' </summary>
    Private Sub ConnectSimConnect()
        ' fsx_simconnect being Nothing is the only state that marks the form as disconnected,
        ' which is why the disconnect path sets it back to Nothing.
        If (fsx_simconnect Is Nothing) Then
            Try
                ' SimConnect signals pending messages by posting WM_USER_SIMCONNECT to this form's
                ' window handle. If no simulator is reachable, this constructor throws the
                ' COMException handled below.
                fsx_simconnect = New Microsoft.FlightSimulator.SimConnect.SimConnect("SIMRadio", Me.Handle, WM_USER_SIMCONNECT, Nothing, 0)

                ' Listen to connect and quit msgs
                AddHandler fsx_simconnect.OnRecvOpen, AddressOf simconnect_OnRecvOpen
                ' The quit handler lets the sim end the session from its side, separately from the
                ' button toggle.
                AddHandler fsx_simconnect.OnRecvQuit, AddressOf simconnect_OnRecvQuit

                ' Errors from the requests below, such as an unknown event name, reach this
                ' handler asynchronously rather than as exceptions at the call site.
                AddHandler fsx_simconnect.OnRecvException, AddressOf simconnect_OnRecvException

                ' Listen for events
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_COM1_RADIO_SWAP, "COM_STBY_RADIO_SWAP")
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_COM2_RADIO_SWAP, "COM2_RADIO_SWAP")
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_NAV1_RADIO_SWAP, "NAV1_RADIO_SWAP")
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_NAV2_RADIO_SWAP, "NAV2_RADIO_SWAP")

                ' The COM1 simulator event names carry no digit ("COM_STBY_RADIO_SET",
                ' "COM_RADIO_WHOLE_INC"), while COM2 and both NAV radios use numbered names.
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_COM1_STBY_RADIO_SET, "COM_STBY_RADIO_SET")
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_COM2_STBY_RADIO_SET, "COM2_STBY_RADIO_SET")
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_NAV1_STBY_RADIO_SET, "NAV1_STBY_SET")
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_NAV2_STBY_RADIO_SET, "NAV2_STBY_SET")


                ' Each radio gets four step events: the whole-MHz part and the fractional part,
                ' each up and down.
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_COM1_RADIO_WHOLE_DEC, "COM_RADIO_WHOLE_DEC")
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_COM1_RADIO_WHOLE_INC, "COM_RADIO_WHOLE_INC")
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_COM1_RADIO_FRACT_DEC, "COM_RADIO_FRACT_DEC")
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_COM1_RADIO_FRACT_INC, "COM_RADIO_FRACT_INC")

                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_COM2_RADIO_WHOLE_DEC, "COM2_RADIO_WHOLE_DEC")
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_COM2_RADIO_WHOLE_INC, "COM2_RADIO_WHOLE_INC")
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_COM2_RADIO_FRACT_DEC, "COM2_RADIO_FRACT_DEC")
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_COM2_RADIO_FRACT_INC, "COM2_RADIO_FRACT_INC")

                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_NAV1_RADIO_WHOLE_DEC, "NAV1_RADIO_WHOLE_DEC")
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_NAV1_RADIO_WHOLE_INC, "NAV1_RADIO_WHOLE_INC")
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_NAV1_RADIO_FRACT_DEC, "NAV1_RADIO_FRACT_DEC")
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_NAV1_RADIO_FRACT_INC, "NAV1_RADIO_FRACT_INC")

                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_NAV2_RADIO_WHOLE_DEC, "NAV2_RADIO_WHOLE_DEC")
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_NAV2_RADIO_WHOLE_INC, "NAV2_RADIO_WHOLE_INC")
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_NAV2_RADIO_FRACT_DEC, "NAV2_RADIO_FRACT_DEC")
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_NAV2_RADIO_FRACT_INC, "NAV2_RADIO_FRACT_INC")


                ' XPNDR_SET sets the whole code at once, while the eight INC/DEC events step a
                ' single digit place: thousands, hundreds, tens or ones.
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_XPNDR_SET, "XPNDR_SET")
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_XPNDR_1000_INC, "XPNDR_1000_INC")
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_XPNDR_100_INC, "XPNDR_100_INC")
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_XPNDR_10_INC, "XPNDR_10_INC")
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_XPNDR_1_INC, "XPNDR_1_INC")
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_XPNDR_1000_DEC, "XPNDR_1000_DEC")
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_XPNDR_100_DEC, "XPNDR_100_DEC")
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_XPNDR_10_DEC, "XPNDR_10_DEC")
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_XPNDR_1_DEC, "XPNDR_1_DEC")

                ' Pause, panel and VOR ident toggles are mapped here too, so the same client event
                ' mechanism drives them.
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_PAUSE_SET, "PAUSE_SET")
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_PAUSE_TOGGLE, "PAUSE_TOGGLE")
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_PANEL_3, "PANEL_3")
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_RADIO_VOR1_IDENT_TOGGLE, "RADIO_VOR1_IDENT_TOGGLE")
                fsx_simconnect.MapClientEventToSimEvent(EVENT_ID.KEY_RADIO_VOR2_IDENT_TOGGLE, "RADIO_VOR2_IDENT_TOGGLE")

                Resets1Previous()

                ' The simulator fills the registered structure in the order these variables are
                ' added, so Struct1's fields must follow datum IDs 0 to 24 exactly. Reordering or
                ' inserting a line shifts every later value into the wrong field. Bool units
                ' requested as FLOAT32 arrive as 0.0 or 1.0.
                fsx_simconnect.AddToDataDefinition(DEFINITIONS.Struct1, "COM AVAILABLE", "Bool", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, 0)
                fsx_simconnect.AddToDataDefinition(DEFINITIONS.Struct1, "COM ACTIVE FREQUENCY:1", "MHz", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, 1)
                fsx_simconnect.AddToDataDefinition(DEFINITIONS.Struct1, "COM STANDBY FREQUENCY:1", "MHz", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, 2)

                fsx_simconnect.AddToDataDefinition(DEFINITIONS.Struct1, "COM ACTIVE FREQUENCY:2", "MHz", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, 3)
                fsx_simconnect.AddToDataDefinition(DEFINITIONS.Struct1, "COM STANDBY FREQUENCY:2", "MHz", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, 4)

                fsx_simconnect.AddToDataDefinition(DEFINITIONS.Struct1, "NAV AVAILABLE:1", "Bool", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, 5)
                fsx_simconnect.AddToDataDefinition(DEFINITIONS.Struct1, "NAV AVAILABLE:2", "Bool", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, 6)

                fsx_simconnect.AddToDataDefinition(DEFINITIONS.Struct1, "NAV ACTIVE FREQUENCY:1", "MHz", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, 7)
                fsx_simconnect.AddToDataDefinition(DEFINITIONS.Struct1, "NAV STANDBY FREQUENCY:1", "MHz", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, 8)

                fsx_simconnect.AddToDataDefinition(DEFINITIONS.Struct1, "NAV ACTIVE FREQUENCY:2", "MHz", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, 9)
                fsx_simconnect.AddToDataDefinition(DEFINITIONS.Struct1, "NAV STANDBY FREQUENCY:2", "MHz", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, 10)

                fsx_simconnect.AddToDataDefinition(DEFINITIONS.Struct1, "NAV DME:1", "Nautical miles", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, 11)
                fsx_simconnect.AddToDataDefinition(DEFINITIONS.Struct1, "NAV DMESPEED:1", "Knots", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, 12)

                fsx_simconnect.AddToDataDefinition(DEFINITIONS.Struct1, "NAV DME:2", "Nautical miles", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, 13)
                fsx_simconnect.AddToDataDefinition(DEFINITIONS.Struct1, "NAV DMESPEED:2", "Knots", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, 14)


                ' The transponder code is requested as an Enum in a FLOAT32, so it arrives as a
                ' float, not an integer.
                fsx_simconnect.AddToDataDefinition(DEFINITIONS.Struct1, "TRANSPONDER CODE:1", "Enum", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, 15)
                fsx_simconnect.AddToDataDefinition(DEFINITIONS.Struct1, "AVIONICS MASTER SWITCH", "Bool", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, 16)
                fsx_simconnect.AddToDataDefinition(DEFINITIONS.Struct1, "ELECTRICAL MASTER BATTERY", "Bool", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, 17)
                fsx_simconnect.AddToDataDefinition(DEFINITIONS.Struct1, "GENERAL ENG MASTER ALTERNATOR:1", "Bool", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, 18)

                fsx_simconnect.AddToDataDefinition(DEFINITIONS.Struct1, "CIRCUIT AVIONICS ON", "Bool", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, 19)
                ' The four PARTIAL PANEL values are Enum states, also delivered as floats.
                fsx_simconnect.AddToDataDefinition(DEFINITIONS.Struct1, "PARTIAL PANEL COMM", "Enum", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, 20)
                fsx_simconnect.AddToDataDefinition(DEFINITIONS.Struct1, "PARTIAL PANEL ELECTRICAL", "Enum", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, 21)
                fsx_simconnect.AddToDataDefinition(DEFINITIONS.Struct1, "PARTIAL PANEL AVIONICS", "Enum", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, 22)
                fsx_simconnect.AddToDataDefinition(DEFINITIONS.Struct1, "PARTIAL PANEL NAV", "Enum", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, 23)

                ' End Sim variables
                fsx_simconnect.AddToDataDefinition(DEFINITIONS.Struct1, "Title", "", SIMCONNECT_DATATYPE.STRING256, 0.0F, 24)

                ' Registration must come after the last AddToDataDefinition for this definition.
                ' Because "Title" is a STRING256 datum with empty units, Struct1 needs a matching
                ' 256-character fixed string as its last field.
                fsx_simconnect.RegisterDataDefineStruct(Of Struct1)(DEFINITIONS.Struct1)

                ' Define the data structure which comes from the simulator, for the GPS
                fsx_simconnect.AddToDataDefinition(DEFINITIONS.GPSStruct, "Plane Longitude", "degrees", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, 0)
                ' GPSStruct is a separate definition with its own datum IDs from 0 to 7. Its
                ' angles are in radians and its ground speed is in meters per second, so consumers
                ' must convert them for degree or knot displays.
                fsx_simconnect.AddToDataDefinition(DEFINITIONS.GPSStruct, "Plane Latitude", "degrees", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, 1)
                fsx_simconnect.AddToDataDefinition(DEFINITIONS.GPSStruct, "Plane Altitude", "feet", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, 2)
                fsx_simconnect.AddToDataDefinition(DEFINITIONS.GPSStruct, "GPS Ground True Track", "Radians", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, 3)
                fsx_simconnect.AddToDataDefinition(DEFINITIONS.GPSStruct, "GPS Ground Speed", "Meters per second", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, 4)
                fsx_simconnect.AddToDataDefinition(DEFINITIONS.GPSStruct, "Plane Heading Degrees True", "Radians", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, 5)
                fsx_simconnect.AddToDataDefinition(DEFINITIONS.GPSStruct, "Plane Pitch Degrees", "Radians", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, 6)
                fsx_simconnect.AddToDataDefinition(DEFINITIONS.GPSStruct, "Plane Bank Degrees", "Radians", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, 7)

                ' GPSStruct's field order must match datum IDs 0 to 7, just as Struct1's matches
                ' its list.
                fsx_simconnect.RegisterDataDefineStruct(Of GPSStruct)(DEFINITIONS.GPSStruct)


                ' receive data
                AddHandler fsx_simconnect.OnRecvSimobjectData, AddressOf simconnect_OnRecvSimobjectData

                ' Object ID 0 is the user aircraft. Struct1's rate comes from SIMPeriodType and
                ' SIMPeriodDivider, and the DEFAULT flag sends data every period even when nothing
                ' has changed. Both requests share simconnect_OnRecvSimobjectData, which must tell
                ' them apart by request ID.
                fsx_simconnect.RequestDataOnSimObject(DATA_REQUESTS.REQUEST_1, DEFINITIONS.Struct1, 0, SIMPeriodType, SIMCONNECT_DATA_REQUEST_FLAG.DEFAULT, 0, SIMPeriodDivider, 0)
                ' GPS data is tied to visual frames, with interval 10 so it is not sent on every
                ' frame.
                fsx_simconnect.RequestDataOnSimObject(DATA_REQUESTS.REQUEST_GPS, DEFINITIONS.GPSStruct, 0, SIMCONNECT_PERIOD.VISUAL_FRAME, SIMCONNECT_DATA_REQUEST_FLAG.DEFAULT, 0, 10, 0)

                ' The timers start only after every request has been issued without a
                ' COMException.
                GPSTimer.Enabled = True
                RefreshTimer.Enabled = True
                btnSCConnect.Text = "Disconnect"

            Catch ex As COMException
                ' Only COMException is caught, so any other exception type escapes this method.
                InitDisplayStuff()
                TextSCStatus.Text = "SIMCONNECT not found"
            End Try

        Else
            ' "@P0" is written to serial channels 1 and 2 while the session still exists, before
            ' the refresh timer stops.
            mySerialWriteLine(1, "@P0")
            mySerialWriteLine(2, "@P0")
            RefreshTimer.Enabled = False
            ' Dispose closes the simulator session, and setting the field to Nothing afterwards
            ' makes the next call take the connect path.
            fsx_simconnect.Dispose()
            fsx_simconnect = Nothing

            ' Both the failed-connect path and the disconnect path reset the display.
            InitDisplayStuff()
        End If

    End Sub

End Class
