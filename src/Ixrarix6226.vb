' Connects the control to a remote digital I/O box and shows its input bits 0 to 11 and output
' bits 10 and 11 as checkboxes on a panel. Initialize takes the box address from the first config
' entry, pings the box, opens the connection and runs a first exchange. Every exchange goes
' through UpdateWebIo, which writes mDeviceOutputBits, reads the inputs and an output read-back,
' and sets error flags. UpdateWebIo is reached from UpdateDrive through a BackgroundWorker, from a
' one-second UI timer and from a button. Results reach the checkboxes only in Paint, through the
' MustUpdateWebIOGuiAfterGetStatus flag that UpdateWebIo sets.
Imports System.Threading
Imports System.Net
Imports System.Math
Imports System.Xml

Public Class Ixrarix6226


#Region " Construction/Destruction stuff "

    ''' <summary>
    ''' Built with an empty string and not connected until Initialize calls Open; the Disposed
    ''' handler closes it.
    ''' </summary>
    Private WebIo As New IxrarixWebIo("")
    ''' <summary>
    ''' Holds the text after the first "=" in ConfigData(0). It is used for both the ping and
    ''' IPAddress.Parse.
    ''' </summary>
    Private WebIoIp As String
    Private DebugDlg As DebugDialog
    Friend mAppearance As eAppearance
    ''' <summary>
    ''' UpdateWebIo sets this flag and Paint clears it, so the checkboxes are refreshed only from
    ''' the paint handler.
    ''' </summary>
    Private MustUpdateWebIOGuiAfterGetStatus As Boolean
    Private DoOnceInitSetPosFromCurrentPos As Boolean = False

    Public Sub New()
        MyBase.New

        'The InitializeComponent() call is required for Windows Forms designer support.
        Call InitializeComponent()

        ' Local code
        Appearance = eAppearance.OperatorPanel

        TickTimer.Interval = 1000% 'Lagre det ? Kanskje repetisjonsraten ganske enkelt kan komme fra devicesetup ?
        ' Assigning to the WithEvents field attaches the DoWork and RunWorkerCompleted handlers.
        UpdateAsyncWorker = New System.ComponentModel.BackgroundWorker


    End Sub

#End Region
#Region " Properties & co "

    Public Overrides Property Enabled() As Boolean
        Get
            Enabled = mEnabled
        End Get
        Set(ByVal value As Boolean)
            mEnabled = value
        End Set
    End Property

    Public Overrides Property Appearance() As eAppearance
        Get
            Appearance = mAppearance
        End Get
        Set(ByVal Value As eAppearance)
            mAppearance = Value

            ' Only StatusPanel, Hidden and unlisted values stop polling. OperatorPanel and
            ' SetupPanel leave the timer in whatever state it is already in.
            If Value = eAppearance.OperatorPanel Then
                Me.Visible = True
            ElseIf Value = eAppearance.SetupPanel Then
                Me.Visible = True
            ElseIf Value = eAppearance.StatusPanel Then
                Me.Visible = True
                TickTimer.Stop()
            ElseIf Value = eAppearance.Hidden Then
                Me.Visible = False
                TickTimer.Stop()
            Else
                TickTimer.Stop()
            End If
        End Set
    End Property

