''' <summary>
''' Enumerations shared by the device classes. Log levels follow the numbers the devices pass to
''' Log: 1 info, 2 warning, 3 error. Error bit values follow eCommonErrorBits; every "not
''' initialized" member is &amp;H200, the bit RenmeRix.Initialize waits on.
''' </summary>
Public Module mCoreServices

    Public Enum eLogLevel
        Info = 1
        Warning = 2
        ErrorMessage = 3
        eWarning = 2
        eError = 3
    End Enum

    Public Enum eLogType
        Warning = 2
        [Error] = 3
    End Enum

    Public Enum eseverity
        severeerror = 3
    End Enum

    Public Enum eEvKlass
        eInfo = 1
        eError = 3
    End Enum

    Public Enum eDeviceErrors As UInteger
        ConfigInconsistent = &H80
        DriveUninitialized = &H200
        WorkerAsyncUpdateTimeout = &H400
        ComponentAssignmentFailed = &H800
        BusCommunicationFailed = &H1000
        ServoHeatingOvertime = &H2000
    End Enum

    Public Enum eFeatureBits As UInteger
        StopSwitch_1_depends_on_Bit3_7_x80 = &H80
    End Enum

    Public Enum eDevErr As UInteger
        PotRangeError = &H80
        NotInitialized = &H200
        SupervisorTimeout = &H400
        ConfigRangeError = &H800
        Exception = &H1000
        CollisionOccured = &H2000
        TensionDeviceError = &H10000
    End Enum

    ''' <summary>
    ''' Status bits of the cable tensioner (Ixrarix6116).
    ''' </summary>
    Public Enum eDevSts As UInteger
        AtTension = &H1
        ValidTension = &H2
    End Enum

    Public Enum eTedsFeatureBits As UInteger
        JamBit = &H10
        DispEnableBit = &H20
    End Enum

    Public Enum eStatusBits0 As UInteger
        SoftLimFWD = &H4
        SoftLimRVS = &H8
        DrvEna = &H10
        HardLim = &H20
    End Enum

    Public Enum eStatusBits1 As UInteger
        Jam = &H1
        OverTime = &H2
    End Enum

    Public Enum eStatusBits As UInteger
        Busy = eCommonStatusBits.DeviceIsBusy
    End Enum

    ''' <summary>
    ''' Input word of the remote control box (Ixrarix6226), in the order of its panel labels.
    ''' </summary>
    Public Enum eRemoteInputBits As UInteger
        WINCH1_MAXPOS = &H1
        WINCH1_MINPOS = &H2
        WINCH2_MAXPOS = &H4
        WINCH2_MINPOS = &H8
        TURN1_MAXPOS = &H10
        TURN1_MINPOS = &H20
        Y1_POS2 = &H40
        Y1_POS1 = &H80
        ToggleDevice = &H100
        SelectRightSet = &H400
        ResetFault = &H1000
    End Enum

    ''' <summary>
    ''' Bits that RenmeRix writes to the crane devices CRANE1POS..CRANE3POS.
    ''' </summary>
    Public Enum eRemoteOutputBits As UInteger
        ResetFaultPulse = &H1
        HoldDeviceMask = &H2
    End Enum

End Module
