' Stand-in for the 34980A instrument driver (COM interop assembly Agilent.Agilent34980A.Interop)
' and for the mainframe behind it, neither of which can be had here. It holds only the members and
' enum values that IVIExample.vb uses, does no device or network I/O, and simulates the instrument
' from what the program sets: one instrument per process, whatever driver object talks to it.

Public Enum Agilent34980AResolutionEnum
    Agilent34980AResolutionEnum5_5Digit
    Agilent34980AResolutionEnum6_5Digit
End Enum

Public Enum Agilent34980AThermocoupleEnum
    Agilent34980AThermocoupleEnumJ
End Enum

Public Enum Agilent34980ATemperatureUnitsEnum
    Agilent34980ATemperatureUnitsEnumC
End Enum

Public Enum Agilent34980ARJunctionEnum
    Agilent34980ARJunctionEnumInternal
End Enum

Public Enum Agilent34980ATriggerSourceEnum
    Agilent34980ATriggerSourceEnumTimer
End Enum

Public Enum Agilent34980ATimeOffsetEnum
    Agilent34980ATimeOffsetEnumAbsolute
End Enum

''' <summary>The settings of one channel of the simulated instrument; a new one measures DC volts.</summary>
Friend Class Channel
    Public Number As Integer
    Public IsTemperature As Boolean
    Public Tcouple As Agilent34980AThermocoupleEnum
    Public Units As Agilent34980ATemperatureUnitsEnum
    Public Junction As Agilent34980ARJunctionEnum
    Public Resolution As Agilent34980AResolutionEnum
    Public Range As Double = 10
    Public NPLC As Double = 1
    Public Delay As Double

    ''' <summary>The simulated input: a room temperature in C (the only unit there is), or a voltage
    ''' inside the configured range.</summary>
    Public Function Measure() As String
        If IsTemperature Then Return Format(23 + Instrument.Noise.NextDouble() - 0.5) & " C"
        Return Format(Range * (2 * Instrument.Noise.NextDouble() - 1)) & " VDC"
    End Function

    Private Shared Function Format(ByVal Value As Double) As String
        Return Value.ToString("+0.00000000E+00;-0.00000000E+00", CultureInfo.InvariantCulture)
    End Function
End Class

''' <summary>The simulated mainframe: its channels and the settings that a reset puts back.</summary>
Friend Module Instrument
    Friend ReadOnly Noise As New Random()
    Friend ReadOnly Channels As New Dictionary(Of Integer, Channel)
    Friend Scan As New Agilent34980AScan
    Friend Trigger As New Agilent34980ATrigger
    Friend Measurement As New Agilent34980AMeasurement

    Friend Sub Reset()
        Measurement = New Agilent34980AMeasurement
        Scan = New Agilent34980AScan
        Trigger = New Agilent34980ATrigger
        Channels.Clear()
    End Sub

    ''' <summary>The channels of a list such as "1001" or "1001:1020", in order.</summary>
    Friend Function ChannelList(ByVal List As String) As List(Of Channel)
        Dim Ends() As String = List.Split(":"c)
        Dim Result As New List(Of Channel)
        For Number As Integer = Integer.Parse(Ends(0)) To Integer.Parse(Ends(Ends.Length - 1))
            If Not Channels.ContainsKey(Number) Then Channels(Number) = New Channel With {.Number = Number}
            Result.Add(Channels(Number))
        Next
        Return Result
    End Function
End Module

Public Class Agilent34980A
    ' GPIB board::0-30::INSTR, USB0::2391::1287::serial::0::INSTR or TCPIP0::IPv4 address::inst0::INSTR
    Private Shared ReadOnly Resources As New Regex("^(GPIB\d*::([12]?\d|30)|USB0::2391::1287::[^:]+::0|" &
        "TCPIP0::((25[0-5]|2[0-4]\d|1?\d?\d)\.){3}(25[0-5]|2[0-4]\d|1?\d?\d)::inst0)::INSTR$", RegexOptions.IgnoreCase)

    Public ReadOnly Property System As New Agilent34980ASystem
    Public ReadOnly Property Identity As New Agilent34980AIdentity
    Public ReadOnly Property Utility As New Agilent34980AUtility
    Public ReadOnly Property Temperature As New Agilent34980ATemperature
    Public ReadOnly Property Voltage As New Agilent34980AVoltage
    Public ReadOnly Property Route As New Agilent34980ARoute

    Public ReadOnly Property Scan As Agilent34980AScan
        Get
            Return Instrument.Scan
        End Get
    End Property

    Public ReadOnly Property Trigger As Agilent34980ATrigger
        Get
            Return Instrument.Trigger
        End Get
    End Property

    Public ReadOnly Property Measurement As Agilent34980AMeasurement
        Get
            Return Instrument.Measurement
        End Get
    End Property

    ''' <summary>Opens the instrument at ResourceName, or throws as the driver does when it can't.</summary>
    Public Sub Initialize(ByVal ResourceName As String, ByVal IdQuery As Boolean, ByVal Reset As Boolean, ByVal OptionString As String)
        If Not Resources.IsMatch(ResourceName) Then Throw New COMException("No instrument could be opened at " & ResourceName)
        If Reset Then Instrument.Reset()
    End Sub

    ''' <summary>Ends the session; the stand-in holds no I/O session to end.</summary>
    Public Sub Close()
    End Sub
End Class

Public Class Agilent34980ASystem
    ''' <summary>The model in the slot: AGILENT34980A_SLOT(slot) where set, else a 34921A.</summary>
    Public Function CardType(ByVal Slot As Integer) As String
        Return If(Environment.GetEnvironmentVariable("AGILENT34980A_SLOT" & Slot), "34921A")
    End Function

    ''' <summary>The instrument's clock is this machine's.</summary>
    Public Sub GetSystemDate(ByRef Year As Integer, ByRef Month As Integer, ByRef Day As Integer)
        Dim Now As Date = Date.Now
        Year = Now.Year : Month = Now.Month : Day = Now.Day
    End Sub

    Public Sub GetSystemTime(ByRef Hour As Integer, ByRef Minute As Integer, ByRef Second As Double)
        Dim Now As Date = Date.Now
        Hour = Now.Hour : Minute = Now.Minute : Second = Now.Second + Now.Millisecond / 1000
    End Sub
End Class

Public Class Agilent34980AIdentity
    Public ReadOnly Property Description As String = "34980A driver stand-in, simulated instrument"
End Class

Public Class Agilent34980AUtility
    Public Sub Reset()
        Instrument.Reset()
    End Sub
End Class

''' <summary>What the temperature and DC volt functions share.</summary>
Public Class Agilent34980AFunction
    Public Property NPLC(ByVal ChannelList As String) As Double
        Get
            Return Instrument.ChannelList(ChannelList)(0).NPLC
        End Get
        Set(ByVal Value As Double)
            Instrument.ChannelList(ChannelList).ForEach(Sub(Chan) Chan.NPLC = Value)
        End Set
    End Property