#End Region
#Region " Initialization & co "

    Private Sub Ixrarix6226_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        WebIo.Close()
    End Sub

    Public Overrides Sub Initialize(ByVal DriveSetup As Ixrarix.IxrarixDriveDeclaration)
        Dim ErrorMsg As String = ""
        Dim RetTxt As String = ""


        Me.mModel = DriveSetup.Model
        Me.mName = DriveSetup.Name
        Me.mIpAddress = DriveSetup.IpAddress
        Me.mLongName = DriveSetup.LongName
        Me.mDisplayInformation = DriveSetup.DisplayInformation
        Me.mParentDevice = DriveSetup.ParentDevice
        Me.mSerial = "0000"     ' Must be an invalid Serial (Not 0 or 65535).
        Me.mBusTimeForStatusUpdate = -1
        Me.mStaticConfigData = DriveSetup.ConfigData.Clone

        Dim Index As Integer
        ' For an entry such as "Key=value" the address becomes "value". If there is no "=",
        ' IndexOf returns -1 and Substring(0) keeps the whole entry.
        Index = DriveSetup.ConfigData(0).IndexOf("=")

        WebIoIp = DriveSetup.ConfigData(0).Substring(Index + 1)

        ' Add as many axes as there is in the configuration file.
        For i As Integer = 0 To DriveSetup.Axes.Length - 1
            Dim DAx As New IxrarixDriveAxis
            ' Each axis entry's Index must equal its position. With entries indexed 0 and 2, the
            ' second one throws.
            If DriveSetup.Axes(i).Index = i Then
                DAx.mName = DriveSetup.Axes(i).Name
                DAx.mLongName = DriveSetup.Axes(i).LongName
                Me.mDriveAxis.Add(DAx)
            Else
                Throw New Exception("XML-File DriveAxis Index mismatch.")
            End If

        Next i

        ' Needs at least one axis entry. Axis 0 gets a zero range and zero positions and is marked
        ' as already at its destination.
        mDriveAxis(0).mMinPos = 0
        mDriveAxis(0).mMaxPos = 0
        mDriveAxis(0).mUnit = "-"
        mDriveAxis(0).mTolerance = 0

        mDriveAxis(0).mCurrentPosition = 0
        mDriveAxis(0).mSetPositionFromDevice = 0
        mDriveAxis(0).mSetPositionRequested = 0
        mDriveAxis(0).mDestinationReached = True

        ' Runs before the connection attempt so that a ping or open failure below leaves its flag
        ' set.
        ClearErrors()

        RetTxt = ""

        ' Uses a 600 ms timeout. On failure Open is never tried, and the communication flag keeps
        ' TickTimer polling off until ClearErrors.
        If My.Computer.Network.Ping(WebIoIp, 600) = True Then
            WebIo.Open(System.Net.IPAddress.Parse(WebIoIp), 13314, RetTxt)

            ' Open reports failure through a non-empty RetTxt rather than by throwing.
            If Not RetTxt = "" Then

                mHasCommunicationError = True
                Log(3, RetTxt)

            Else

                Log(1, "Web-IO successfully opened.")
                ' The mask is all ones except the low seven bits, so bits 0 to 6 are cleared
                ' before the first write. For example, &HC7F becomes &HC00.
                mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFFFF80

                UpdateWebIo()
            End If

        Else

            mHasCommunicationError = True

            Log(3, "Web-IO ping failed.")

        End If

        DoOnceInitSetPosFromCurrentPos = True

        TickTimer.Interval = 1000

    End Sub

    Protected Overrides Sub UpdateAxisBasePoints(ByVal Mode As ePosMode)
        ' Not applicable in this control.
    End Sub

