''' <summary>
''' Crane position unit. It reports the positions of all axes of one crane in a single status
''' command and takes the crane's output bits (DeviceOutputBits) with each update. RenmeRix copies
''' the positions of the units named CRANE1POS..CRANE3POS into the crane process data.
''' Commands: IDFY answers model at 3-6, serial at 7-10, firmware at 11-14 and the axis count in
''' hex at 15-16; GPOS with the output bits as four hex digits answers eight hex digits (signed
''' 32 bit) per axis.
''' </summary>
Public Class Ixrarix6113
    Inherits RenmeRixlerBase

    Private MustUpdateGuiAfterGetStatus As Boolean = False
    Private WithEvents TickTimer As New Windows.Forms.Timer
    Private stpw As New Stopwatch

    Public Sub New()

        InitializeComponent()

        ' Stays set until Initialize has identified the unit and read the positions once.
        Me.SetDeviceError(eCommonErrorBits.ErrNotInitialized)

        Me.Size = Panel1.Size
        Me.Appearance = eAppearance.Hidden
        TickTimer.Interval = 1000

    End Sub

    Public Overrides Property Enabled As Boolean
        Get
            Return mEnabled
        End Get
        Set(value As Boolean)
            mEnabled = value
        End Set
    End Property

    ''' <summary>
    ''' The unit has one panel that serves as status and setup panel; it polls while shown.
    ''' </summary>
    Public Overrides Property Appearance As eAppearance
        Get
            Return MyBase.Appearance
        End Get
        Set(value As eAppearance)
            MyBase.Appearance = value
            If value = eAppearance.Hidden Then
                Panel1.Hide()
                TickTimer.Stop()
            Else
                Panel1.Show()
                TickTimer.Start()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads the identity and the positions once, synchronously: RenmeRix sizes the crane buffer
    ''' from Name and the axis count right after this call.
    ''' </summary>
    Public Overrides Sub Initialize(ByVal DriveSetup As IxrarixDriveDeclaration)

        Dim RemoteAnswer As String = ""
        Dim RemoteError As String = ""

        mModel = DriveSetup.Model
        mName = DriveSetup.Name
        mIpAddress = DriveSetup.IpAddress
        mBusAddress = DriveSetup.BusAddress
        mLongName = DriveSetup.LongName
        mDisplayInformation = DriveSetup.DisplayInformation
        mParentDevice = DriveSetup.ParentDevice
        mBusTimeForStatusUpdate = -1
        If DriveSetup.ConfigData IsNot Nothing Then
            mStaticConfigData = DirectCast(DriveSetup.ConfigData.Clone, String())
        Else
            ReDim mStaticConfigData(-1)
        End If

        For i As Integer = 0 To DriveSetup.Axes.Length - 1
            If DriveSetup.Axes(i).Index <> i Then
                Throw New ArgumentException("XML-File DriveAxis Index mismatch.", "DriveAxis-Index")
            End If
            Dim Axis As New IxrarixDriveAxis
            Axis.mName = DriveSetup.Axes(i).Name
            Axis.mLongName = DriveSetup.Axes(i).LongName
            Axis.mIsReadOnlyAxis = True
            Axis.mUnit = "mm"
            Axis.mMinPos = Integer.MinValue
            Axis.mMaxPos = Integer.MaxValue
            mDriveAxis.Add(Axis)
        Next

        mComInterface.RemoteCmd("#" & mBusAddress & "IDFY" & vbLf, RemoteAnswer, RemoteError)
        If RemoteError <> "" Then
            Log(3, RemoteError)
            mHasCommunicationError = True
            Exit Sub
        End If
        If RemoteAnswer.Length < 17 OrElse RemoteAnswer.Substring(3, 4) <> "6113" Then
            Throw New NotSupportedException("Device is not a model IXRARIX6113. It reports: " & RemoteAnswer)
        End If
        mSerial = RemoteAnswer.Substring(7, 4)
        mFirmware = RemoteAnswer.Substring(11, 4)
        If Integer.Parse(RemoteAnswer.Substring(15, 2), Globalization.NumberStyles.AllowHexSpecifier) <> mDriveAxis.Count Then
            Throw New IndexOutOfRangeException("Number of device axes is " & RemoteAnswer.Substring(15, 2) & ", but DriveSetup configures " & mDriveAxis.Count.ToString)
        End If

        Me.DeviceGetPositions()
        If Not mHasCommunicationError AndAlso (mErrorBits And Not CUInt(eCommonErrorBits.ErrNotInitialized)) = 0 Then
            Me.ClearDeviceError(eCommonErrorBits.ErrNotInitialized)
        End If

    End Sub

    ''' <summary>
    ''' Every action reads the positions and hands the output bits on. It runs on the caller's
    ''' thread, so the crane process data is fresh before the crane controller's own update.
    ''' </summary>
    Public Overrides Function UpdateDrive(ByVal Action As eDriveAction) As Boolean
        If Not Me.CanUpdate Then Return False
        Me.UpdateDriveBus()
        Return True
    End Function

    ''' <summary>
    ''' One bus pass of the host or of the shown panel; the status update feeds the crane data.
    ''' </summary>
    Private Sub UpdateDriveBus()
        stpw.Restart()
        Me.DeviceGetPositions()
        mBusTimeForStatusUpdate = CInt(stpw.ElapsedMilliseconds)
        RaiseEventDriveStatusUpdated(Me)
    End Sub

    Private Sub DeviceGetPositions()

        Dim RemoteAnswer As String = ""
        Dim RemoteError As String = ""

        mComInterface.RemoteCmd("#" & mBusAddress & "GPOS" & (mDeviceOutputBits And &HFFFFUI).ToString("X04") & vbLf, RemoteAnswer, RemoteError)
        If RemoteError <> "" Then
            Log(3, RemoteError)
            mHasCommunicationError = True
            Exit Sub
        End If
        Try
            For i = 0 To mDriveAxis.Count - 1
                mDriveAxis(i).mCurrentPosition = Integer.Parse(RemoteAnswer.Substring(8 * i, 8), Globalization.NumberStyles.AllowHexSpecifier)
            Next
            MustUpdateGuiAfterGetStatus = True
            Me.Invalidate()
        Catch ex As Exception
            Log(3, "Decode error: " & RemoteAnswer)
            RaiseAnswerErrorFlags("ERR:PARM")
        End Try

    End Sub

    Public Overrides Sub ClearErrors()
        Dim RemoteAnswer As String = ""
        Dim RemoteError As String = ""
        If mHasCommunicationError Then
            mComInterface.RemoteCmd("#" & mBusAddress & "IDFY" & vbLf, RemoteAnswer, RemoteError)
            If RemoteError <> "" Then
                Log(3, RemoteError)
                Exit Sub
            End If
            mHasCommunicationError = False
        End If
        mErrorBits = 0UI
    End Sub

    Protected Overrides Sub UpdateAxisBasePoints(ByVal Mode As ePosMode)
    End Sub

    Private Sub TickTimer_Tick(sender As Object, e As EventArgs) Handles TickTimer.Tick
        If mComInterface Is Nothing OrElse mHasCommunicationError Then Exit Sub
        Me.UpdateDriveBus()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.UpdateDriveBus()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.ClearErrors()
        Me.Invalidate()
    End Sub

    Private Sub Ixrarix6113_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If MustUpdateGuiAfterGetStatus Then
            MustUpdateGuiAfterGetStatus = False
            Dim Lines As New List(Of String)
            For i = 0 To mDriveAxis.Count - 1
                Lines.Add(mDriveAxis(i).Name & " = " & mDriveAxis(i).CurrentPosition.ToString & " mm")
            Next
            TextBox1.Lines = Lines.ToArray
            Label2.Text = "Outputs: " & mDeviceOutputBits.ToString("X04")
        End If
        Label3.Text = "Errors: " & mErrorBits.ToString("X04") & If(mHasCommunicationError, ", no communication", "")
    End Sub

    Private Sub Ixrarix6113_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        TickTimer.Stop()
    End Sub

End Class
