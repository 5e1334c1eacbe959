Option Explicit On

Imports ICAOCommon
Imports IronCADCOMInterop

Module Utils

    Public Sub ApplyIntellishapeProperties(ByVal pIntellishape As Object, Optional ByVal pSolidSC As Object = Nothing)
        ' This subroutine takes the color imparted to the IntelliShape and applies
        ' this color to the variables controlling the colors in the cresol component
        ' of the solid component.

        Dim pSolid As Object

        ' A caller-supplied component skips the lookup by shape type.
        pSolid = pSolidSC
        If Not pIntellishape Is Nothing Then
            If pSolid Is Nothing Then
                ' Sweep shapes read their solid component, and a solid shape reads its
                ' cross-section component. Other types leave nothing to set.
                Select Case pIntellishape.Type
                    Case IronCADCOMInterop.EyeShapeTypes.eyeConstantSectionSweepASC,
                         IronCADCOMInterop.EyeShapeTypes.eyeConstantSectionSweepPSC,
                         IronCADCOMInterop.EyeShapeTypes.eyeConstantSectionSweepSC
                        pSolid = pIntellishape.Components(IronCADCOMInterop.EyeShapeComponentTypes.eyeSolidComponent).Item(1)
                    Case IronCADCOMInterop.EyeShapeTypes.eyeSolidSC
                        pSolid = pIntellishape.Components(IronCADCOMInterop.EyeShapeComponentTypes.eyeCrossSectionComponent).Item(1)
                    Case Else
                        pSolid = Nothing
                End Select
            End If

            If Not pSolid Is Nothing Then
                pSolid.Variable(IronCADCOMInterop.EyeSolidComponentVariables.eyeSideColor).Value = IronCADCOMInterop.EyeActivatedEditHandles.eyeActivatedEditHandles_NotSet
            End If
        End If

    End Sub

    Public Sub SetShapeAndLinkNames(ByVal pShape As Object, ByVal Name As String)
        ' This subroutine sets all the links names to be the same as the argument string passed in

        Dim pLinks As Object
        Dim i As Short
        Dim intCount As Short

        If Not pShape Is Nothing Then
            pShape.Name = Name
            pLinks = pShape.Links(True)

            If Not pLinks Is Nothing Then
                intCount = pLinks.Count

                ' The count is read once, before renaming, and held in a Short.
                For i = 1 To intCount
                    pLinks.Item(i).Name = Name
                Next i
            End If
        End If

    End Sub


    Public Sub RemoveAllChildShapes(ByVal pPart As Object)
        ' This subroutine removes all of the child Components (Shapes) from
        ' the passed in Part

        Dim SceneUtils As New SceneUtils
        Dim i As Short
        Dim pShapes As Object
        Dim pHist As Object
        Dim pShape As Object
        Dim intCount As Short

        pHist = SceneUtils.GetShapeHistory(pPart)
        pShapes = pHist.Shapes
        intCount = pShapes.Count
        'Remove from end so that Index numbers are preserved

        For i = 1 To intCount
            ' For i = 1 this takes index intCount, counting down to 1. Removing from the end keeps
            ' the lower indexes valid. An empty history skips the loop. The count is held in a
            ' Short, so more than 32767 children overflow.
            pShape = pShapes.Item(intCount - i + 1)
            If Not pShape Is Nothing Then
                pShapes.Remove(pShape)
            End If
        Next i
    End Sub

    ''' <summary>
    ''' objPage must refer to the current page before either conversion is called.
    ''' </summary>
    Public Function InchesToPageUnits(ByVal dblValue As Double) As Double
        ' This function converts a value from inches to the current page units.

        InchesToPageUnits = (New UnitUtils).ConvertUnits(objPage, dblValue, UnitUtils.ICUnit.icInches, UnitUtils.ICUnit.icPageUnit)

    End Function

    Public Function PageUnitsToCent(ByVal dblValue As Double) As Double
        ' This function converts a value from the current page units to centimeters.

        PageUnitsToCent = (New UnitUtils).ConvertUnits(objPage, dblValue, UnitUtils.ICUnit.icPageUnit, UnitUtils.ICUnit.icCentimeters)

    End Function

    Public Sub setPosition(ByVal objCrossSection As Object, ByVal dblXPos As Double, ByVal dblYPos As Double, ByVal dblZpos As Double, ByVal dblYRot As Double, ByVal dblAngle As Double)

        Dim pPosition As Object

        ' Item(1) assumes the shape already has a position component. X and Z rotation are always
        ' zeroed, so only the Y axis term and the angle come from the caller.
        pPosition = objCrossSection.Components(IronCADCOMInterop.EyeShapeComponentTypes.eyePositionAndAnchorComponent).Item(1)
        pPosition.Variable(IronCADCOMInterop.EyePositionAndAnchorComponentVariables.eyeXposition).Value = dblXPos
        pPosition.Variable(IronCADCOMInterop.EyePositionAndAnchorComponentVariables.eyeYposition).Value = dblYPos
        pPosition.Variable(IronCADCOMInterop.EyePositionAndAnchorComponentVariables.eyeZposition).Value = dblZpos
        pPosition.Variable(IronCADCOMInterop.EyePositionAndAnchorComponentVariables.eyeXrotation).Value = 0
        pPosition.Variable(IronCADCOMInterop.EyePositionAndAnchorComponentVariables.eyeYrotation).Value = dblYRot
        pPosition.Variable(IronCADCOMInterop.EyePositionAndAnchorComponentVariables.eyeZrotation).Value = 0
        pPosition.Variable(IronCADCOMInterop.EyePositionAndAnchorComponentVariables.eyeRotationAngle).Value = dblAngle

    End Sub

    Public Sub setPosition(ByVal objShape As Object, ByVal tPosition As ICAOCommon.Globals_Renamed.typShapeOrientation)
        Shapes.SetPosition(objShape, tPosition)
    End Sub

    Public Function GetThreadLength(ByVal dblNominalSize As Double, ByVal dblFastenerLength As Double, ByVal bMetric As Boolean) As Double
        ' This function returns the relief thread length of a given screw

        If bMetric = False Then
            ' Inputs are in inches. Short parts, and parts where 2D plus the allowance would
            ' exceed the length, are threaded over the full length. Example: D = 0.25, L = 2 gives
            ' 2*0.25 + 0.25 = 0.75; with L = 0.5 the whole 0.5 is threaded.
            If dblFastenerLength <= 1 / 4 Or (2 * dblNominalSize + 1 / 4) > dblFastenerLength Then
                GetThreadLength = dblFastenerLength
            ElseIf dblFastenerLength <= 6 Then
                GetThreadLength = 2 * dblNominalSize + 1 / 4
            Else
                GetThreadLength = 2 * dblNominalSize + 1 / 2
            End If
        ElseIf bMetric = True Then
            ' Metric limits and allowances are millimetres divided by 25.4. The steps are 6 mm up
            ' to 125 mm, 12 mm up to 200 mm, and 25 mm beyond. Example: M10 at 50 mm gives
            ' 2*0.3937 + 0.2362 = 1.0236 in, about 26 mm.
            If dblFastenerLength <= 6 / 25.4 Or (2 * dblNominalSize + 6 / 25.4) > dblFastenerLength Then
                GetThreadLength = dblFastenerLength
            ElseIf dblFastenerLength <= (125 / 25.4) Then
                GetThreadLength = 2 * dblNominalSize + 6 / 25.4
            ElseIf dblFastenerLength > (125 / 25.4) And dblFastenerLength <= (200 / 25.4) Then
                GetThreadLength = 2 * dblNominalSize + 12 / 25.4
            ElseIf dblFastenerLength > (200 / 25.4) Then
                GetThreadLength = 2 * dblNominalSize + 25 / 25.4
            End If
        End If

    End Function

    Public Function GetClassID(ByVal intFastener As Short) As String
        ' This function returns the Class ID for the specified fastener type

        Select Case intFastener
            Case FASTENER_BOLT
                GetClassID = "{84A3A529-532E-4a96-AA5B-DD95115A5783}"
            Case FASTENER_SCREW
                GetClassID = "{3E10C769-F515-4BF9-9D6A-DAA8FA5EB7AA}"
            Case FASTENER_NUT
                GetClassID = "{952CDFC8-B41D-4341-B7E8-E5675F0952FA}"
            Case FASTENER_WASHER
                GetClassID = "{C59A7337-E7BA-4021-99A5-E8C4B53A3862}"
            Case FASTENER_PIN
                GetClassID = "{29690A20-E91E-4027-B092-ECB4E4DB1254}"
            Case FASTENER_RING
                GetClassID = "{98B133CB-9F8D-445E-99E2-2CEF1A8E29CB}"
            Case Else
                ' Types outside 0-5 return an empty string rather than raising.
                GetClassID = String.Empty
        End Select

    End Function

    Public Sub SetBehavior(ByVal objShape As Object, ByVal strClassID As String)
        ' This subroutine sets the Class ID of the passed in object to the specified ClassID

        Dim objBehavior As Object
        Dim pAddOn As Object

        ' The first existing component is reused so repeated calls do not stack extra behaviour
        ' components.
        If objShape.Components(IronCADCOMInterop.EyeShapeComponentTypes.eyeBehaviorComponent).Count = 0 Then
            objBehavior = objShape.Components(IronCADCOMInterop.EyeShapeComponentTypes.eyeBehaviorComponent).Add
        Else
            objBehavior = objShape.Components(IronCADCOMInterop.EyeShapeComponentTypes.eyeBehaviorComponent).Item(1)
        End If
        objBehavior.Variable(IronCADCOMInterop.EyeBehaviorComponentVariables.eyeObjectSpecificBehaviors).Value = 5

        ' Create an AddOn component
        If objShape.Components(IronCADCOMInterop.EyeShapeComponentTypes.eyeAddOnComponent).Count = 0 Then
            pAddOn = objShape.Components(IronCADCOMInterop.EyeShapeComponentTypes.eyeAddOnComponent).Add
        Else
            pAddOn = objShape.Components(IronCADCOMInterop.EyeShapeComponentTypes.eyeAddOnComponent).Item(1)
        End If

        ' An empty string from GetClassID for an unknown type is written as is.
        pAddOn.Variable(IronCADCOMInterop.EyeAddOnComponentVariables.eyeCAAClassIID).Value = strClassID


    End Sub

    Public Function GetUniqueID() As Integer
        ' This routine will return a value based on the current system time that will be unique
        ' on an interval no less than 1/100th of a second.
        'http://www.devx.com/vb2themax/Tip/19499

        Dim intRandom As Integer, lngValue As Integer

        ' Randomize with no argument reseeds from the system timer on every call.
        Randomize()
        intRandom = Int(Rnd() * 100)
        ' Timer is seconds since midnight, and CInt rounds it to a hundredth of a second before the
        ' 0-99 random part is added. Example: 3600.4 s gives 36004000 to 36004099. The result resets
        ' every midnight.
        lngValue = CInt(DateAndTime.Timer * 100) * 100 + intRandom
        Return lngValue

    End Function

    Public Sub StoreVariable(ByVal objShape As Object, ByVal intVariable As Short, ByVal strValue As String)
        ' This subroutine stores the specified variable in the Add On On00=strValue
        ' with the passed in Shape

        Dim objAddOn As Object

        If objShape.Components(IronCADCOMInterop.EyeShapeComponentTypes.eyeVariableGroup).Count = 0 Then
            objAddOn = objShape.Components(IronCADCOMInterop.EyeShapeComponentTypes.eyeVariableGroup).Add
        Else
            objAddOn = objShape.Components(IronCADCOMInterop.EyeShapeComponentTypes.eyeVariableGroup).Item(1)
        End If
        ' CDbl throws on a non-numeric or empty string, and nothing is stored then.
        objAddOn.Variable(1, intVariable).Value = CDbl(strValue)

    End Sub

    Public Function GetVariable(ByVal objShape As Object, ByVal intVariable As Short) As Double
        ' This function returns the specified variable stored in the Add On On00
        ' with the passed in Shape

        Dim objAddOn As Object

        ' Reading also adds the component when it is absent, so this call can change the shape.
        If objShape.Components(IronCADCOMInterop.EyeShapeComponentTypes.eyeVariableGroup).Count = 0 Then
            objAddOn = objShape.Components(IronCADCOMInterop.EyeShapeComponentTypes.eyeVariableGroup).Add
        Else
            objAddOn = objShape.Components(IronCADCOMInterop.EyeShapeComponentTypes.eyeVariableGroup).Item(1)
        End If
        GetVariable = objAddOn.Variable(1, intVariable).Value

    End Function

    Public Function GetShapePosition(ByVal objShape As Object) As typShapeOrientation
        ' Retrieve the position of the Shape

        Dim objPosition As Object

        objPosition = objShape.Components(IronCADCOMInterop.EyeShapeComponentTypes.eyePositionAndAnchorComponent).Item(1)

        With GetShapePosition
            .dblXPos = objPosition.Variable(IronCADCOMInterop.EyePositionAndAnchorComponentVariables.eyeXposition).Value
            .dblYPos = objPosition.Variable(IronCADCOMInterop.EyePositionAndAnchorComponentVariables.eyeYposition).Value
            .dblZpos = objPosition.Variable(IronCADCOMInterop.EyePositionAndAnchorComponentVariables.eyeZposition).Value
            .dblXRot = objPosition.Variable(IronCADCOMInterop.EyePositionAndAnchorComponentVariables.eyeXrotation).Value
            .dblYRot = objPosition.Variable(IronCADCOMInterop.EyePositionAndAnchorComponentVariables.eyeYrotation).Value
            .dblZRot = objPosition.Variable(IronCADCOMInterop.EyePositionAndAnchorComponentVariables.eyeZrotation).Value
            .dblRotAngle = objPosition.Variable(IronCADCOMInterop.EyePositionAndAnchorComponentVariables.eyeRotationAngle).Value
        End With

    End Function

    ''' <summary>
    ''' This copies the fastener's stored values into tPosition. AssignShapePosition copies them the
    ''' other way.
    ''' </summary>
    Public Sub SetShapePosition(ByRef tPosition As typShapeOrientation, ByVal objFastener As Object)
        ' Retrieve the position of the Shape stored in the PC

        With tPosition
            .dblXPos = objFastener.PosX
            .dblYPos = objFastener.PosY
            .dblZpos = objFastener.PosZ
            .dblXRot = objFastener.RotX
            .dblYRot = objFastener.RotY
            .dblZRot = objFastener.RotZ
            .dblRotAngle = objFastener.RotAngle
        End With

    End Sub

    Public Sub AssignShapePosition(ByRef tPosition As typShapeOrientation, ByVal objFastener As Object)
        ' Assign the position of the Shape stored in the PC

        With tPosition
            objFastener.PosX = .dblXPos
            objFastener.PosY = .dblYPos
            objFastener.PosZ = .dblZpos
            objFastener.RotX = .dblXRot
            objFastener.RotY = .dblYRot
            objFastener.RotZ = .dblZRot
            objFastener.RotAngle = .dblRotAngle
        End With

    End Sub

    Public Sub DeleteShape(ByVal objShape As Object)
        ' This sub removes a shape from the history of its parent.

        Dim objParent As Object
        Dim pSceneUtils As New SceneUtils

        ' The shape must have a parent with a history, or the removal fails.
        objParent = pSceneUtils.GetShapeParent(objShape)
        pSceneUtils.GetShapeHistory(objParent).Shapes.Remove(objShape)

    End Sub

    Public Function GetSurfaceFinishFromMaterialName(ByVal strMaterial As String) As Short

        Dim strTest As String

        strTest = LCase(strMaterial)
        Select Case strTest
            ' Both sides are lower-cased, so the match ignores case against the resource text.
            ' "gold" is compared literally. No match leaves the Short default 0, which
            ' SetSurfaceFinish treats as default finish.
            Case LCase(My.Resources.IDS_DG_CBO_MATERIAL_BRASS)
                GetSurfaceFinishFromMaterialName = 1
            Case LCase(My.Resources.IDS_DG_CBO_MATERIAL_BRONZE)
                GetSurfaceFinishFromMaterialName = 2
            Case LCase(My.Resources.IDS_DG_CBO_MATERIAL_COPPER)
                GetSurfaceFinishFromMaterialName = 3
            Case LCase(My.Resources.IDS_DG_CBO_MATERIAL_ALUMINUM)
                GetSurfaceFinishFromMaterialName = 4
            Case LCase(My.Resources.IDS_DG_CBO_MATERIAL_NYLON)
                GetSurfaceFinishFromMaterialName = 5
            Case "gold"
                GetSurfaceFinishFromMaterialName = 6
        End Select

    End Function

    Public Sub SetSurfaceFinish(ByVal objShape As Object, ByVal intFinish As Short)
        ' This subroutine sets the Surface Finish using the passed in value

        Dim pFinish As ICAOCommon.ICSurfaceFinish

        pFinish = New ICAOCommon.ICSurfaceFinish
        pFinish.Shape = objShape
        ' Finish codes do not map straight to custom finish numbers: 4->1, 1->2, 2->3, 3->4, 5->6,
        ' 6->5. Codes outside 0-6 leave the shape unchanged.
        Select Case intFinish
            Case 4
                pFinish.AssignCustomFinish(1)
            Case 1
                pFinish.AssignCustomFinish(2)
            Case 2
                pFinish.AssignCustomFinish(3)
            Case 3
                pFinish.AssignCustomFinish(4)
            Case 5
                pFinish.AssignCustomFinish(6)
            Case 6
                pFinish.AssignCustomFinish(5)
            Case 0
                pFinish.AssignDefaults
        End Select
        pFinish = Nothing

    End Sub

    Public Function GetCountersunkAngle(ByVal bMetric As Boolean) As Double

        ' These match the common 82 degree inch and 90 degree metric countersink heads.
        Const INCH_CSK_ANGLE = 82#
        Const METRIC_CSK_ANGLE = 90#

        If bMetric = True Then
            GetCountersunkAngle = METRIC_CSK_ANGLE
        Else
            GetCountersunkAngle = INCH_CSK_ANGLE
        End If
    End Function

End Module
