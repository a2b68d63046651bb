''' <summary>
''' The host's part: starts RenmeRix, lists its controllers, shows the selected one as operator
''' panel, opens its setup panel in the diag dialog, clears its errors, polls the hidden ones and logs.
''' </summary>
Public Class MainForm

    Private ReadOnly Setup As RenmeRix.RenmeRixSetup
    ''' <summary>
    ''' Created with the form, but its hooks and MinimumVersion are set in MainForm_Shown before
    ''' Initialize runs, so they are in place during Initialize.
    ''' </summary>
    Private Rix As New RenmeRix
    ''' <summary>
    ''' The controller now hosted in Panel1, or Nothing until the first list selection.
    ''' </summary>
    Private ShownController As RenmeRixler

    Public Sub New(Setup As RenmeRix.RenmeRixSetup)
        InitializeComponent()
        Me.Setup = Setup
        ' A mistake typed into a panel (a number a setup box cannot take) is logged, not fatal.
        AddHandler Application.ThreadException, Sub(sender As Object, e As Threading.ThreadExceptionEventArgs) Me.Log(3, "Example", e.Exception.Message)
    End Sub

    Private Sub Log(Level As Integer, Source As String, Message As String)
        ' Produces lines such as "14:03:05.127 3 Example: text": trailing whitespace is trimmed
        ' and one CRLF is added.
        Dim Line As String = Now.ToString("HH:mm:ss.fff") & " " & Level.ToString & " " & Source & ": " & Message.TrimEnd() & vbCrLf
        Console.Write(Line)
        ' Log is handed to Rix as LogFeeder, so it may be called off the UI thread. The console
        ' write happens on the caller's thread, while the text box append is queued with
        ' BeginInvoke without waiting.
        If Me.InvokeRequired Then
            Me.BeginInvoke(New Action(Sub() Me.TextBox1.AppendText(Line)))
        Else
            Me.TextBox1.AppendText(Line)
        End If
    End Sub

    Private Sub ExecuteRemoteControlRequest()
        With Me.Rix.RemoteControlRequest
            ' Only logs the request read from Rix.RemoteControlRequest. No drive is moved here.
            Me.Log(1, "REMOTECONTROL", .DriveAction.ToString & " " & .DeviceName & " " & .MoveDirection.ToString)
        End With
    End Sub

    Private Sub MainForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Me.Rix.MinimumVersion = 3
        Me.Rix.LogFeeder = AddressOf Me.Log
        Me.Rix.CollisionLogFeeder = Sub(d As tCollisionLogData) Me.Log(2, "COLLISION", d.QuestionedVolumeName & " / " & d.EnvironmentVolumeName & ": " & d.Result.ToString)
        Me.Rix.MainFormReference = Me
        Me.Rix.RemoteControlExecuterFaw = AddressOf Me.ExecuteRemoteControlRequest
        Me.Rix.RemoteControlExecuter = Sub(Name As String, Direction As RenmeRix.eRemoteDirection, Action As RenmeRix.eRemoteAction) Me.Log(1, "REMOTECONTROL", Action.ToString & " " & Name & " " & Direction.ToString)
        Me.Cursor = Cursors.WaitCursor
        ' A failed Initialize is logged rather than thrown. The cursor is reset and the list is
        ' still filled from DriveControllers.
        Try
            Me.Rix.Initialize(Me.Setup)
        Catch ex As Exception
            Me.Log(3, "Example", "Initialize failed: " & ex.Message)
        End Try
        Me.Cursor = Cursors.Default
        ' List positions follow DriveControllers order, which SelectedIndexChanged relies on to
        ' map SelectedIndex back to a controller.
        For Each c As RenmeRixler In Me.Rix.DriveControllers
            Me.ListBox1.Items.Add(c.Name & " (" & c.Model & ")")
        Next
        Me.Timer1.Start()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        ' SelectedIndex is -1 when the selection is cleared.
        If Me.ListBox1.SelectedIndex < 0 Then Exit Sub
        Me.ShowOperatorPanel(Me.Rix.DriveControllers(Me.ListBox1.SelectedIndex))
    End Sub

    Private Sub ShowOperatorPanel(c As RenmeRixler)
        ' The replaced controller is set to Hidden, which makes Timer1 poll it.
        If Me.ShownController IsNot Nothing Then Me.ShownController.Appearance = eAppearance.Hidden
        Me.Panel1.Controls.Clear()
        Me.ShownController = c
        ' The cast throws unless the controller is also a Control.
        Me.Panel1.Controls.Add(CType(c, Control))
        CType(c, Control).Location = New Point(0, 0)
        c.Appearance = eAppearance.OperatorPanel
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If Me.ShownController Is Nothing Then Exit Sub
        Me.Rix.ShowDiagDialog(Me.ShownController)
        ' Re-shows the same controller: it is set Hidden, re-added to Panel1 at 0,0 and set back
        ' to OperatorPanel.
        Me.ShowOperatorPanel(Me.ShownController)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        IxrarixDriveServices.MakeBackupForAllDevices(Me.Rix.DriveControllers)
        Me.Log(1, "Example", "TEDS backups written to " & IxrarixDriveServices.TedsBackupPath)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If Me.ShownController Is Nothing Then Exit Sub
        Me.ShownController.ClearErrors()
        ' The bits are read straight after ClearErrors and shown in hex, e.g. 8192 appears as
        ' "&H2000".
        Me.Log(1, "Example", "ClearErrors on " & Me.ShownController.Name & ", error bits now &H" & Hex(Me.ShownController.DeviceErrorBits))
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        For Each c As RenmeRixler In Me.Rix.DriveControllers
            ' Only Hidden controllers are polled here. The one shown as operator panel is not.
            If c.Appearance = eAppearance.Hidden Then c.UpdateDrive(eDriveAction.GetStatus)
        Next
    End Sub

    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' The timer stops first so that no tick reaches DriveControllers during or after
        ' Rix.Dispose.
        Me.Timer1.Stop()
        Me.Rix.Dispose()
    End Sub

End Class
