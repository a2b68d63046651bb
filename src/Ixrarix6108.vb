<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Ixrarix6108
    Inherits RenmeRixlerBase
#Region "Componenti Form"
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets members of this class attach to these controls with Handles clauses;
    ''' assigning a new object to one of these fields moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Button4 As Button
    Friend WithEvents CheckBox7 As CheckBox
    Friend WithEvents CheckBox6 As CheckBox
    Friend WithEvents CheckBox5 As CheckBox
    Friend WithEvents CheckBox4 As CheckBox
    Friend WithEvents CheckBox11 As CheckBox
    Friend WithEvents CheckBox3 As CheckBox
    Friend WithEvents CheckBox2 As CheckBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents CheckBox8 As CheckBox
    Friend WithEvents CheckBox9 As CheckBox
    Friend WithEvents CheckBox10 As CheckBox
    Friend WithEvents CheckBox13 As CheckBox
    Friend WithEvents CheckBox15 As CheckBox
    Friend WithEvents CheckBox16 As CheckBox
    Friend WithEvents CheckBox17 As CheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents TextBox13 As TextBox
    Friend WithEvents TextBox12 As TextBox
    Friend WithEvents TextBox11 As TextBox
    Friend WithEvents TextBox10 As TextBox
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents Label21 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Button9 As Button
    Friend WithEvents Button10 As Button
    Friend WithEvents TextBox15 As TextBox
    Friend WithEvents TextBox14 As TextBox
    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Button20 As Button
    Friend WithEvents Button21 As Button
    Friend WithEvents Button22 As Button
    Friend WithEvents Button23 As Button
    Friend WithEvents Button24 As Button
    Friend WithEvents Button25 As Button
    Friend WithEvents TrackBar2 As TrackBar
    Friend WithEvents Label8 As Label
    Friend WithEvents Button26 As Button
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents Label231 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel4 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel5 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel6 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel7 As ToolStripStatusLabel
    Friend WithEvents Label227 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Label229 As Label
    Friend WithEvents TextBox17 As TextBox
    Friend WithEvents Label221 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents Label223 As Label
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Button12 As Button
    Friend WithEvents Button13 As Button
    Friend WithEvents Button14 As Button
    Friend WithEvents Button15 As Button
    Friend WithEvents Button16 As Button
    Friend WithEvents Button17 As Button
    Friend WithEvents TrackBar1 As TrackBar
    Friend WithEvents Label132 As Label
    Friend WithEvents Button18 As Button
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Label131 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents StatusStrip2 As StatusStrip
    Friend WithEvents ToolStripStatusLabel11 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel12 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel13 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel14 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel15 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel16 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel17 As ToolStripStatusLabel
    Friend WithEvents Label127 As Label
    Friend WithEvents Label130 As Label
    Friend WithEvents Label129 As Label
    Friend WithEvents TextBox16 As TextBox
    Friend WithEvents Label121 As Label
    Friend WithEvents Label122 As Label
    Friend WithEvents Label124 As Label
    Friend WithEvents Label123 As Label
    Friend WithEvents ImageList2 As ImageList
    Friend WithEvents ImageList1 As ImageList
    ''' <summary>
    ''' Declaring these as WithEvents lets members of this class handle their events with Handles
    ''' clauses, the same as the stock controls.
    ''' </summary>
    Friend WithEvents IxrarixDeadmanButton1 As IxrarixDeadmanButton
    Friend WithEvents IxrarixDeadmanButton2 As IxrarixDeadmanButton

    Friend WithEvents Button8 As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents CheckBox12 As CheckBox
    Friend WithEvents Button7 As Button
    Friend WithEvents CheckBox18 As CheckBox
    Friend WithEvents CheckBox14 As CheckBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Button3 As Button
    ''' <summary>
    ''' These flags start as False, because Boolean fields default to False until something sets
    ''' them.
    ''' </summary>
    Private MustUpdateGuiAfterInitialize As Boolean
    Private MustUpdateGuiAfterGetStatus As Boolean
    Private MustUpdateGuiAfterReadConfig As Boolean
    ''' <summary>
    ''' Both strings are Nothing until first assigned, so any reader must allow for Nothing as well
    ''' as an empty string.
    ''' </summary>
    Private LastGstsAnswer As String
    Private LastRdcfAnswer As String
    ''' <summary>
    ''' UShort holds only 0 to 65535; both readings start at 0.
    ''' </summary>
    Private PotRawP As UShort
    Private PotRawT As UShort
    Private IsErrPotRangeP As Boolean
    Private IsErrPotRangeT As Boolean
    ''' <summary>
    ''' Byte holds only 0 to 255 and starts at 0, so code that divides by or loops over it must
    ''' allow for zero.
    ''' </summary>
    Private NumAxes As Byte
    ''' <summary>
    ''' Dim at class level declares a Private field; it is Nothing until a Stopwatch is assigned.
    ''' </summary>
    Dim stpw As Stopwatch
    Private IsFeatureLimSwitchEnabled As Boolean

    ''' <summary>
    ''' Both fields start as the enum's zero value, which need not be a named member of
    ''' eDriveAction.
    ''' </summary>
    Private RequestedAction As eDriveAction
    Private ReadOnly ActionLock As New Object
    Private TmpAction As eDriveAction

    ''' <summary>
    ''' The panel last chosen through Appearance. Kept apart from the panels' Enabled state, which
    ''' the Enabled property switches.
    ''' </summary>
    Private mAppearance As eAppearance = eAppearance.Hidden


#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()

        ' Bit 512 "not initialized" stays set from construction until InitializeBusHardwareAsync
        ' has read IDFY, RDCF and GSTS. RenmeRix waits for it to clear. A failed IDFY leaves it set.
        SetDeviceError(eErrorBits.DriveNotInitialized)

        ' Panel tick and the one-second watchdog of each bus pass (Ixrarix6108.Panel.vb), and the
        ' worker and stopwatch of the host passes (Ixrarix6108.Bus.vb).
        TickTimer = New Timer
        TickTimer.Interval = 1000
        SupervisorTimer = New System.Timers.Timer
        SupervisorTimer.Interval = 1000
        UpdateAsyncWorker = New System.ComponentModel.BackgroundWorker
        stpw = New Stopwatch

        '-------------------------------------------------------------------
        'User Interface: Must use the same size and location for all panels
        ' Panel1 keeps the size InitializeComponent gave it, already scaled to the font, so the
        ' panels' contents are not clipped where the system font is larger than the design font.
        Panel1.Location = New Point(0, 0)
        Panel2.Location = New Point(0, 0)
        Panel2.Size = Panel1.Size
        Me.Size = Panel1.Size
        Me.Appearance = eAppearance.Hidden

        '-------------------------------------------------------------------------
        'Placeholder for any additional controls and process data in the panels.
        StatusStrip1.ImageList = ImageList2
        StatusStrip2.ImageList = ImageList2
        PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
        PictureBox2.SizeMode = PictureBoxSizeMode.Zoom
    End Sub

    ''' <summary>
    ''' Stores mEnabled, which the operator panel updates read, and switches the operator panels of
    ''' both axes. The setup panel stays usable.
    ''' </summary>
    Public Overrides Property Enabled As Boolean
        Get
            Return mEnabled
        End Get
        Set(ByVal value As Boolean)
            mEnabled = value
            Panel2.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' Operator and status panels share Panel2; the status panel has no Move and Set buttons and
    ''' no tick. The host may poll (CanUpdate) only in Hidden and StatusPanel.
    ''' </summary>
    Public Overrides Property Appearance As eAppearance
        Get
            Return mAppearance
        End Get
        Set(ByVal value As eAppearance)
            mAppearance = value
            If value = eAppearance.OperatorPanel Then
                Panel2.Show()
                Panel1.Hide()
                IxrarixDeadmanButton1.Enabled = True
                IxrarixDeadmanButton2.Enabled = True
                Button18.Enabled = True
                Button26.Enabled = True
                TickTimer.Start()
            ElseIf value = eAppearance.SetupPanel Then
                Panel2.Hide()
                Panel1.Show()
                TickTimer.Start()
            ElseIf value = eAppearance.StatusPanel Then
                Panel2.Show()
                Panel1.Hide()
                IxrarixDeadmanButton1.Enabled = False
                IxrarixDeadmanButton2.Enabled = False
                Button18.Enabled = False
                Button26.Enabled = False
                TickTimer.Stop()
            ElseIf value = eAppearance.Hidden Then
                Panel1.Hide()
                Panel2.Hide()
                TickTimer.Stop()
            Else
                'unknown appearance value
                TickTimer.Stop()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads the config record again (RDCF) for the TEDS backup. If the read fails, the previous
    ''' answer is returned, or Nothing when the config was never read.
    ''' </summary>
    Public Overrides Function ReadTedsBackupString() As String
        DeviceReadConfig()
        Return LastRdcfAnswer
    End Function

End Class
