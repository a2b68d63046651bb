Imports System.Globalization
Imports System.Threading

Public Class IxrarixWinch
    '===============================   Visual   ========================

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim errs As String = ""

        ReadMotionState(errs)
        If errs <> "" Then
            Log(3, errs)
            Exit Sub
        End If

        GetCmdSource(errs)
        If errs <> "" Then
            Log(3, errs)
            Exit Sub
        End If

        ' Shows the destination as of this read; SetDestinationPosition does not update this
        ' label.
        Label13.Text = CStr(DestinationPosition)

        GetAnalogOutput(errs)
        If errs <> "" Then
            Log(3, errs)
            Exit Sub
        End If

        Dim InverterErrStr As String = ""
        CheckFaults(errs)
        ' If CheckFaults fails, the text describes the last fault code read.
        InverterErrStr = InverterErrorText(MotionState.InverterFaultCode)
        If errs <> "" Then
            Log(3, errs)
            Exit Sub
        Else
            If MotionState.InverterFaultCode > 0 Then
                Log(1, InverterErrStr)
            End If
        End If

        ' Paint copies the state to the controls; Invalidate only schedules that paint.
        MustUpdateGui = True
        Me.Invalidate()

    End Sub

    Public Structure MotionStateStructure
        Dim ActualFrequency As UInt16
        Dim S1 As Boolean
        Dim S2 As Boolean
        Dim S3 As Boolean
        Dim S4 As Boolean
        Dim HDI As Boolean
        Dim Y As Boolean
        Dim AINRaw As UInt16
        Dim ActualPosition As Int32
        Dim StoppedOnError As Boolean
        Dim InverterFaultCode As UInt16
    End Structure

    ''' <summary>
    ''' -1 marks limits not yet loaded by Initialize.
    ''' </summary>
    Friend MinPos As Integer = -1
    Friend MaxPos As Integer = -1


    ' The accuracy in PosMM that we must reach when we want to position the sail.
    Friend ReachedTolerance As Integer = -1


    ' On-screen variables for the dear user to see.
    ' Here named upper case.
    Friend DestinationPosition As Integer
    Friend MotionState As MotionStateStructure

    Friend FactoryBarcodeString As String = ""
    ' Set by the parent when RenmeRix connected through port 8008 (RenmeRix.ApplyUserSettings).
    Friend ApplyUserSettings As Boolean
    Dim IsConfigurationVerifySuccess As Boolean

    Friend HasComError As Object = False

    ' We need to set analog output on user interface, regardless of whether 
    ' the control object is def MANUAL or not, so we need to remember what
    ' we set.
    Private Aout10mV As UInt16

    Private LastReadTimeFaultRegister As New TimeSpan
    Private MotorStartTimeStamp As New TimeSpan
    Private MustUpdateGui As Boolean = True
    ' This flag is set upon application of the settings. Settings for the GUI
    ' e.g. display of factory barcode must get updates.
    Private MustUpdateGuiAfterInitialize As Boolean = False


    ''' <summary>
    ''' The values match the cases in InverterErrorText.
    ''' </summary>
    Public Enum eInverterErrorFlags
        PhaseLossInputSide = 13
        Overload = 12
        CommunicationError = 18
        ElectronicOverload = 25
        Underload = 36
    End Enum

    Public Enum eCmdSource
        TerminalInputs = 1
        Modbus = 2 'Ethernet Modbus-TCP
    End Enum

    Public Enum eFrequencyCmdSource
        Modbus = 8
        InternalPot = 1
    End Enum

    ''' <summary>
    ''' Written to register 1288 as 1 for NC and 0 for NO.
    ''' </summary>
    Public Enum eLimSwitchPolarity
        NC = 1
        NO = 0
    End Enum

    Private stpw As New Stopwatch()

    Friend Sub ReadFactoryBarcode(ByRef FactoryBarcode As String, ByRef errs As String)
        Dim Values(5) As UInt16 ' register 0x715 and following

        Modbus.ReadHoldingRegisters(SlaveAdr, 1813, 6, Values, errs)
        If errs <> "" Then Exit Sub

        ' The barcode is cleared only after a good read: 6 registers of 4 hex digits give 24
        ' characters.
        FactoryBarcode = ""
        For Count As Integer = 0 To 5
            FactoryBarcode = FactoryBarcode & Values(Count).ToString("X04")
        Next
    End Sub

    ' This fine function reads internal system variables
    ' to our winch control object.
    ' Mandatory after/while movement.
    Friend Sub ReadMotionState(ByRef errs As String)
        Dim Values(13) As UInt16

        ' We must check for faults i.e. inverter errors.
        ' BUT we can also do SOMETHING here for want of access
        ' to a service tick function.

        If LastReadTimeFaultRegister.Add(TimeSpan.FromSeconds(10)) < Now.TimeOfDay OrElse Now.TimeOfDay < LastReadTimeFaultRegister Then

            CheckFaults(errs)
            If errs <> "" Then
                errs &= "@CheckFaults"
                Exit Sub
            End If

        End If

        ' Values(i) holds register &H3000 + i, so the inputs come from &H300A, the Y output from
        ' &H300B and the analog input from &H300D.
        Modbus.ReadHoldingRegisters(SlaveAdr, &H3000, 14, Values, errs)
        If errs = "" Then
            MotionState.ActualFrequency = Values(0)

            ' limit switch
            If (Values(10) And &H1) = 0 Then
                MotionState.S1 = False
            Else
                MotionState.S1 = True
            End If

            If (Values(10) And &H2) = 0 Then
                MotionState.S2 = False
            Else
                MotionState.S2 = True
            End If

            If (Values(10) And &H4) = 0 Then
                MotionState.S3 = False
            Else
                MotionState.S3 = True
            End If

            If (Values(10) And &H8) = 0 Then
                MotionState.S4 = False
            Else
                MotionState.S4 = True
            End If

            If (Values(10) And &H10) = 0 Then
                MotionState.HDI = False
            Else
                MotionState.HDI = True
            End If

            ' Inverted: bit 0 clear means Y is True.
            If (Values(11) And &H1) = 0 Then
                MotionState.Y = True
            Else
                MotionState.Y = False
            End If

            ' Hmm ugly naming, AINRaw is not raw, uses 10mV now.
            MotionState.AINRaw = Values(13)
            ' (10 * AINRaw) is hopefully always equal to analigMeasure12A 24000mV max.
            MotionState.ActualPosition = ScaleToMillimeter(10 * Values(13))
        Else
            ' On a read error MotionState keeps its previous values, and the Run checks below use
            ' those.
            errs &= "@ReadHoldingReg"
            HasComError = True
        End If

        ' HasMotorStarted turns true only when Run has lasted more than 1 s since
        ' MotorStartTimeStamp, so a zero frequency right after start does not count as a stop.
        If TwoWireControlState = eTwoWireControlState.Run AndAlso MotorStartTimeStamp.Add(TimeSpan.FromSeconds(1)) < Now.TimeOfDay Then
            HasMotorStarted = True
        End If

        ' If motor does not restart we want to stop (yet unverified).
        If TwoWireControlState = eTwoWireControlState.Run AndAlso HasMotorStarted AndAlso MotionState.ActualFrequency = 0 Then
            StopMove(errs)
            If MotionState.S2 Then 'Not ready when stopped too early or not yet started
                MotionState.StoppedOnError = True
            End If
        End If

        MustUpdateGui = True
        ' Schedule repaint.
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Scales the analog value to a position.
    ''' </summary>
    ''' <param name="AnalogValmV"></param>
    ''' <returns> in millimeter</returns>
    Private Function ScaleToMillimeter(AnalogValmV As UInt16) As Int32
        Dim RetPosition1 As Int32 = 0
        Dim RetPosition2 As Int32 = 0

        If MustUsePolynomScaling Then
            RetPosition1 = CInt(SailHeightFromPolyScale.Val(AnalogValmV) + CalibrationValues.Offset)
            RetPosition2 = AnalogValmV * CalibrationValues.Scale \ 1000 + CalibrationValues.Offset
        Else
            ' Integer division, e.g. 12000 mV with Scale 500 and Offset 100 gives 12000 * 500 \
            ' 1000 + 100 = 6100 mm.
            RetPosition2 = AnalogValmV * CalibrationValues.Scale \ 1000 + CalibrationValues.Offset
        End If

        If MustUsePolynomScaling Then
            Return RetPosition1
        Else
            Return RetPosition2
        End If
    End Function

    ''' <summary>
    ''' Scales a position to the analog output value.
    ''' </summary>
    ''' <param name="PositionMm"></param>
    ''' <returns></returns>
    Private Function ScaleToMilliVolts(PositionMm As Integer) As UInt16
        If MustUsePolynomScaling Then
            ' The polynomial scaling gets the position with the offset removed, just as
            ' ScaleToMillimeter adds the offset after the polynomial.
            Return CUShort(SailHeightFromPolyScale.InvVal1(PositionMm - CalibrationValues.Offset))
        Else
            ' Inverse of the linear scaling: (6100 - 100) * 1000 \ 500 = 12000 mV. CUShort throws
            ' if the result is negative or above 65535.
            Return CUShort((PositionMm - CalibrationValues.Offset) * 1000 \ CalibrationValues.Scale)
        End If
    End Function

    '=========================== Control settings =============================
    ' This is to say: Control settings SHALL NOT be maintained and hidden
    ' inside the drive any more.
    ' We keep them at our service namespace, the XML file.

    ' Def MANUAL, no AUTOMATIC BOOT FROM MOTOR PROGRAM. Otherwise here lots of code needed.

    Friend Sub ApplySettings(Settings() As InverterSetting, ByRef errs As String)
        Dim rg As Integer

        For rg = 0 To Settings.Length - 1
            If Settings(rg).IsWriteAllowed Then
                Modbus.WriteRegister(SlaveAdr, Settings(rg).Register, Settings(rg).Value, errs)
            End If
            ' Stops at the first failed write; earlier registers stay written. Settings with
            ' IsWriteAllowed false are skipped here but still checked by VerifySettings.
            If errs <> "" Then Exit Sub
        Next

    End Sub

    ' Find out that the state of the drive is configured just as we expect,
    ' build DifferencesInfo for display.
    Friend Sub VerifySettings(Settings() As InverterSetting, ByRef DifferencesInfo As String, ByRef errs As String)
        Dim rg As Integer
        Dim Value() As UInt16 = {0} ' our data will be written here.
        Dim Differences As Integer = 0

        DifferencesInfo = ""

        For rg = 0 To Settings.Length - 1
            ' The first read error ends the loop, and DifferencesInfo then holds only the
            ' registers checked so far.
            Modbus.ReadHoldingRegisters(SlaveAdr, Settings(rg).Register, 1, Value, errs)
            If errs = "" Then
                ' The device value is masked but the configured Value is not, so a Value with bits
                ' outside Mask is always reported as a difference.
                If (Value(0) And Settings(rg).Mask) <> Settings(rg).Value Then
                    Differences = Differences + 1
                    DifferencesInfo = DifferencesInfo & "[" & Settings(rg).Register.ToString("X04") & "] " & Settings(rg).Value.ToString() & " is in device " & Value(0).ToString() & " ;" & Settings(rg).Comment & vbCrLf
                End If
            Else
                HasComError = True
                Exit Sub
            End If
        Next

    End Sub

    ''' <summary>
    ''' Check for faults, read DEVFr. Sets MotionState.InverterFaultCode and
    ''' possibly other members.
    ''' </summary>
    ''' <param name="errs"></param>
    Friend Function CheckFaults(ByRef errs As String) As eInverterErrorFlags
        Dim fts(0) As UInt16

        Modbus.ReadHoldingRegisters(SlaveAdr, &H2102, 1, fts, errs)
        If errs = "" Then
            MotionState.InverterFaultCode = fts(0)
            LastReadTimeFaultRegister = Now.TimeOfDay()
            MustUpdateGui = True
            Me.Invalidate()
            Return MotionState.InverterFaultCode
        Else
            HasComError = True
            ' On failure InverterFaultCode keeps its last value, and the timestamp is not updated.
            Return &HFFFF
        End If
    End Function
    Friend Function InverterErrorText(ErrorNumber As UInt16) As String
        Select Case ErrorNumber
            Case 0 : Return "No error."
            Case 13 : Return "Phase loss input side"
            Case 12 : Return "Overload"
            Case 18 : Return "Communication error"
            Case 25 : Return "Electronic overload"
            Case 36 : Return "Underload"
            Case Else : Return "Error code " & ErrorNumber.ToString
        End Select
    End Function
    Friend Sub ClearFaults(ByRef errs As String)
        ' &H2000 is the same register as 8192 used by the move commands: 1 down, 2 up, 5 stop, 7
        ' clear faults.
        Modbus.WriteRegister(SlaveAdr, &H2000, 7, errs)
        ' Do not consider it a failure if ModbusException is thrown.
        If errs.StartsWith("SLVEX ") Then
            errs = ""
        End If
        ' The local fault state and HasComError are cleared even when the write reported another
        ' error.
        MotionState.InverterFaultCode = 0
        MotionState.StoppedOnError = False
        BoolIndicator6.IndicatorState = False
        HasComError = False
    End Sub

    ' Command mode used to setup the winch program. 
    Friend Function GetCmdSource(ByRef errs As String) As eCmdSource
        Dim tmp(0) As UInt16
        Modbus.ReadHoldingRegisters(SlaveAdr, 1, 1, tmp, errs)
        ' On a failed read tmp(0) stays 0, which is no eCmdSource member; callers must check errs.
        GetCmdSource = CType(tmp(0), eCmdSource)
    End Function
    Friend Sub SetCmdSource(CmdMode As eCmdSource, ByRef errs As String)
        Modbus.WriteRegister(SlaveAdr, 1, CmdMode, errs)
    End Sub
    ' Command mode used to setup the winch program. 
    Friend Sub SetFequencyCmdSource(FrequencyCmdSource As eFrequencyCmdSource, ByRef errs As String)
        Modbus.WriteRegister(SlaveAdr, 6, CType(FrequencyCmdSource, UInt16), errs)
    End Sub

    Friend Sub SetAnalogOutput(Aout10mV As UInt16, ByRef errs As String)
        Modbus.WriteRegister(SlaveAdr, &H200D, Aout10mV, errs)
    End Sub

    Friend Function GetAnalogOutput(ByRef errs As String) As Integer
        Dim Values(0) As UInt16
        Modbus.ReadHoldingRegisters(SlaveAdr, &H200D, 1, Values, errs)
        If errs = "" Then
            Aout10mV = Values(0)
            Return Aout10mV * 10
        Else
            Return -1
        End If
    End Function

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim errs As String = ""

        ClearFaults(errs)
        If errs <> "" Then
            Log(3, errs)
        Else
            Log(1, "OK")
        End If
    End Sub

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' We begin assumeing Comm ok.
        HasComError = False

        ToolTip1.SetToolTip(GroupBox3, "Notice: OFS is in mm, SCL is in 1000 * mm/mV. Values can only be changed in the XML config file.")

        Label23.BackColor = SystemColors.Control
        Label23.Text = "Setup not verified."
    End Sub

    Private mLogFeeder As mLogWithSource
    Public WriteOnly Property LogFeeder As mLogWithSource
        Set(value As mLogWithSource)
            mLogFeeder = value
        End Set
    End Property

    Private Modbus As IxrarixModbus
    Public Property ComInterface As Object
        Get
            Return Modbus
        End Get
        Set(value As Object)
            ' DirectCast throws unless the value is a IxrarixModbus or Nothing.
            Modbus = DirectCast(value, IxrarixModbus)
        End Set
    End Property

    Private SlaveAdr As Byte 'eg: = 31

    Private Sub Log(Level As Int32, Message As String)
        ' The source tag carries the slave address, e.g. WNCH31 for address 31.
        If Not mLogFeeder Is Nothing Then mLogFeeder.Invoke(Level, "WNCH" & SlaveAdr.ToString, Message)
    End Sub

    ' Reads config from XML, sets all variables and controls needed for program operation.
    Private SpeedSlowFrequency As UInt16 = 2500
    Private SpeedNormalFrequency As UInt16 = 2500
    Private MustUsePolynomScaling As Boolean = False
    Private SailHeightFromPolyScale As IxrarixPolynom2ndOrder

    Friend CalibrationValues As New IxrarixCalibrationValues

    Public Sub Initialize(ModbusSlaveAdr As Byte, XmlConfigString As String, ByRef ConfigurationVerifyResult As String, ByRef errs As String)
        Dim values1(-1) As UInt16
        SlaveAdr = ModbusSlaveAdr

        ' A barcode read failure aborts Initialize before the configuration is read.
        ReadFactoryBarcode(FactoryBarcodeString, errs)
        If errs <> "" Then Exit Sub ' keep originally set prefix

        If XmlConfigString IsNot Nothing AndAlso XmlConfigString <> "" Then
            Dim Settings(-1) As InverterSetting
            Dim DifferencesInfo As String = ""
            Dim XmlConfig As IxrarixWinchConfig = IxrarixWinchConfig.ReadFromXmlString(XmlConfigString, errs)
            If errs <> "" Then
                Exit Sub
            Else
                Settings = XmlConfig.InverterSettings(errs)
                If errs <> "" Then
                    Exit Sub
                End If
                CalibrationValues = XmlConfig.CalibrationValues
                ' ScaleToMilliVolts divides by Scale, so Scale 0 is rejected here.
                If CalibrationValues.Scale = 0 Then
                    errs = "INITF Calibration value SCL is invalid (=0)."
                    Exit Sub
                End If

                MinPos = XmlConfig.CalibrationValues.MinPos
                MaxPos = XmlConfig.CalibrationValues.MaxPos
                ReachedTolerance = XmlConfig.CalibrationValues.ReachedTolerance
                ' CUShort throws if a configured frequency is outside 0 to 65535.
                SpeedSlowFrequency = CUShort(XmlConfig.CalibrationValues.SpeedSlowFrequency)
                SpeedNormalFrequency = CUShort(XmlConfig.CalibrationValues.SpeedNormalFrequency)

                HasComError = False ' We have success up until now.

                '
                ' Now parse the polynom scaling string and initialize scaling.
                '
                MustUsePolynomScaling = False
                With CalibrationValues
                    If .PolynomScaling <> "" Then
                        ' Parsing starts only when there is a "(" and a ")" after the first
                        ' character. Trim strips only outer characters, so "(0.5, 2, -100)" yields
                        ' a0=0.5, a1=2, a2=-100.
                        If .PolynomScaling.IndexOf("("c) > -1 AndAlso .PolynomScaling.IndexOf(")"c) > 0 Then
                            ' Split (1,-2,3) into SplitPoly()=[1,-2,3]
                            .PolynomScaling = .PolynomScaling.Trim(" "c)
                            .PolynomScaling = .PolynomScaling.Trim("("c)
                            .PolynomScaling = .PolynomScaling.Trim(")"c)
                            Dim SplitPoly As String() = .PolynomScaling.Split(","c)
                            ' If XmlFormatPresumed TRUE then SplitPoly.Length=3
                            If SplitPoly IsNot Nothing AndAlso SplitPoly.Length = 3 Then
                                Dim a0, a1, a2 As Double
                                Dim XmlFormatPresumed As Boolean = True

                                ' A fixed "." decimal separator makes the coefficients parse the
                                ' same under any Windows culture.
                                Dim Nfi As NumberFormatInfo = New NumberFormatInfo
                                Nfi.NumberDecimalSeparator = "."
                                ' A failed parse leaves MustUsePolynomScaling False, so the linear
                                ' SCL/OFS scaling stays in force without an error.
                                Try
                                    a0 = CDbl(Double.Parse(SplitPoly(0), Nfi))
                                    a1 = CDbl(Double.Parse(SplitPoly(1), Nfi))
                                    a2 = CDbl(Double.Parse(SplitPoly(2), Nfi))

                                    ' Forces scaling to be polynomical from now.
                                    MustUsePolynomScaling = True
                                    SailHeightFromPolyScale = New IxrarixPolynom2ndOrder(a0, a1, a2)

                                Catch ex As Exception
                                    ' In case of missing transformation.
                                End Try
                            End If
                        End If
                    End If

                End With

                ' On a connection through port 8008 the settings are written before they are
                ' verified.
                If ApplyUserSettings Then ApplySettings(Settings, errs)
                If errs <> "" Then Exit Sub

                ' Read errors from VerifySettings land in ConfigurationVerifyResult, not errs, so
                ' a failed verify shows the setup warning instead of aborting Initialize.
                VerifySettings(Settings, DifferencesInfo, ConfigurationVerifyResult)
                If DifferencesInfo <> "" Then
                    ConfigurationVerifyResult &= DifferencesInfo
                End If
                If ConfigurationVerifyResult <> "" Then
                    IsConfigurationVerifySuccess = False
                Else
                    IsConfigurationVerifySuccess = True
                End If
            End If
        Else
            errs = "NOCFG Missing config file, init aborted."
            Exit Sub
        End If

        ' A zero timestamp makes the first ReadMotionState read the fault register at once.
        LastReadTimeFaultRegister = New TimeSpan(0, 0, 0, 0)
        ReadMotionState(errs)
        If errs <> "" Then
            Exit Sub
        End If
        If MotionState.InverterFaultCode > 0 Then
            Log(3, "Inverter-Fault: " & MotionState.InverterFaultCode.ToString)
        End If

        ' The command and frequency sources are switched to Modbus before the stop state is
        ' written.
        SetCmdSource(eCmdSource.Modbus, errs)
        If errs <> "" Then HasComError = True : Exit Sub

        SetFequencyCmdSource(eFrequencyCmdSource.Modbus, errs)
        If errs <> "" Then HasComError = True : Exit Sub

        ' For safety we implicated the inverter disables the
        ' run signal before we do so (signal DrvEna from relay S4).
        TwoWireSetStopState(errs)

        ' This was originally set as part of InitF command. Does
        ' not really belong here into the winch control, but we don't have to
        ' exchange another service here and implement extra rules for that.
        MustUpdateGuiAfterInitialize = True
        Me.Invalidate()

    End Sub ' Initialize()

    Private Sub InverterSetLimitSwitchPolarity(LPol As eLimSwitchPolarity, ByRef errs As String)
        If LPol = eLimSwitchPolarity.NC Then
            Modbus.WriteRegister(SlaveAdr, 1288, 1, errs)
        ElseIf LPol = eLimSwitchPolarity.NO Then
            Modbus.WriteRegister(SlaveAdr, 1288, 0, errs)
        Else
            errs = "[LSWP] Setting LimSwitch polarity failed."
        End If
    End Sub

    ' Brake is applied if EL3162 is commanded low. Maybe there is a delay
    ' of for example 10 ms until the actual brake application.
    Friend Sub StopMove(ByRef errs As String)
        Dim errs1 As String = ""
        Dim errs2 As String = ""
        ' Order: analog output and &H200B stop values first, then the command source back to
        ' Modbus, a 20 ms pause, then stop command 5. The state becomes SafeStop even if a write
        ' fails.
        TwoWireSetStopState(errs)
        SetCmdSource(eCmdSource.Modbus, errs1)
        Thread.Sleep(20)
        Modbus.WriteRegister(SlaveAdr, 8192, 5, errs2)
        If errs1 <> "" Then errs = errs & " & " & errs1
        If errs2 <> "" Then errs = errs & " & " & errs2
        TwoWireControlState = eTwoWireControlState.SafeStop
        HasMotorStarted = False
        MustUpdateGui = True
        Me.Invalidate()
    End Sub

    Friend Sub MoveUp(DoSpeedSlow As Boolean, ByRef errs As String)
        CheckFaults(errs)
        If errs <> "" Then Exit Sub

        If MotionState.InverterFaultCode > 0 Then
            errs = "Inverter faulty, code " & MotionState.InverterFaultCode.ToString
            Exit Sub
        End If

        ' If no "signal is OK" do not start drive
        If SpeedSlowFrequency < 1500 OrElse SpeedSlowFrequency > 5000 Then
            errs = "Speed slow frequency setting not in permissable range, " & SpeedSlowFrequency.ToString
            Exit Sub
        End If

        If SpeedNormalFrequency < 1500 OrElse SpeedNormalFrequency > 5000 Then
            errs = "Speed normal frequency setting not in permissable range, " & SpeedNormalFrequency.ToString
            Exit Sub
        End If

        If DoSpeedSlow Then
            Modbus.WriteRegister(SlaveAdr, &H2001, SpeedSlowFrequency, errs)
        Else
            Modbus.WriteRegister(SlaveAdr, &H2001, SpeedNormalFrequency, errs)
        End If
        Modbus.WriteRegister(SlaveAdr, 8192, 2, errs)
    End Sub

    Friend Sub MoveDown(DoSpeedSlow As Boolean, ByRef errs As String)
        CheckFaults(errs)
        If errs <> "" Then Exit Sub

        If MotionState.InverterFaultCode > 0 Then
            errs = "Inverter faulty, code " & MotionState.InverterFaultCode.ToString
            Exit Sub
        End If

        ' If no "signal is OK" do not start drive
        If SpeedSlowFrequency < 1500 OrElse SpeedSlowFrequency > 5000 Then
            errs = "Speed slow frequency setting not in permissable range, " & SpeedSlowFrequency.ToString
            Exit Sub
        End If

        If SpeedNormalFrequency < 1500 OrElse SpeedNormalFrequency > 5000 Then
            errs = "Speed normal frequency setting not in permissable range, " & SpeedNormalFrequency.ToString
            Exit Sub
        End If

        If DoSpeedSlow Then
            Modbus.WriteRegister(SlaveAdr, &H2001, SpeedSlowFrequency, errs)
        Else
            Modbus.WriteRegister(SlaveAdr, &H2001, SpeedNormalFrequency, errs)
        End If

        Modbus.WriteRegister(SlaveAdr, 8192, 1, errs)
    End Sub


    Private Enum eTwoWireControlState As Int32
        Run
        HaltReached
        SafeStop
    End Enum
    Private TwoWireControlState As eTwoWireControlState = eTwoWireControlState.SafeStop
    Private HasMotorStarted As Boolean

    Friend Sub TwoWireSetStopState(ByRef errs As String)
        ' Writes 999 (9990 mV) to the same analog register as SetAnalogOutput, but Aout10mV is not
        ' updated, so the display changes only after GetAnalogOutput.
        Modbus.WriteRegister(SlaveAdr, &H200D, 999, errs)
        Modbus.WriteRegister(SlaveAdr, &H200B, 1, errs)
    End Sub


    Friend Function DestinationReached() As Boolean
        ' With ReachedTolerance still -1 before Initialize, this is never true. Example: actual
        ' 1000, destination 1012, tolerance 15 counts as reached.
        If Math.Abs(MotionState.ActualPosition - DestinationPosition) <= ReachedTolerance Then
            ' We are at the destination.
            Return True
        End If
        Return False
    End Function

    ' Set the sail in moving state, distance included, set by Slave's SetDestinationPos()
    Friend Sub TwoWireSetRunState(ByRef errs As String)

        Debug.WriteLine("Enter TwoWireSetRunState Slave " & SlaveAdr.ToString)

        If DestinationReached() Then
            ' No need to exit with an error text.
            ' Since the user does not know the distance that corresponds to ReachedTolerance
            ' he will not be able to predict if we also reach this "success" without requeting the position from the slave.
            Exit Sub
        End If


        ' DPOOL
        If DestinationPosition > MaxPos OrElse DestinationPosition < MinPos Then
            errs = "DPOOL position out of limits, not started."
            Exit Sub
        End If

        If MotionState.HDI Then
            errs = "DEVS RUN signal must initially be low, not started."
            Debug.WriteLine("Exit Sub " & SlaveAdr.ToString)
        End If

        ' No wait here for fault to clear here. This has to be done in 2 separate calls.
        CheckFaults(errs)
        If errs <> "" Then Exit Sub

        If MotionState.InverterFaultCode > 0 Then
            errs = "Inverter faulty, code " & MotionState.InverterFaultCode.ToString
            Exit Sub
        End If

        ' Run is set before the source switch and the analog write; if one of them fails,
        ' ServiceTick calls StopMove, which puts the state back to SafeStop.
        TwoWireControlState = eTwoWireControlState.Run
        MotorStartTimeStamp = Now.TimeOfDay
        HasMotorStarted = False

        ' From here the drive follows its terminal inputs instead of Modbus commands; StopMove
        ' switches the source back to Modbus.
        SetCmdSource(eCmdSource.TerminalInputs, errs)
        If errs <> "" Then
            Exit Sub
        End If

        Dim ScaledMm As Integer
        Dim AnOut As UInt16

        ScaledMm = DestinationPosition
        ' Only on the way up the analog target is set 125 mm short of the destination, e.g.
        ' destination 2000 from 1500 sends the value for 1875; on the way down it is the
        ' destination itself.
        If DestinationPosition > MotionState.ActualPosition Then
            ' We pull it down here in the winch, so the sailshape is set in relaxed
            ' ragarding the load introduced by the recirulated sail upper part.
            ScaledMm = ScaledMm - 125 ' Analog out as mm
        End If

        Debug.WriteLine("Set Analog output")
        AnOut = ScaleToMilliVolts(ScaledMm)
        ' AnOut / 10 is a floating division and CUShort rounds half to even, so 12345 mV gives
        ' 1234 and 12355 mV gives 1236 in 10 mV units.
        SetAnalogOutput(CUShort(AnOut / 10), errs)
        If errs <> "" Then Exit Sub

        Dim TwoWireForwardRunclockwise As UInt16

        ' Moving up writes 0 to &H200B; otherwise it writes 1, the same value TwoWireSetStopState
        ' writes.
        If MotionState.ActualPosition < DestinationPosition Then
            TwoWireForwardRunclockwise = 0
        Else
            ' Forward rotation count clockwise
            TwoWireForwardRunclockwise = 1
        End If

        Modbus.WriteRegister(SlaveAdr, &H200B, TwoWireForwardRunclockwise, errs)

        Debug.WriteLine("End")

    End Sub

    Friend Function IsBelowMax() As Boolean
        If MotionState.ActualPosition >= MaxPos Then
            Return False
        Else
            Return True
        End If
    End Function
    Friend Function IsAboveMin() As Boolean
        If MotionState.ActualPosition <= MinPos Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Service cycle function that is called in service tick.
    ''' Note that any "service blocking" error here must not be regarded as
    ''' serious in sence of the warning functions, since blocking has its 
    ''' source on the outside.
    ''' </summary>
    ''' <param name="errs"></param>
    Friend Sub ServiceTick(ByRef errs As String)
        ' A disabled control skips the whole tick, including the motion state read.
        If Not Me.Enabled Then Exit Sub

        ' Toggled once per tick, so its blinking shows the tick rate.
        If Not BoolIndicator8.IndicatorState Then
            BoolIndicator8.IndicatorState = True
        Else
            BoolIndicator8.IndicatorState = False
        End If

        ReadMotionState(errs)

        ' Computed once from this tick's reading and used for the setpoint move and the limit stop
        ' below.
        Dim AboveMinBelowMax As Boolean = IsBelowMax() And IsAboveMin()

        Dim ds As eDeadmanState

        ds = IxrarixDeadmanButton1.DeadmanState

        ' A move starts once on DoOnceAction; NotConfirmed stops the drive and resets the button.
        If ds = eDeadmanState.DoOnceAction Then

            If IsBelowMax() Then
                MoveUp(False, errs)
                If errs <> "" Then
                    StopMove(errs)
                    MotionState.StoppedOnError = True ' not ready
                    Log(3, "Stopped: " & errs)
                End If
            Else
                Log(2, "Not started, reason: Limit reached.")
            End If

        ElseIf ds = eDeadmanState.NotConfirmed Then
            StopMove(errs)
            IxrarixDeadmanButton1.Reset()
        End If

        ds = IxrarixDeadmanButton2.DeadmanState

        If ds = eDeadmanState.DoOnceAction Then
            If IsAboveMin() Then
                MoveDown(False, errs)
                If errs <> "" Then
                    StopMove(errs)
                    MotionState.StoppedOnError = True ' not ready
                    Log(3, "Stopped: " & errs)
                End If
            Else
                Log(2, "Not started, reason: Limit reached.")
            End If
        ElseIf ds = eDeadmanState.NotConfirmed Then
            StopMove(errs)
            IxrarixDeadmanButton2.Reset()
        End If

        ds = IxrarixDeadmanButton3.DeadmanState
        If ds = eDeadmanState.DoOnceAction Then
            If AboveMinBelowMax Then
                TwoWireSetRunState(errs)
                If errs <> "" Then
                    StopMove(errs)
                    MotionState.StoppedOnError = True
                    Log(3, "Stopped: " & errs)
                End If
            Else
                Log(2, "Not started, reason: Limit reached.")
            End If
        ElseIf ds = eDeadmanState.NotConfirmed Then
            StopMove(errs)
            IxrarixDeadmanButton3.Reset()
        End If

        ' Stop the drive when it moves beyond the limits.
        If MotionState.ActualFrequency > 0 Then
            If Not AboveMinBelowMax Then
                StopMove(errs)
                Log(2, "Moving stopped, reason: Limit reached.")
            End If
        End If

    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim errs As String = ""
        StopMove(errs)

        If errs <> "" Then Log(3, errs)
    End Sub

    ' Require the user to input direction
    Private Sub DriveOutOfLimitSwitch(ByRef errs As String)
        Dim dest As String = ""

        Dim TempFocus As Boolean

        Log(1, "Begin drive out of limit switch.")
        ReadMotionState(errs)
        If errs <> "" Then Exit Sub
        If Not MotionState.S1 Then
            Log(1, "Limit switch was not activated, proc ends.")
            Exit Sub
        End If


        ' TopMost is cleared so the InputBox can show above the parent form, and it is restored
        ' right after.
        TempFocus = Me.ParentForm.TopMost
        Me.ParentForm.TopMost = False

        Dim UsrInput As String = InputBox("Is current sail position BOTTOM or TOP ? (Enter the word in CAPITAL letters.)")

        Me.ParentForm.TopMost = TempFocus

        ' The comparison is case sensitive, and a cancelled InputBox returns an empty string, so
        ' both end here.
        If Not (UsrInput = "BOTTOM" Or UsrInput = "TOP") Then
            errs = "[OPAN] Operator answer not valid."
            Exit Sub
        End If

        If UsrInput = "BOTTOM" Then
            dest = "TOP"
        ElseIf UsrInput = "TOP" Then
            dest = "BOTTOM"
        End If
        ' Both No and Cancel abort the move.
        If MsgBox("ATTENTION!" & vbCrLf & "Move sail NOW to " & dest & "?", MsgBoxStyle.YesNoCancel, "Confirm") <> MsgBoxResult.Yes Then
            errs = "[OPAC] Operator did not confirm."
            Exit Sub
        End If

        Log(1, "User confirmed direction: " & dest)

        ' The limit switch input (register 1288) is set to NO before moving and set back to NC
        ' after the polling loop. An exit here leaves it as the failed write left it.
        InverterSetLimitSwitchPolarity(eLimSwitchPolarity.NO, errs)
        Thread.Sleep(50)
        If errs <> "" Then
            errs = errs & "Attention! The limit switch polarity was NOT restored to its regular value (1)."
            Exit Sub
        End If


        If UsrInput = "BOTTOM" Then
            MoveUp(True, errs)
        ElseIf UsrInput = "TOP" Then
            MoveDown(True, errs)
        End If

        Dim LimSwActiveToActuallyReached As Boolean = False
        ' We give the drive a time = 3 seconds to reach the destination,
        ' polling each 100 ms.
        Dim ReadCount As Integer = 0
        ' ReadCount runs from 0 to 30 inclusive, so there are 31 polls of 100 ms, about 3.1 s plus
        ' the read time, before it counts as a timeout.
        Do While ReadCount <= 30
            Thread.Sleep(100)
            ReadMotionState(errs)

            If errs <> "" Then
                Exit Do
            End If

            If MotionState.S1 Then
                LimSwActiveToActuallyReached = True
                Exit Do
            End If

            ReadCount = ReadCount + 1
        Loop

        If LimSwActiveToActuallyReached Then
            Log(1, "Success, LimSwitch is closed.")
            StopMove(errs)
        Else
            StopMove(errs)
            Log(1, "Timeout, LimSwitch not closed.")
        End If

        ' Runs after both success and timeout, so polarity returns to NC whenever the move was
        ' started.
        InverterSetLimitSwitchPolarity(IxrarixWinch.eLimSwitchPolarity.NC, errs)
        Thread.Sleep(50)
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dim errs As String = ""
        DriveOutOfLimitSwitch(errs)
        If errs <> "" Then Log(3, errs)
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Dim errs As String = ""
        Dim DestMil As Integer
        ' TryParse into UInt16 accepts only 0 to 65535, so negative input turns the box yellow.
        If UInt16.TryParse(TextBox8.Text, DestMil) Then
            TextBox8.BackColor = SystemColors.Window
            SetDestinationPosition(DestMil, errs)
            If errs <> "" Then Log(3, errs)
        Else
            TextBox8.BackColor = Color.Yellow
        End If
    End Sub

    '
    '=====================================================================

    Friend Sub SetDestinationPosition(Position As Int32, ByRef errs As String)
        ' Limits are inclusive: MinPos and MaxPos themselves are accepted.
        If Position > MaxPos OrElse Position < MinPos Then
            errs = "DSOOL Destination out of position limits."
        Else
            DestinationPosition = Position

        End If
    End Sub

    Friend Function GetDestinationPosition() As Int32
        Return DestinationPosition
    End Function

    Friend Function GetInverterStateWord1(ByRef errs As String) As UInt16
        Dim Values(0) As UInt16
        Modbus.ReadHoldingRegisters(SlaveAdr, 8448, 1, Values, errs)
        ' Returns 0 when the read fails; check errs.
        Return Values(0)
    End Function

    Private Sub EnableDriveButtons(Enable As Boolean)
        IxrarixDeadmanButton1.Enabled = Enable
        IxrarixDeadmanButton2.Enabled = Enable
        IxrarixDeadmanButton3.Enabled = Enable
    End Sub

    Private Sub IxrarixWinch_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

        ' Problem type: GUI task load.
        ' If code accesses the GUI by text or whatever, it might load
        ' the GUI process, so expensive GUI activities should be done
        ' only once as often as reasonable.

        If MustUpdateGuiAfterInitialize Then
            ' Set by Initialize; the calibration labels are filled only once per Initialize.
            MustUpdateGuiAfterInitialize = False
            Label5.Text = SlaveAdr.ToString
            Label15.Text = CalibrationValues.Scale.ToString
            Label18.Text = CalibrationValues.Offset.ToString
            Label19.Text = CalibrationValues.MinPos.ToString
            Label20.Text = CalibrationValues.MaxPos.ToString
            Label24.Text = CalibrationValues.ReachedTolerance.ToString

            Label22.Text = FactoryBarcodeString
            If IsConfigurationVerifySuccess Then
                Label23.BackColor = Color.YellowGreen
                Label23.Text = "SETUP OK"
            Else
                Label23.BackColor = Color.Gold
                Label23.Text = "SETUP WARNING"
            End If
        End If

        If MustUpdateGui Then
            MustUpdateGui = False

            BoolIndicator6.IndicatorState = MotionState.StoppedOnError
            Label9.Text = MotionState.InverterFaultCode.ToString

            BoolIndicator1.IndicatorState = MotionState.S1
            BoolIndicator2.IndicatorState = MotionState.S2
            BoolIndicator3.IndicatorState = MotionState.S3
            BoolIndicator4.IndicatorState = MotionState.S4
            BoolIndicator5.IndicatorState = MotionState.HDI
            BoolIndicator7.IndicatorState = MotionState.Y

            ' Aout10mV changes only through GetAnalogOutput, so these show the last value read by
            ' the Read button.
            Label12.Text = (Aout10mV * 10).ToString
            Label28.Text = ScaleToMillimeter(Aout10mV * 10).ToString


            If Not HasComError Then
                ' e.g. 2500 shows as 25.
                Label14.Text = (MotionState.ActualFrequency \ 100).ToString ' sail speed
                Label16.Text = (MotionState.AINRaw * 10).ToString
                Label17.Text = MotionState.ActualPosition.ToString
            Else
                Label14.Text = "failed" ' sail speed
                Label16.Text = "failed"
                Label17.Text = "failed"
            End If

            ' The drive buttons are enabled only while S4 is set and the control is enabled, and
            ' only when a paint runs with MustUpdateGui set.
            EnableDriveButtons(MotionState.S4 And Me.Enabled)
        End If
    End Sub
End Class