End Class

Public Class Agilent34980ATemperature
    Inherits Agilent34980AFunction
    Public ReadOnly Property Thermocouple As New Agilent34980AThermocouple

    Public Property ReadingUnits(ByVal ChannelList As String) As Agilent34980ATemperatureUnitsEnum
        Get
            Return Instrument.ChannelList(ChannelList)(0).Units
        End Get
        Set(ByVal Value As Agilent34980ATemperatureUnitsEnum)
            Instrument.ChannelList(ChannelList).ForEach(Sub(Chan) Chan.Units = Value)
        End Set
    End Property
End Class

Public Class Agilent34980AThermocouple
    Public Sub Configure(ByVal ChannelList As String, ByVal Tcouple As Agilent34980AThermocoupleEnum, ByVal Integration As Agilent34980AResolutionEnum)
        For Each Chan As Channel In Instrument.ChannelList(ChannelList)
            Chan.IsTemperature = True : Chan.Tcouple = Tcouple : Chan.Resolution = Integration
        Next
    End Sub

    Public Property ReferenceJunctionType(ByVal ChannelList As String) As Agilent34980ARJunctionEnum
        Get
            Return Instrument.ChannelList(ChannelList)(0).Junction
        End Get
        Set(ByVal Value As Agilent34980ARJunctionEnum)
            Instrument.ChannelList(ChannelList).ForEach(Sub(Chan) Chan.Junction = Value)
        End Set
    End Property