#End Region
#Region " Update stuff "

    ' Update drive.
    Public Overrides Function UpdateDrive(ByVal Action As eDriveAction) As Boolean
        ' When updating is not allowed, the method returns False and nothing is queued.
        If CanUpdate Then
            SyncLock ActionLock
                ' There is a single pending slot, so a second call made before the worker takes
                ' the first one replaces it.
                RequestedAction = Action
            End SyncLock
            ' Kick async worker if not busy.
            If UpdateAsyncWorker.IsBusy = False Then UpdateAsyncWorker.RunWorkerAsync()
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Shared between callers and the worker thread and written under ActionLock. Idle means there
    ''' is nothing pending.
    ''' </summary>
    Private RequestedAction As eDriveAction
    Private TmpAction As eDriveAction
    Private ReadOnly ActionLock As New Object

    ' The device bus communication is done through this async worker only.
    ' Otherwise there will be a lot of network errors in the NI Tibus server. 
    ' Maybe because we had several threads trying to communicate over the 
    ' bus. This may cause indeterminate time lapse if bus is busy doing other stuff.
    Private Sub UpdateAsyncWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles UpdateAsyncWorker.DoWork
        ' Process requests until the queue is empty.
        Do Until RequestedAction = eDriveAction.Idle

            ' The request is taken and reset under the lock, so a request stored while
            ' UpdateDriveBusAsync runs survives and makes the loop run again.
            SyncLock ActionLock
                TmpAction = RequestedAction
                RequestedAction = eDriveAction.Idle
            End SyncLock

            ' Reset the bus time stopwatch and supervisor timer.
            stpw.Reset()
            stpw.Start()
            ' If the bus update does not finish within 1000 ms, SupervisorTimer_Elapsed sets device
            ' error &H400.
            SupervisorTimer.Interval = 1000
            ' UpdateDriveBusAsync stops this timer after a successful exchange.
            SupervisorTimer.Start()

            ' Do the updating.
            UpdateDriveBusAsync(TmpAction)

        Loop
    End Sub

    Private Sub UpdateAsyncWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles UpdateAsyncWorker.RunWorkerCompleted
        ' A request stored after the loop ended is picked up here.
        If RequestedAction <> eDriveAction.Idle AndAlso UpdateAsyncWorker.IsBusy = False Then UpdateAsyncWorker.RunWorkerAsync()
    End Sub


    ''' <summary>
    ''' Every action results in the same UpdateWebIo exchange. On success, mBusTimeForStatusUpdate
    ''' receives the elapsed milliseconds since the worker started the stopwatch, for example 120.
    ''' </summary>
    Private Sub UpdateDriveBusAsync(ByVal Action As eDriveAction)

        Try

            UpdateWebIo()

            SupervisorTimer.Stop()

            stpw.Stop()
            mBusTimeForStatusUpdate = stpw.ElapsedMilliseconds

        Catch Ex As System.Exception
            ' An exception is logged and turned into a ProgramError device error instead of
            ' escaping the worker.
            Log(3, "Exception from " & Ex.Source & ", " & Ex.Message)
            SetDeviceError(eDeviceError.ProgramError)
        End Try

        ' Listeners are notified after both success and failure.
        RaiseEventDriveStatusUpdated(Me)

    End Sub

    ''' <summary>
    ''' Clearing the communication flag also lets TickTimer_Tick resume polling.
    ''' </summary>
    Public Overrides Sub ClearErrors()
        mErrorBits = 0
        mHasCommunicationError = False

    End Sub

#End Region
#Region " User interface stuff "


#End Region


    ''' <summary>
    ''' Runs a manual exchange on the UI thread, outside the worker.
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        UpdateWebIo()
    End Sub


    Private Sub CheckBox58_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox58.CheckedChanged

        If CheckBox58.Checked = True Then
            ' Only the stored bits change here. The box receives them on the next exchange.
            mDeviceOutputBits = mDeviceOutputBits Or &H800
        Else
            ' The mask clears only bit 11 (&H800).
            mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFFF7FF
        End If

    End Sub

    Private Sub CheckBox59_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox59.CheckedChanged

        If CheckBox59.Checked = True Then
            mDeviceOutputBits = mDeviceOutputBits Or &H400
        Else
            ' The mask clears only bit 10 (&H400).
            mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFFFBFF
        End If

    End Sub


    Friend Sub UpdateWebIo()
        Dim RetTxt As String
        Dim i As UInteger
        Dim DI As UInteger

        RetTxt = ""
        i = mDeviceOutputBits
        ' The output word is converted to UInteger for WritePorts. An empty RetTxt means success.
        WebIo.WritePorts(i, RetTxt)

        'If Error is zero readio actual outbits
        If (RetTxt = "") Then
            ' Reads only after a successful write. It fills mDeviceInputBits with the inputs and
            ' DI with the outputs as the box reports them.
            WebIo.ReadPorts(mDeviceInputBits, DI, RetTxt)
        End If

        If Not (RetTxt = "") Then
            Log(3, RetTxt)
            Me.HasCommunicationError = True
        End If

        ' The read-back is compared with the value just written. Any difference sets the read-back
        ' device error.
        If (DI <> i) Then
            RetTxt = "Web-IO read back outbits are inconsistent."
            Log(3, RetTxt)
            SetDeviceError(eSpecificErrorBits.ErrorWebIODataReadback)
        End If


        ' The checkboxes are not touched here because this can run on the worker thread.
        ' Invalidate leads to Paint, which applies the new bits.
        MustUpdateWebIOGuiAfterGetStatus = True
        Invalidate()
    End Sub


    Private Sub UpdateGuiWebInBits()
        ' Input bit n maps to CheckBox(30+n). For example, &H5 checks CheckBox30 and CheckBox32
        ' and clears the other ten.
        If (mDeviceInputBits And &H1) = 0 Then
            Me.CheckBox30.Checked = False
        Else
            Me.CheckBox30.Checked = True
        End If

        If (mDeviceInputBits And &H2) = 0 Then
            Me.CheckBox31.Checked = False
        Else
            Me.CheckBox31.Checked = True
        End If

        If (mDeviceInputBits And &H4) = 0 Then
            Me.CheckBox32.Checked = False
        Else
            Me.CheckBox32.Checked = True
        End If

        If (mDeviceInputBits And &H8) = 0 Then
            Me.CheckBox33.Checked = False
        Else
            Me.CheckBox33.Checked = True
        End If

        If (mDeviceInputBits And &H10) = 0 Then
            Me.CheckBox34.Checked = False
        Else
            Me.CheckBox34.Checked = True
        End If

        If (mDeviceInputBits And &H20) = 0 Then
            Me.CheckBox35.Checked = False
        Else
            Me.CheckBox35.Checked = True
        End If

        If (mDeviceInputBits And &H40) = 0 Then
            Me.CheckBox36.Checked = False
        Else
            Me.CheckBox36.Checked = True
        End If

        If (mDeviceInputBits And &H80) = 0 Then
            Me.CheckBox37.Checked = False
        Else
            Me.CheckBox37.Checked = True
        End If

        If (mDeviceInputBits And &H100) = 0 Then
            Me.CheckBox38.Checked = False
        Else
            Me.CheckBox38.Checked = True
        End If

        If (mDeviceInputBits And &H200) = 0 Then
            Me.CheckBox39.Checked = False
        Else
            Me.CheckBox39.Checked = True
        End If

        If (mDeviceInputBits And &H400) = 0 Then
            Me.CheckBox40.Checked = False
        Else
            Me.CheckBox40.Checked = True
        End If

        If (mDeviceInputBits And &H800) = 0 Then
            Me.CheckBox41.Checked = False
        Else
            Me.CheckBox41.Checked = True
        End If

    End Sub


    Private Sub UpdateGuiWebOutBits()
        ' Setting Checked raises the CheckedChanged handlers, which write the same bit back, so
        ' mDeviceOutputBits is unchanged.
        If (mDeviceOutputBits And &H400) = 0 Then
            Me.CheckBox59.Checked = False
        Else
            Me.CheckBox59.Checked = True
        End If
        If (mDeviceOutputBits And &H800) = 0 Then
            Me.CheckBox58.Checked = False
        Else
            Me.CheckBox58.Checked = True
        End If

    End Sub



#Region "Timer"
    Private WithEvents TickTimer As New System.Windows.Forms.Timer
    Private WithEvents SupervisorTimer As New System.Timers.Timer
    Private WithEvents UpdateAsyncWorker As System.ComponentModel.BackgroundWorker
    Private stpw As New Stopwatch


    ''' <summary>
    ''' This checkbox switches the one-second self-polling on and off.
    ''' </summary>
    Private Sub CheckBox10_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox10.CheckedChanged
        If CheckBox10.Checked = True Then
            TickTimer.Start()
        Else
            TickTimer.Stop()
        End If
    End Sub

    ''' <summary>
    ''' The panel polls the box itself, as the host does not poll a shown panel.
    ''' </summary>
    Private Sub TickTimer_Tick(sender As Object, e As EventArgs) Handles TickTimer.Tick
        ' The Forms timer ticks on the UI thread and calls UpdateDriveBusAsync directly instead of
        ' going through the worker. Polling is skipped while a communication error is flagged.
        If Not mHasCommunicationError Then UpdateDriveBusAsync(eDriveAction.GetStatus)
    End Sub

    Private LastOutputBits As UInteger = 0

#End Region

    Private Sub Ixrarix6226_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

        If MustUpdateWebIOGuiAfterGetStatus Then
            ' The flag is cleared before the refresh, so a new UpdateWebIo during the refresh
            ' schedules another one.
            Me.MustUpdateWebIOGuiAfterGetStatus = False

            UpdateGuiWebInBits()
            UpdateGuiWebOutBits()

        End If

    End Sub

    ''' <summary>
    ''' Fires only if an exchange has not stopped it within 1000 ms. It then stops itself, so each
    ''' arming sets InvokeTimeout at most once.
    ''' </summary>
    Private Sub SupervisorTimer_Elapsed(sender As Object, e As EventArgs) Handles SupervisorTimer.Elapsed
        SetDeviceError(eDeviceError.InvokeTimeout)
        SupervisorTimer.Stop()
    End Sub

    ''' <summary>
    ''' A second Disposed handler, alongside the one that closes the connection, that stops and
    ''' releases the timers and the worker.
    ''' </summary>
    Private Sub Ixrarix6226_DisposedWorker(sender As Object, e As EventArgs) Handles Me.Disposed
        TickTimer.Stop()
        SupervisorTimer.Stop()
        TickTimer.Dispose()
        SupervisorTimer.Dispose()
        UpdateAsyncWorker.Dispose()
    End Sub
End Class
