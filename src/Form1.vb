Imports Microsoft.FlightSimulator.SimConnect
Imports System.Runtime.InteropServices
Imports System.IO.Ports
Imports System.Threading
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents DomainBrightness As System.Windows.Forms.DomainUpDown
    Friend WithEvents cmbCOM1st As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCOM2nd As System.Windows.Forms.ComboBox
    Friend WithEvents ConnectCOMTimer As System.Windows.Forms.Timer
    Friend WithEvents lblCN1 As System.Windows.Forms.Label
    Friend WithEvents lblCN2 As System.Windows.Forms.Label
    ''' <summary>
    ''' This port follows the same threading rule as SerialPortRU1.
    ''' </summary>
    Friend WithEvents SerialPortRU2 As System.IO.Ports.SerialPort
    Friend WithEvents TextRU2Return As System.Windows.Forms.TextBox
    Friend WithEvents chkElecMaster As System.Windows.Forms.CheckBox
    Friend WithEvents chkAvionicsMaster As System.Windows.Forms.CheckBox
    Friend WithEvents chkAvionicsCkt As System.Windows.Forms.CheckBox
    Friend WithEvents cmbRU1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRU2 As System.Windows.Forms.ComboBox
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents TextPPTesting As System.Windows.Forms.TextBox

    ' SimConnect object
    Private fsx_simconnect As SimConnect

    ' User-defined win32 event

    ' Define time functions.
    Private gStartMillis As Long

    ' Receiving serial port data
    Private iscom1 As String
    ''' <summary>
    ''' Frequencies are held as text, so equality is textual. For example, "118.000" and "118.0"
    ''' compare as different values.
    ''' </summary>
    Private com1a As String
    Private com1s As String
    Private com2a As String
    Private com2s As String
    Private isnav1 As String
    Private nav1a As String
    Private nav1s As String
    Private nav2a As String
    Private nav2s As String
    ''' <summary>
    ''' Unlike the other readings, the DME values are Public and can be read or changed from outside
    ''' the form.
    ''' </summary>
    Public navdme1dist As String
    Public navdme1speed As String
    Public navdme2dist As String
    Public navdme2speed As String
    Private xponder As String
    Private AvionicsMaster As String
    Private ElectricalMaster As String
    Private AlternatorMaster As String
    Private CircuitAvionicsOn As String
    Private ppCOMMGuageFail As String
    Private ppElectricalGuageFail As String
    Private ppAvionicsGuageFail As String
    Private ppNAVGuageFail As String

    ' Receiving GPS serial port data
    Private gsXGPSData As String
    Private gsXATTData As String
    Private gsXTRAFFICData As String
    Dim titleout As String
    Dim gsSer1Indata As String
    Dim gsSer2Indata As String

    ' Trying to work through Robust serial connection
    Private gbRU1IsReady As Boolean
    Private gbRU2IsReady As Boolean
    ''' <summary>
    ''' The wait counters start at 0.
    ''' </summary>
    Private giRU1WaitforReady As Integer
    Private giRU2WaitforReady As Integer
    Private gbCOM1Error As Boolean
    Private gbCOM2Error As Boolean

    ''' <summary>
    ''' The map fields start at 0 until something assigns them.
    ''' </summary>
    Private giRU1map As Integer
    Private giRU2map As Integer
    Private giCN1map As Integer
    Private giCN2map As Integer

    ''' <summary>
    ''' Integer fields start at 0. The count goes up only through explicit assignment.
    ''' </summary>
    Private giConnectCOMTimer_count As Integer

    Private s1Previous As Struct1

    'FSX Update Types.  PER_SECOND uses a Timer in SIM Rate prioritized by SimConnect.
    'More static data that changes rarely can be used as Period "SECOND" and SIMPeriodDivider can be something like 10 
    'to only update once every 10 seconds

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed members are touched only when disposing is True. On the finalizer path
            ' (False) they may already have been collected. The container is Nothing when the
            ' designer added no component that needs it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Dispose runs in Finally so that the form's own window and handles are
            ' released even if disposing the component container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
