' Two status objects expose read-only flags that only their Update method changes. Open and Close
' do nothing, so a caller can call Update at any time and then read the properties. Update sets
' the safety flags to constants, except for the crane-only and camera-only enables, which it sets
' at random. It reports the crash block at its first position.
Imports Ixrarix.mCoreServices
Imports System.Xml.Serialization

Public Class IxrarixSafetyStatus
    ''' <summary>
    ''' Every flag reads False until the first Update call.
    ''' </summary>
    Private mStatusEmergencyStop As Boolean
    Private mStatusDriveEnableAll As Boolean  'Enable aller Achsen, Kamera und Kranbrücke
    Private mStatusDriveEnableCraneOnly As Boolean  'Enable Kranbrücke
    Private mStatusDriveEnableCamOnly As Boolean  'Enable Kamera
    Private mIsEmergencyRequest As Boolean 'Not-Halt-Bahn-Anforderung
    Private mCrashTrackYellowPhase As Boolean 'gelbe Phase, Bremsung aktiviert, Ausschaltung  4sek vorher
    Private mCrashTrackRedPhase As Boolean 'Rote Phase, Hardware-Aus


    Public ReadOnly Property StatusEmergencyStop As Boolean
        Get
            Return mStatusEmergencyStop
        End Get
    End Property

    Public ReadOnly Property StatusDriveEnableAll As Boolean
        Get
            Return mStatusDriveEnableAll
        End Get
    End Property

    Public ReadOnly Property StatusDriveEnableCraneOnly As Boolean
        Get
            Return mStatusDriveEnableCraneOnly
        End Get
    End Property

    Public ReadOnly Property StatusDriveEnableCamOnly As Boolean
        Get
            Return mStatusDriveEnableCamOnly
        End Get
    End Property

    Public ReadOnly Property IsEmergencyRequest As Boolean
        Get
            Return mIsEmergencyRequest
        End Get
    End Property

    Public ReadOnly Property CrashTrackYellowPhase As Boolean
        Get
            Return mCrashTrackYellowPhase
        End Get
    End Property

    Public ReadOnly Property CrashTrackRedPhase As Boolean
        Get
            Return mCrashTrackRedPhase
        End Get
    End Property

    Public Sub Open()
    End Sub

    Public Sub Close()
    End Sub

    Public Sub Update()
        ' A new Random is made on each call. Next(2) yields 0 or 1, which converts implicitly to
        ' Boolean as False or True, so the crane-only and camera-only enables are drawn separately
        ' and each may be on or off. The other five flags get the same value on every call:
        ' emergency stop and yellow phase are True, the rest are False.
        Dim RandomNumber As New Random
        mStatusEmergencyStop = True
        mStatusDriveEnableAll = False
        mStatusDriveEnableCraneOnly = RandomNumber.Next(2)
        mStatusDriveEnableCamOnly = RandomNumber.Next(2)
        mIsEmergencyRequest = False
        mCrashTrackYellowPhase = True
        mCrashTrackRedPhase = False
    End Sub

End Class

Public Class IxrarixCrashBlockPositionxxx
    Private mIsInPosition1 As Boolean
    Private mIsInPosition2 As Boolean
    Private mIsInPosition3 As Boolean
    Private mIsInPosition4 As Boolean
    Private mIsInPosition5 As Boolean

    Public ReadOnly Property IsInPosition1 As Boolean
        Get
            Return mIsInPosition1
        End Get
    End Property

    Public ReadOnly Property IsInPosition2 As Boolean
        Get
            Return mIsInPosition2
        End Get
    End Property

    Public ReadOnly Property IsInPosition3 As Boolean
        Get
            Return mIsInPosition3
        End Get
    End Property

    Public ReadOnly Property IsInPosition4 As Boolean
        Get
            Return mIsInPosition4
        End Get
    End Property

    Public ReadOnly Property IsInPosition5 As Boolean
        Get
            Return mIsInPosition5
        End Get
    End Property

    Public Sub Open()
    End Sub

    Public Sub Close()
    End Sub

    Public Sub Update()
        ' After Update, exactly one position flag is True, the first.
        mIsInPosition1 = True
        mIsInPosition2 = False
        mIsInPosition3 = False
        mIsInPosition4 = False
        mIsInPosition5 = False
    End Sub

End Class
