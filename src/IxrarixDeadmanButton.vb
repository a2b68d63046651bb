''' <summary>
''' Provides a button with safe and tactile feel to the use. "Safe" means that an
''' artion will only be initiated if no raise occured following a depression. A "
''' tactile feel" is created by checking the mouse position while polling to verify that the
''' press was intentional. Leaving the button will trigger a release event requiring,
''' if needed, to start a new press. 
''' </summary>
''' <remarks></remarks>
Public Class IxrarixDeadmanButton
    Inherits System.Windows.Forms.Button

    Dim DmState As eDeadmanState = eDeadmanState.Idle
    Dim DoOnceActionFlag As Boolean = False


    ''' <summary>
    ''' Intercpet DeadmanButton methods to show button state for click. Must be polled.
    ''' Action is not running, is 
    ''' running once, or requests a application Reset because Mouse was not pushed
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>If the state DoOnceAction is returned, an application will start the
    ''' action only once. it will keep running the next polling intervals if the 
    ''' button is depressed as it's state remains Confirmed. The immediate action 
    ''' as defined by physics will cause a slide event once the hardware is moving or
    ''' the operator can open the circuit. Logic will cause the state be reset to Idle
    ''' in that case.</remarks>
    Public Function DeadmanState() As eDeadmanState

        ' Tactile: Even if moving the mouse on the button, action is cancelled
        If DmState = eDeadmanState.Confirmed Then
            ' Confirmed is re-checked on every poll. It survives only while the left button is
            ' still down and the cursor is inside the button.
            DmState = eDeadmanState.NotConfirmed
            If MouseButtons = Windows.Forms.MouseButtons.Left Then
                Dim MousePos As Point = MousePosition
                MousePos = Me.PointToClient(MousePos)
                ' PointToClient and then Offset by Location convert screen coordinates into
                ' the parent's client coordinates, the space in which Bounds is expressed.
                MousePos.Offset(Me.Location)
                If Me.Bounds.Contains(MousePos) Then DmState = eDeadmanState.Confirmed
            End If
        End If

        ' Deadman status setup for FactoryMode due to Forms.MouseButton unpredictable
        If DmState = eDeadmanState.Confirmed Then
            If Me.BackColor <> Color.Gold Then
                Me.BackColor = Color.Gold
            End If
        Else
            If Me.BackColor <> SystemColors.Control Then
                Me.BackColor = SystemColors.Control
                Me.UseVisualStyleBackColor = True
            End If
        End If

        ' Return values. Time critical button
        If DoOnceActionFlag Then
            DoOnceActionFlag = False
            If DmState = eDeadmanState.Confirmed Then
                Return eDeadmanState.DoOnceAction
            Else
                Reset() ' Do not waste time running due to user confusion
                Return DmState
            End If
        Else
            Return DmState
        End If

    End Function

    ''' <summary>
    ''' Setup dm button state to idle. CAll as part of ... and 
    ''' in the app OnControlLst event at timer tick
    ''' </summary>
    Public Sub Reset()
        DmState = eDeadmanState.Idle
        DoOnceActionFlag = False
    End Sub

    ''' <summary>
    ''' Intercpet Mouse Down Events
    '''</summary>
    Private Sub BtnMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseDown
        ' A press counts only from Idle, so after a release Reset (or the failed first poll)
        ' must run before the next press confirms.
        If DmState = eDeadmanState.Idle Then
            DmState = eDeadmanState.Confirmed
            DoOnceActionFlag = True
            Me.BackColor = Color.Gold
        End If
    End Sub

    ''' <summary>
    ''' Intercept Mouse Up Events
    ''' </summary>
    Private Sub BtnMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseUp
        ' Release leaves NotConfirmed rather than Idle, so DeadmanState keeps reporting the
        ' release until Reset is called.
        If DmState <> eDeadmanState.Idle Then
            DmState = eDeadmanState.NotConfirmed
            Me.BackColor = SystemColors.Control
            Me.UseVisualStyleBackColor = True
        End If
    End Sub

End Class