End Class

Public Class Agilent34980AVoltage
    Public ReadOnly Property DCVoltage As New Agilent34980ADCVoltage
End Class

Public Class Agilent34980ADCVoltage
    Inherits Agilent34980AFunction
    Public Sub Configure(ByVal ChannelList As String, ByVal Range As Double, ByVal Resolution As Agilent34980AResolutionEnum)
        For Each Chan As Channel In Instrument.ChannelList(ChannelList)
            Chan.IsTemperature = False : Chan.Range = Range : Chan.Resolution = Resolution
        Next
    End Sub
End Class

Public Class Agilent34980ARoute
    Public Property Delay(ByVal ChannelList As String) As Double
        Get
            Return Instrument.ChannelList(ChannelList)(0).Delay
        End Get
        Set(ByVal Value As Double)
            Instrument.ChannelList(ChannelList).ForEach(Sub(Chan) Chan.Delay = Value)
        End Set
    End Property
End Class

Public Class Agilent34980AScan
    Public Property ScanList As String

    Public ReadOnly Property ScanSize As Integer
        Get
            Return Instrument.ChannelList(ScanList).Count
        End Get
    End Property
End Class

Public Class Agilent34980ATrigger
    Public Property Count As Integer = 1
    Public Property Source As Agilent34980ATriggerSourceEnum
    Public Property Timer As Double = 1
End Class

Public Class Agilent34980ADataFormat
    Public Property TimeType As Agilent34980ATimeOffsetEnum
    Public Property TimeEnable As Boolean
    Public Property ChannelEnable As Boolean
    Public Property UnitEnable As Boolean
End Class

Public Class Agilent34980AMeasurement
    Private Started As Date
    ' Every reading of the scan: when it is taken, in seconds after Started, and its text.
    Private ReadOnly Scanned As New List(Of (Due As Double, Text As String))

    Public ReadOnly Property DataFormat As New Agilent34980ADataFormat

    ''' <summary>Sweeps the scan list Trigger.Count times, one sweep each Trigger.Timer seconds (or
    ''' once the sweep before has ended), each channel taking its Route.Delay.</summary>
    Public Sub Initiate()
        Dim Due As Double
        Started = Date.Now
        Scanned.Clear()
        For Sweep As Integer = 0 To Instrument.Trigger.Count - 1
            Due = Math.Max(Due, Sweep * Instrument.Trigger.Timer)
            For Each Chan As Channel In Instrument.ChannelList(Instrument.Scan.ScanList)
                Due += Chan.Delay
                Dim Text As String = Chan.Measure()
                If Not DataFormat.UnitEnable Then Text = Text.Split(" "c)(0)
                ' Absolute time: the time of day the reading is taken.
                If DataFormat.TimeEnable Then Text &= "," & Started.AddSeconds(Due).ToString("HH:mm:ss.fff", CultureInfo.InvariantCulture)
                If DataFormat.ChannelEnable Then Text &= "," & Chan.Number
                Scanned.Add((Due, Text))
            Next
        Next
    End Sub

    ''' <summary>Stops a running scan: the readings not yet taken never are.</summary>
    Public Sub Abort()
        Dim Taken As Integer = ReadingCount
        Scanned.RemoveRange(Taken, Scanned.Count - Taken)
    End Sub

    Public ReadOnly Property ReadingCount As Integer
        Get
            Dim Elapsed As Double = (Date.Now - Started).TotalSeconds
            Return Scanned.Where(Function(Reading) Reading.Due <= Elapsed).Count()
        End Get
    End Property

    Public Function Fetch() As String()
        Return Scanned.GetRange(0, ReadingCount).ConvertAll(Function(Reading) Reading.Text).ToArray()
    End Function
End Class
