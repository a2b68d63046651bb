Partial Public Class IxrarixCraneController

#Region " Methods to implement in derived crane software "

  ''' <summary>
  ''' The base crane never moves the X axes together; derived cranes override this.
  ''' </summary>
  Protected Overridable Function CanMoveAllX() As eCanMoveAllx
    Return eCanMoveAllx.No
  End Function

#End Region

End Class
