Imports System.String
Imports Agilent.Agilent34980A.Interop
Imports Microsoft.VisualBasic.Compatibility

Public Class IVIExample

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Dim DataLogger As New Agilent34980A      'IVI instance variable
    Dim ReturnedData As String
    Dim NumRdgs As Long
    Dim TotTime As Double
    Dim TrigCount As Integer
    Dim NumChan As Long
    Private Sub IVIExample_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        List1.Items.Add("Enter/select instrument address, if needed;")
        List1.Items.Add("then click on ""Get Readings"" to trigger instrument.")
        List1.Items.Add("Measurements will take some time.")
    End Sub

    ''' <summary>
    ''' Connects, checks the slot 1 module, configures and runs the scan; any failure shows a
    ''' message and ends the process.
    ''' </summary>
    Private Sub RunProgram()
        Dim ModuleRes As String         'Card type returned from slot 1
        Dim IOID As String              'String Variable to select I/O Type
        Try 'pass error on to handler
            Dim OptStr As String
            Dim DriverSetup As String
            OptStr = "QueryInstrStatus=false, Simulate=false"
            DriverSetup = "DriverSetup= Model=34980A"
            ' A new driver object is made on every run, replacing the one held in the field.
            DataLogger = New Agilent34980A
            ' GPIBType starts checked and the three buttons share one group, so one branch always
            ' sets IOID. Only the GPIB and USB text is upper-cased.
            If GPIBType.Checked Then IOID = gpibaddr.Text.ToUpper() & "::INSTR"
            If USBType.Checked Then IOID = "USB0::2391::1287::" & usbaddr.Text.ToUpper() & "::0::INSTR"
            If LANType.Checked Then IOID = "TCPIP0::" & lanaddr.Text & "::inst0::INSTR"
            DataLogger.Initialize(IOID, True, True, OptStr & "," & DriverSetup)
            ModuleRes = DataLogger.System.CardType(1)
            ' Either module type in slot 1 is accepted; anything else closes the session and ends
            ' the whole process.
            If InStr(ModuleRes, "34921A") = 0 Then
                If InStr(ModuleRes, "34925A") = 0 Then
                    MsgBox("Incorrect Module Installed in slot 1!")
                    DataLogger.Close()
                    End
                End If
            End If
            List1.Items.Add(DataLogger.Identity.Description)
            Setup() 'Setup for measurement function
            Readings() 'Take measurements and display conversion
            DataLogger.Close()
            EndProg.Focus()
        Catch excep As Exception
            MsgBox(excep.ToString)
            End
        End Try
    End Sub

    ''' <summary>
    ''' Sets 1001:1020 as J thermocouples in Celsius and 1021:1040 as 10 V DC, then derives NumRdgs
    ''' and TotTime from the read-back settings.
    ''' </summary>
    Private Sub Setup()        'Performs general instrument setup
        Dim CfgPointsDesired As Integer = 100       'Config Points for Volt
        Dim CfgTimePeriod(1) As Double              'Array of Interval delays
        Dim CfgDwell As Double                      'Configured scan time
        Dim CfgSize As Integer                      'Size of configured scan
        Try
            ' Stops any scan still running before the reset, so the settings below start from the
            ' instrument's defaults.
            DataLogger.Measurement.Abort()
            DataLogger.Utility.Reset()
            'Set up thermocouple measurements
            With DataLogger
                .Temperature.Thermocouple.Configure("1001:1020", Integration:=Agilent34980AResolutionEnum.Agilent34980AResolutionEnum6_5Digit, Tcouple:=Agilent34980AThermocoupleEnum.Agilent34980AThermocoupleEnumJ)
                'Set up reading units for Celsius
                .Temperature.ReadingUnits("1001:1020") = Agilent34980ATemperatureUnitsEnum.Agilent34980ATemperatureUnitsEnumC
                'set up reference junction
                .Temperature.Thermocouple.ReferenceJunctionType("1001:1020") = Agilent34980ARJunctionEnum.Agilent34980ARJunctionEnumInternal
                .Temperature.NPLC("1001:1020") = 1                'config nplc 
                'Configure some voltages
                .Voltage.DCVoltage.Configure("1021:1040", 10, Agilent34980AResolutionEnum.Agilent34980AResolutionEnum5_5Digit)
                .Voltage.DCVoltage.NPLC("1021:1040") = 1            'config nplc 
                'NowSet up channel list/scan list and set trigger parameters, to use internal timer as trigger source
                'scan list only includes home channel of scan list
                .Scan.ScanList = "1001:1040"                               'set up scan list
                .Route.Delay("1001:1040") = 0.1            'Set delay for 1 cycle = scan list home channel delay
                .Trigger.Count = 2         'trigger count = scan size * trig count
                .Trigger.Source = Agilent34980ATriggerSourceEnum.Agilent34980ATriggerSourceEnumTimer  'trigger from internal timer
                .Trigger.Timer = 10                     'set timer interval, sec
                .Measurement.DataFormat.TimeType = Agilent34980ATimeOffsetEnum.Agilent34980ATimeOffsetEnumAbsolute   'set time stamp type
                .Measurement.DataFormat.TimeEnable = True
                .Measurement.DataFormat.ChannelEnable = True
                .Measurement.DataFormat.UnitEnable = True
                'Read back setup for useful info
                CfgSize = .Scan.ScanSize                   'Scan size in channels
                NumChan = CfgSize / 2                       'pairs of channels
                TrigCount = .Trigger.Count
                ' Channel 1001 stands for the whole list, since the delay above was set the same
                ' on 1001:1040.
                CfgTimePeriod(0) = .Route.Delay("1001")
                CfgDwell = .Trigger.Timer
                ' Example: 40 channels scanned twice give 80 readings, the count the polling loop
                ' waits for.
                NumRdgs = CfgSize * TrigCount        'this many readings should be taken
                ' The last pass adds no timer wait. Example: a 10 s timer, 2 triggers and 40
                ' channels at 0.1 s delay give 10*2 - 10 + 40*0.1 + 2 = 16 s.
                TotTime = (CfgDwell * TrigCount) - CfgDwell + (CfgSize * CfgTimePeriod(0)) + 2
            End With
            CfgPointsDesired = NumRdgs          'reassign number of points desired to total scanned
        Catch excep As Exception
            MsgBox(excep.ToString)
            DataLogger.Close()
            End
        End Try
    End Sub


    ''' <summary>
    ''' Starts the scan, polls until all readings exist, then lists them with the start date and
    ''' time.
    ''' </summary>
    Sub Readings() 'Makes readings
        Dim i As Long
        Dim j As Integer
        Dim strValue As String
        Dim strTime As String
        Dim month As Integer
        Dim day As Integer
        Dim year As Integer
        Dim hour As Integer
        Dim minute As Integer
        Dim second As Double
        Dim Meas() As String
        Try
            DataLogger.Measurement.Initiate()                   'Start scan
            List1.Items.Add("")                                 'warning display
            List1.Items.Add("Scanning and making measurements; please wait.")                 'warning display
            List1.Items.Add("The instrument will scan through the channels once,")                'warning display
            List1.Items.Add("then wait a pre-determined time, and scan again.")                 'warning display
            List1.Items.Add("Measurement time is about: " + LTrim(Str(TotTime)) + " seconds.")                 'warning display
            ' Forces a repaint now, because the polling loop below keeps the message loop from
            ' painting the list.
            List1.Refresh()                                                   'Refresh display
            'get time readings
            With DataLogger             ' time reading
                ' Read after Initiate and the list updates, so this start time falls slightly
                ' after the scan's real start.
                .System.GetSystemDate(year, month, day)
                .System.GetSystemTime(hour, minute, second)
            End With
            i = 0
            Do ' wait for completion
                i = DataLogger.Measurement.ReadingCount
            Loop Until i = NumRdgs            '- Polling method
            List1.Items.Clear()                                 'Greyout display
            List1.Items.Add("Select the I/O type or address.")
            List1.Items.Add("Then click on ""Get Readings"" to trigger instrument.")
            List1.Items.Add("Will take some time.")
            List1.Items.Add("")
            List1.Items.Add("Start Date (yyyy,mm,dd): " + LTrim(Str(year)) + "," + LTrim(Str(month)) + "," + LTrim(Str(day)))
            List1.Items.Add("Start Time (hh:mm:ss): " + LTrim(Str(hour)) + ":" + LTrim(Str(minute)) + ":" + LTrim(Str(second)))
            List1.Items.Add("Rdng#" + vbTab + "Channel" + vbTab + "Value" + vbTab + vbTab + vbTab + "Time")
            ReDim Meas(NumRdgs)
            Meas = DataLogger.Measurement.Fetch() 'get all readings
            ' i equals NumRdgs here, as the polling loop only exits on that value; Meas is zero
            ' based, hence j - 1.
            For j = 1 To i
                ' Each fetched entry needs at least two commas; without one, InStr returns 0, Mid$
                ' gets a length of -1 and the exception ends the program through the handler.
                strValue = Mid$(Meas(j - 1), 1, InStr(Meas(j - 1), ",") - 1)
                Meas(j - 1) = Mid(Meas(j - 1), InStr(Meas(j - 1), ",") + 1, Len(Meas(j - 1)))
                strTime = Mid$(Meas(j - 1), 1, InStr(Meas(j - 1), ",") - 1)
                Meas(j - 1) = Mid(Meas(j - 1), InStr(Meas(j - 1), ",") + 1, Len(Meas(j - 1)))
                ReturnedData = Meas(j - 1)
                List1.Items.Add(Str(j) + vbTab + ReturnedData + vbTab + strValue + vbTab + strTime)
            Next
        Catch excep As Exception
            MsgBox(excep.ToString)
            DataLogger.Close()
            End
        End Try
    End Sub

    Private Sub GetReadings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetReadings.Click
        List1.Items.Clear()                                 'Greyout display
        RunProgram()
    End Sub

    Private Sub EndProg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndProg.Click
        End
    End Sub
    Private Sub ioType_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
