Imports System.Math

''' <summary>
''' This class provides an aid to evaluate roots in numerical problems 
''' and interpolation between different values with 2nd oder
''' </summary>
''' <remarks></remarks>
Public Class IxrarixPolynom2ndOrder

    ' Parameters/Coeffients of polynomial of second order
    Dim mA0 As Double
    Dim mA1 As Double
    Dim mA2 As Double


    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="A0"></param>
    ''' <param name="A1"></param>
    ''' <param name="A2"></param>
    Public Sub New(ByVal A0 As Double, ByVal A1 As Double, ByVal A2 As Double)
        ' Copy values to local variables
        mA0 = A0
        mA1 = A1
        mA2 = A2
    End Sub

    ''' <summary>
    ''' Return value y for a position x of variable
    ''' </summary>
    Public Function Val(ByVal x As Double) As Double
        ' y = A0 + A1*x + A2*x^2.
        Return mA0 + mA1 * x + mA2 * Pow(x, 2)
    End Function

    ''' <summary>
    ''' Return to x-position for a value y assuming multiple roots
    ''' </summary>
    Public Function InvVal1(ByVal y As Double) As Double
        Dim p, q As Double
        ' Solved by completing the square: x = -p ± Sqrt((y - A0)/A2 + p^2), with p =
        ' A1/(2*A2). Example: A0 = 0, A1 = 0, A2 = 1, y = 4 gives 2 here and -2 in InvVal2. A2
        ' = 0 leaves the linear root (y - A0)/A1, and a negative q gives NaN.
        If mA2 = 0 Then Return (y - mA0) / mA1
        p = mA1 / 2 / mA2
        q = (y - mA0) / mA2 + Pow(p, 2)
        Return -p + Sqrt(q)
    End Function

    ''' <summary>
    ''' Return to x-position for a value y assuming multiple roots
    ''' </summary>
    Public Function InvVal2(ByVal y As Double) As Double
        Dim p, q As Double
        If mA2 = 0 Then Return (y - mA0) / mA1
        p = mA1 / 2 / mA2
        q = (y - mA0) / mA2 + Pow(p, 2)
        Return -p - Sqrt(q)
    End Function

End Class
