''' <summary>
''' Panel of one crane axis: name, current position and state, the set position entry, the
''' dead man move button and a stop button. The crane controller owns the axis; this control only
''' shows it and writes the set position that the operator types.
''' </summary>
Public Class IxrarixCraneAxis

    Public Event StopButtonClick()
    Public Event SetPositionChanged()

    Public DriveAxisReference As IxrarixDriveAxis
    Public LastPosition As Integer
    Public LastLastPosition As Integer
    Public StartPosition As Integer
    Public JamStartupInhibitCountDown As Byte

    ''' <summary>
    ''' Shows the position and state of the referenced axis. Call on the UI thread.
    ''' </summary>
    Public Sub UpdateGui()
        If Me.DriveAxisReference Is Nothing Then Exit Sub
        With Me.DriveAxisReference
            Me.Label2.Text = .CurrentPosition.ToString & " " & .Unit
            Me.Label4.Text = .MinPos.ToString & " .. " & .MaxPos.ToString
            Me.CheckBox1.Checked = .IsMoving
            Me.CheckBox2.Checked = .DestinationReached
            Me.CheckBox3.Checked = .StopJam
            Me.CheckBox4.Checked = .StopCollision Or .CollisionWait
        End With
    End Sub

    ''' <summary>
    ''' Writes the typed value as the axis' set position. The axis rejects a value outside its
    ''' limits; the text then turns red and no event is raised.
    ''' </summary>
    Private Sub TakeSetPosition()
        If Me.DriveAxisReference Is Nothing Then Exit Sub
        Dim Value As Integer
        Try
            If Not Integer.TryParse(Me.TextBox1.Text, Value) Then Throw New FormatException(Me.TextBox1.Text)
            Me.DriveAxisReference.SetPosition = Value
            Me.TextBox1.ForeColor = SystemColors.WindowText
        Catch ex As Exception
            Me.TextBox1.ForeColor = Color.Red
            Exit Sub
        End Try
        RaiseEvent SetPositionChanged()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.TakeSetPosition()
    End Sub

    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Me.TakeSetPosition()
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        RaiseEvent StopButtonClick()
    End Sub

End Class
