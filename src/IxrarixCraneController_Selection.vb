' Default hooks that the crane controller's update cycle and state machine call, which a derived
' crane overrides to drive its real outputs. With these defaults no all-X move is offered, and
' every destination counts as collision-free. The output bit masks are zero, so ORing them into
' mDeviceOutputBits changes nothing.
Partial Public Class IxrarixCraneController

#Region " Methods to implement in derived crane software "

  Protected Overridable Function CanMoveAllX() As eCanMoveAllx
    ' Returning No makes the Selecting state always choose a single-axis Moving state, so
    ' MovingAllX is never entered.
    Return eCanMoveAllx.No
  End Function

  Protected Overridable Sub EstimateCraneFastRunX(ByVal IsCollisionCheckingActive As Boolean)
  End Sub

  Protected Overridable Sub EstimateCooperationWaitX()
  End Sub

  Protected Overridable Function IsDestinationCollisionFree() As Boolean
    ' Returning True lets StartMove proceed without raising a CollisionCondition error.
    Return True
  End Function

  Protected Overridable Sub UpdateWebIO()
  End Sub

  Protected Overridable Sub SetSelectionBitsAxis(ByVal a As Integer)
  End Sub

  Protected Overridable Sub SetSelectionBitsAllX()
  End Sub

  Protected Overridable Sub SetMoveForwardBitsAxis(ByVal a As Integer)
  End Sub

  Protected Overridable Sub SetMoveReverseBitsAxis(ByVal a As Integer)
  End Sub

  Protected Overridable Sub ClearCraneSelectionBits()
  End Sub

  Protected Overridable Sub ClearCraneRunCmdBits()
  End Sub

  Protected Overridable ReadOnly Property OutBitsHupe() As UInteger
    Get
      Return 0
    End Get
  End Property

  Protected Overridable ReadOnly Property OutBitsEnableFastRunning() As UInteger
    Get
      Return 0
    End Get
  End Property

  Protected Overridable ReadOnly Property OutBitsRunFast() As UInteger
    Get
      Return 0
    End Get
  End Property

  ''' <summary>
  ''' Clears the selection, goes idle and writes the outputs at once.
  ''' </summary>
  Protected Overridable Sub SendEmergencyStopBitsImmediately()
    ' Runs from the dead man and supervisor timer handlers, outside the update cycle. Going to
    ' IdleFinished clears the Busy bit and stops every axis stopwatch.
    ClearCraneSelectionBits()
    NewCraneState(eCraneState.IdleFinished)
    UpdateWebIO()
  End Sub

  ''' <summary>
  ''' Called once per update after the outputs are written; cranes with a remote control
  ''' override it.
  ''' </summary>
  Protected Overridable Sub HandleRemoteControlRequest()
  End Sub

#End Region

End Class
