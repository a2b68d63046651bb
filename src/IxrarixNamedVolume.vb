''' <summary>
''' Class to represent a 3-dimensional volume in the coordinate system
''' of an WCR environment. It is usually named by the construction element
''' which shall act as the volume shape.
''' </summary>
Public Class IxrarixNamedVolume

    ''' <summary>
    ''' Owner identifies the unit with which the volume named will be associated.
    ''' The object delivering the Volume for other components must set in for 
    ''' the receivers to eventually associate a volume with a component.
    ''' It is empty as classes built for an environment configuration.
    ''' </summary>
    Public Owner As String = ""


    ''' <summary>
    ''' The name of a coordinate volume. This shall be a unique identifier
    ''' at least within the area of an Owner.
    ''' </summary>
    Public Name As String


    ''' <summary>
    ''' A volume may stay fix in the coordinate system or it may belong to
    ''' a moving object. The instance may change this property. The producer
    ''' collects its current value in a set of modules or individual structs.
    ''' </summary>
    Public IsStatic As Boolean


    ''' <summary>
    ''' The minimum XYZ-coordinate of a volume in the currently defined position.
    ''' While operating moving elements in the environment, this shall represent the
    ''' EXACT present position during operation, normally == BASEGLOBAL but can be moved by PLC,RCU.
    ''' </summary>
    Public Min As IxrarixPoint


    ''' <summary>
    ''' The maximum XYZ-coordinate of a volume in the currently defined position.
    ''' While operating moving elements in the environment, this shall represent the
    ''' EXACT present position during operation, normally == BASEGLOBAL but can be moved by PLC,RCU.
    ''' </summary>
    Public Max As IxrarixPoint

    ''' <summary>
    ''' The maximum XYZ-coordinate of a volume at the selected subsequent postion,
    ''' not yet reached. If no position is selected, it shall equal BASEGLOBAL.
    ''' It shall be the maximum spatial extention at the Selected postion before a move is completed
    ''' </summary>
    Public TargetMin As IxrarixPoint


    ''' <summary>
    ''' The maximum XYZ-coordinate of a volume at the selected subsequent postion,
    ''' not yet reached. If no position is selected, it shall equal BASEGLOBAL.
    ''' It shall be the maximum spatial extention at the Selected postion before a move is completed.
    ''' </summary>
    Public TargetMax As IxrarixPoint

    ''' <summary>
    ''' A volume shall be elongated to determine collision for crane collision on crossing axes.
    ''' The default elongation factor depends from unit selection (mm, m, ft, ...). It is captured
    ''' as a parameter elongation. The evaluating process
    ''' </summary>
    Public ElongatedMin As IxrarixPoint


    ''' <summary>
    ''' A volume shall be elongated to determine collision for crane collision on crossing axes.
    ''' The default elongation factor depends from unit selection (mm, m, ft, ...). It is captured
    ''' as a parameter elongation. The evaluating process
    ''' </summary>
    Public ElongatedMax As IxrarixPoint


    ''' <summary>
    ''' Constructor, the constructor will not validate to overly as the Owner name is not defined
    ''' at the Volume but at the destination entity. Values can be 
    ''' </summary>
    ''' <param name="BodyName"></param>
    ''' <param name="Xmini"></param>
    ''' <param name="Ymini"></param>
    ''' <param name="Zmini"></param>
    ''' <param name="Xmaxi"></param>
    ''' <param name="Ymaxi"></param>
    ''' <param name="Zmaxi"></param>
    Public Sub New(ByVal BodyName As String, _
                   ByVal Xmini As Integer, ByVal Ymini As Integer, ByVal Zmini As Integer, _
                   ByVal Xmaxi As Integer, ByVal Ymaxi As Integer, ByVal Zmaxi As Integer)

        ' Min and Max are taken as given and never swapped. Intersect treats each axis as the
        ' closed range Min..Max, so callers must pass Min no greater than Max on every axis.
        Name = BodyName
        IsStatic = True
        Min.X = Xmini
        Max.X = Xmaxi
        Min.Y = Ymini
        Max.Y = Ymaxi
        Min.Z = Zmini
        Max.Z = Zmaxi

        ' Copy elongated and target volumes from masters
        Me.TargetMin = Me.Min
        ' Target and elongated bounds start equal to Min/Max, so all three intersect modes
        ' agree until Elongate is called or a target is assigned.
        Me.TargetMax = Me.Max
        Me.ElongatedMin = Me.Min
        Me.ElongatedMax = Me.Max

    End Sub

    ''' <summary>
    ''' Constructor, the constructor will not validate to overly as the Owner name is not defined
    ''' at the Volume but at the destination entity. Values can be 
    ''' </summary>
    Public Sub New()
        ' Min, Max, the target bounds and the elongated bounds keep their default values here;
        ' only Owner, Name and IsStatic are set.
        Me.Owner = ""
        Me.Name = ""
        Me.IsStatic = True
    End Sub

    ''' <summary>
    ''' Constructor, values can be 
    ''' </summary>
    ''' <param name="NameDimensionString"></param>
    Public Sub New(ByVal NameDimensionString As String)

        Me.Owner = ""
        Me.Name = ""
        ' Owner and Name are set first, so if Parse throws FormatException, the object is left
        ' with empty strings.
        Me.Parse(NameDimensionString)

        ' Copy elongated and target volumes from masters
        Me.TargetMin = Me.Min
        ' Parse sets only Name, Min and Max, so the target and elongated bounds are copied
        ' here. A later direct call to Parse leaves them at their old values.
        Me.TargetMax = Me.Max
        Me.ElongatedMin = Me.Min
        Me.ElongatedMax = Me.Max

    End Sub

    ''' <summary>
    ''' Create a copy of a volume
    ''' </summary>
    Public Sub New(ByVal CloneVol As IxrarixNamedVolume)
        Me.Owner = CloneVol.Owner
        Me.Name = CloneVol.Name
        Me.IsStatic = CloneVol.IsStatic
        Me.Min = CloneVol.Min
        Me.Max = CloneVol.Max
        Me.TargetMin = CloneVol.TargetMin
        Me.TargetMax = CloneVol.TargetMax
        Me.ElongatedMin = CloneVol.ElongatedMin
        Me.ElongatedMax = CloneVol.ElongatedMax
    End Sub

    ''' <summary>
    ''' Dedicated constructor for the servo drive application
    ''' </summary>
    ''' <param name="NameDimensionString">Format BodiName; (int)Xmin, (int)Ymin, (int)Zmin; (int)Xmax, (int)Ymax, (int)Zmax</param>
    ''' <remarks>Format must be: BodiName; (int)Xmin, (int)Ymin, (int)Zmin; (int)Xmax, (int)Ymax, (int)Zmax</remarks>
    Public Sub Parse(ByVal NameDimensionString As String)

        ' Split into 3 parts
        Dim fields() As String = NameDimensionString.Split(";")
        ' Exactly two ';' are required, so the name itself cannot contain ';'. For example,
        ' "Truss; 0,0,0; 100,200,50" gives a name, the Min text and the Max text.
        If fields.Length <> 3 Then Throw New System.FormatException("Missing arguments at " & NameDimensionString)
        ' Only spaces are trimmed; tabs or line breaks stay in the name and in the point
        ' texts.
        Me.Name = fields(0).Trim(" ")
        fields(1) = fields(1).Trim(" ")
        fields(2) = fields(2).Trim(" ")

        Me.Min = IxrarixPoint.Parse(fields(1))
        Me.Max = IxrarixPoint.Parse(fields(2))

    End Sub


    ''' <summary>
    ''' Elongate the volume (only positive direction functional)
    ''' </summary>
    ''' <param name="Elongation"></param>
    Public Sub Elongate(ByVal Elongation As IxrarixPoint)

        ' copy
        ElongatedMin = Min
        ' Elongation always starts again from Min/Max, so repeated calls replace the result
        ' rather than accumulating it.
        ElongatedMax = Max

        ' Each axis is extended on one side only. Zero or a positive value raises the max; a
        ' negative value lowers the min. Example: X range 0..100 with Elongation.X = -30 gives
        ' -30..100, and with +30 gives 0..130.
        If Elongation.X >= 0 Then
            Me.ElongatedMax.X = Me.Max.X + Elongation.X
        Else
            Me.ElongatedMin.X = Me.Min.X + Elongation.X
        End If
        If Elongation.Y >= 0 Then
            Me.ElongatedMax.Y = Me.Max.Y + Elongation.Y
        Else
            Me.ElongatedMin.Y = Me.Min.Y + Elongation.Y
        End If

        If Elongation.Z >= 0 Then
            Me.ElongatedMax.Z = Me.Max.Z + Elongation.Z
        Else
            Me.ElongatedMin.Z = Me.Min.Z + Elongation.Z
        End If

    End Sub

    ''' <summary>
    ''' Check if two volumes intersect
    ''' </summary>
    ''' <param name="v1"></param>
    ''' <param name="v2"></param>
    Public Shared Function Intersect(ByVal v1 As IxrarixNamedVolume, ByVal v2 As IxrarixNamedVolume) As Boolean
        Return Intersect(v1, v2, eIntersectMode.BasicBodies)
    End Function


    ''' <summary>
    ''' Check if two volumes intersect
    ''' </summary>
    ''' <param name="v1"></param>
    ''' <param name="v2"></param>
    Public Shared Function Intersect(ByVal v1 As IxrarixNamedVolume, ByVal v2 As IxrarixNamedVolume, ByVal Mode As eIntersectMode) As Boolean
        Dim x_insect, y_insect, z_insect As Boolean
        ' The test uses closed ranges, so faces that only touch count as intersecting: X
        ' 0..100 against 100..200 overlaps. A Mode other than the three listed leaves all
        ' flags False, and the result is False.
        If Mode = eIntersectMode.BasicBodies Then

            ' Over and under check
            x_insect = (v1.Max.X >= v2.Min.X) AndAlso (v1.Min.X <= v2.Max.X)
            y_insect = (v1.Max.Y >= v2.Min.Y) AndAlso (v1.Min.Y <= v2.Max.Y)
            z_insect = (v1.Max.Z >= v2.Min.Z) AndAlso (v1.Min.Z <= v2.Max.Z)

        ElseIf Mode = eIntersectMode.TargetBodies Then

            ' Over and under check
            x_insect = (v1.TargetMax.X >= v2.TargetMin.X) AndAlso (v1.TargetMin.X <= v2.TargetMax.X)
            y_insect = (v1.TargetMax.Y >= v2.TargetMin.Y) AndAlso (v1.TargetMin.Y <= v2.TargetMax.Y)
            z_insect = (v1.TargetMax.Z >= v2.TargetMin.Z) AndAlso (v1.TargetMin.Z <= v2.TargetMax.Z)

        ElseIf Mode = eIntersectMode.ElongatedBodies Then
            ' Over and under check
            x_insect = (v1.ElongatedMax.X >= v2.ElongatedMin.X) AndAlso (v1.ElongatedMin.X <= v2.ElongatedMax.X)
            y_insect = (v1.ElongatedMax.Y >= v2.ElongatedMin.Y) AndAlso (v1.ElongatedMin.Y <= v2.ElongatedMax.Y)
            z_insect = (v1.ElongatedMax.Z >= v2.ElongatedMin.Z) AndAlso (v1.ElongatedMin.Z <= v2.ElongatedMax.Z)
        End If

        Return (x_insect And y_insect And z_insect)

    End Function

    ''' <summary>
    ''' Return true, if owner names in the group and owner of the item match
    ''' </summary>
    Public Shared Function OwnerMatch(ByVal Group() As IxrarixNamedVolume, ByVal Item As IxrarixNamedVolume) As Boolean
        Dim i As Integer
        ' An empty group returns False. Volumes whose Owner was never set all carry "" and so
        ' match one another.
        For i = 0 To Group.Length - 1
            If Group(i).Owner = Item.Owner Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Return true, if volume owner names matchn
    ''' </summary>
    Public Shared Function OwnerMatch(ByVal Item1 As IxrarixNamedVolume, ByVal Item2 As IxrarixNamedVolume) As Boolean
        If Item1.Owner = Item2.Owner Then Return True Else Return False
    End Function

End Class
