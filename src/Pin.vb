' Models a pin fastener: it holds the pin's type, nominal size, length, material, unit system and
' placement, and builds the pin as a shape in a parent's shape history. Create looks up standard
' dimensions for the chosen type, converts them to page units and hands them to the matching Pins
' builder. It then writes the settings into the shape's user defined component through SetPinData.
' GetPinData reads the same component slots back, so the two slot maps must stay matched.
' Placement flows from the public Pos and Rot fields into tPinPosition through SetPositionInfo.
Option Strict Off
Option Explicit On

Imports ICAOCommon.SceneUtils
Imports ICAOStandard.FastenerStandards
Imports IronCADCOMInterop
Imports ZenraRa.Globals
Imports ZenraRa.Utils

<System.Runtime.InteropServices.ProgId("ZenraRa.Pin"), System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None), System.Runtime.InteropServices.Guid("29690A20-E91E-4027-B092-ECB4E4DB1254")> Public Class Pin
	
	''' <summary>
	''' Nominal size and length are treated as inches: Create passes both through InchesToPageUnits
	''' whatever the Metric flag is.
	''' </summary>
	Private dblNominalSize As Double = 0.25
	Private dblLength As Double = 1
	''' <summary>
	''' Kept as an Integer; the PinType property casts it back to the enum. Create and SetPinData
	''' branch on and store this raw value.
	''' </summary>
	Private lngPinType As Integer = Fastener.PinTypes.Parallel
	''' <summary>
	''' Filled from the public position fields by SetPositionInfo and cleared by ResetPositionInfo.
	''' </summary>
	Private tPinPosition As typShapeOrientation
	''' <summary>
	''' The shape this object works on. Create sets it, or GetPinData adopts it. Delete and
	''' SetPinData dereference it without a check.
	''' </summary>
	Private objPin As Object
    Private strMaterialName As String = My.Resources.IDS_DG_CBO_MATERIAL_STAINLESS_STEEL
    ''' <summary>
    ''' Selects the English or metric standard tables in Create. It is stored as 2 for metric and 1
    ''' for English in the component data.
    ''' </summary>
    Public Metric As Boolean = False
	''' <summary>
	''' Public placement values. GetPinData fills them from the shape's position component;
	''' SetPositionInfo copies them into tPinPosition.
	''' </summary>
	Public PosX As Double
	Public PosY As Double
	Public PosZ As Double
	Public RotX As Double
	Public RotY As Double
	Public RotZ As Double
	Public RotAngle As Double
	
	Public Property Material() As String
		Get
			Material = strMaterialName
		End Get
		Set(ByVal Value As String)
			strMaterialName = Value
		End Set
	End Property
	
	Public Property NominalSize() As Double
		Get
			NominalSize = dblNominalSize
		End Get
		Set(ByVal Value As Double)
			dblNominalSize = Value
		End Set
	End Property
	
	Public Property Length() As Double
		Get
			Length = dblLength
		End Get
		Set(ByVal Value As Double)
			dblLength = Value
		End Set
	End Property
	
	Public Property PinType() As Fastener.PinTypes
		Get
            PinType = CType(lngPinType, Fastener.PinTypes)
		End Get
		Set(ByVal Value As Fastener.PinTypes)
			lngPinType = Value
		End Set
	End Property
	
	Public Property ICPin() As Object
		Get
			ICPin = objPin
		End Get
		Set(ByVal Value As Object)
			objPin = Value
		End Set
	End Property
	
	''' <summary>
	''' Passed to SetBehavior at the end of Create.
	''' </summary>
	Public ReadOnly Property ClassID() As String
		Get
			ClassID = GetClassID(FASTENER_PIN)
		End Get
	End Property
	
	Private Sub SetPositionInfo()
		tPinPosition.dblXPos = PosX
		tPinPosition.dblYPos = PosY
		tPinPosition.dblZpos = PosZ
		tPinPosition.dblXRot = RotX
		tPinPosition.dblYRot = RotY
		tPinPosition.dblZRot = RotZ
		tPinPosition.dblRotAngle = RotAngle
	End Sub
	
	Private Sub ResetPositionInfo()  'Zero out the position information structure
		tPinPosition.dblXPos = 0
		tPinPosition.dblYPos = 0
		tPinPosition.dblZpos = 0
		tPinPosition.dblXRot = 0
		tPinPosition.dblYRot = 0
		tPinPosition.dblZRot = 0
		tPinPosition.dblRotAngle = 0
	End Sub
	
	''' <summary>
	''' Builds the pin under objParent and returns the new shape, which is also kept in objPin. Any
	''' PinType outside the five handled cases leaves an empty named shape, which still gets its
	''' data and behavior.
	''' </summary>
	Public Function Create(ByVal objParent As Object) As Object
		
        Dim std As New ICAOStandard.FastenerStandards
		Dim objCommon As New ICAOCommon.SceneUtils
		Dim objShape As Object
		
		Dim Diameter As Double 'note that this value and the VBA module direction
		'are different than those used when normally using ACadA.Shapes Cylinder
		Dim Length As Double
		Dim Diameter2 As Double
		Dim TaperDiameter1 As Double
		Dim TaperDiameter2 As Double
		Dim CotterDiameter As Double
		Dim CotterLength As Double
		Dim SpringLength As Double
		Dim Length2 As Double
		Dim LengthSubHead As Double
		Dim DiameterSubHead As Double
        Dim SurfaceFinish As Short
		
		If Metric = False Then
            std.StandardType = ICAOStandard.FastenerStandards.StandardSystem.English
        Else
            std.StandardType = ICAOStandard.FastenerStandards.StandardSystem.Metric
        End If
        std.FastenerObject = ICAOStandard.FastenerClassIDs.PIN
        std.NominalSize = dblNominalSize
		' This diameter from the nominal size is used by the parallel, cotter, taper and grooved
		' builders. The spring case overwrites it with a table value.
		Diameter = InchesToPageUnits(dblNominalSize)
		
		' Sets the shared objPage from the parent's active page before the shape is made.
		objPage = objParent.Application.ActivePage
		SetDisplayText(My.Resources.IDS_SB_CREATING_PIN)
		
		SetPositionInfo()

		' Assigning objPin here is what lets SetPinData at the end write to the new shape.
		objShape = objCommon.GetShapeHistory(objParent).Shapes(CType(3, EyeShapeTypes)).Add
		objShape.Name = My.Resources.IDS_SN_PIN
		objPin = objShape
		' The shape is placed with the stored position first. The structure is then zeroed, so
		' every Pins builder call below receives an all-zero tPinPosition.
		SetPosition(objShape, tPinPosition)
		ResetPositionInfo()
		' The finish is derived from the material name once and applied in each pin case.
		SurfaceFinish = GetSurfaceFinishFromMaterialName(Material)
		Select Case lngPinType
			
			Case Fastener.PinTypes.Parallel
				
                ' In each case, ObjectType picks the dimension table. SetDimensionsTable then
                ' loads it for the NominalSize set above, and GetDimension indexes into it. The
                ' table values are in inches, so each is converted.
                std.ObjectType = 1
                std.SetDimensionsTable()
                Diameter2 = std.GetDimension(1)
                Diameter2 = InchesToPageUnits(Diameter2)
                Length = InchesToPageUnits(dblLength)
				SetNamingConvention(objShape, dblLength, dblNominalSize, My.Resources.IDS_SN_PIN_PARALLEL, Metric)
                Pins.CreateParallel(objShape, Diameter, Length, Diameter2, 20, tPinPosition)
				SetSurfaceFinish(objShape, SurfaceFinish)
			Case Fastener.PinTypes.Cotter
				
                std.ObjectType = 2
                std.SetDimensionsTable()
                CotterDiameter = std.GetDimension(4)
                CotterLength = std.GetDimension(5)
                CotterDiameter = InchesToPageUnits(CotterDiameter)
				CotterLength = InchesToPageUnits(CotterLength)

                Length = InchesToPageUnits(dblLength)
				SetNamingConvention(objShape, dblLength, dblNominalSize, My.Resources.IDS_SN_PIN_COTTER, Metric)
                Pins.CreateCotter(objShape, Diameter, CotterDiameter, Length, CotterLength, tPinPosition)
				SetSurfaceFinish(objShape, SurfaceFinish)
			Case Fastener.PinTypes.Taper
                
                std.ObjectType = 3
                std.SetDimensionsTable()
                TaperDiameter1 = std.GetDimension(2)
                TaperDiameter2 = std.GetDimension(3)
                TaperDiameter1 = InchesToPageUnits(TaperDiameter1)
                TaperDiameter2 = InchesToPageUnits(TaperDiameter2)
				Length = InchesToPageUnits(dblLength)
				SetNamingConvention(objShape, dblLength, dblNominalSize, My.Resources.IDS_SN_PIN_TAPER, Metric)
                Pins.CreateTaper(objShape, Diameter, Length, TaperDiameter1, TaperDiameter2, tPinPosition)
				SetSurfaceFinish(objShape, SurfaceFinish)
			Case Fastener.PinTypes.Spring
                std.ObjectType = 4

                std.SetDimensionsTable()
                ' For spring pins the body diameter comes from table dimension 6 rather than the
                ' nominal size.
                Diameter = std.GetDimension(6)
                SpringLength = std.GetDimension(7)
                Diameter2 = std.GetDimension(1)
                Length2 = std.GetDimension(8)
                Diameter = InchesToPageUnits(Diameter)
                SpringLength = InchesToPageUnits(SpringLength)
                Diameter2 = InchesToPageUnits(Diameter2)
                Length2 = InchesToPageUnits(Length2)

                Length = InchesToPageUnits(dblLength)
				SetNamingConvention(objShape, dblLength, dblNominalSize, My.Resources.IDS_SN_PIN_SPRING, Metric)
                Pins.CreateSpring(objShape, Diameter, SpringLength, Diameter2, Length2, Length, tPinPosition)
                SetSurfaceFinish(objShape, SurfaceFinish)
			Case Fastener.PinTypes.Grooved
				
                std.ObjectType = 5

                std.SetDimensionsTable()
                LengthSubHead = std.GetDimension(6)
                ' For a nominal size of 1/32 (0.03125) or 3/64 (0.046875) inch, or a length of
                ' exactly 0.25, Diameter2 is forced to 0 instead of the table value. For example,
                ' size 0.03125 gives Diameter2 = 0, and InchesToPageUnits(0) is passed to
                ' CreateGrooved. The tests use exact Double equality, so only values stored
                ' exactly match.
                If dblNominalSize = 0.03125 Or dblNominalSize = 0.046875 Or dblLength = 0.25 Then
                    Diameter2 = 0
                Else
                    Diameter2 = std.GetDimension(1)
                End If
                DiameterSubHead = std.GetDimension(9)
                LengthSubHead = InchesToPageUnits(LengthSubHead)
                Diameter2 = InchesToPageUnits(Diameter2)
                DiameterSubHead = InchesToPageUnits(DiameterSubHead)

                Length = InchesToPageUnits(dblLength)
                SetNamingConvention(objShape, dblLength, dblNominalSize, My.Resources.IDS_SN_PIN_GROOVED, Metric)
                Pins.CreateGrooved(objShape, Diameter, LengthSubHead, Diameter2, DiameterSubHead, Length, tPinPosition)
                SetSurfaceFinish(objShape, SurfaceFinish)
				
		End Select
		' Runs after geometry exists, so the user defined component is attached to the finished
		' shape.
		SetPinData()
		SetBehavior(objShape, ClassID)
		
		Create = objPin
		
        std = Nothing
	End Function
	
	''' <summary>
	''' Finds objPin's parent and removes objPin from that parent's shape history. It relies on
	''' objPin having been set by Create or GetPinData.
	''' </summary>
	Public Sub Delete()
		'   Deletes this object from the design environment
		
		Dim objParent As Object
		
		Dim objCommon As New ICAOCommon.SceneUtils
		
		objParent = objCommon.GetShapeParent(objPin)
		objCommon.GetShapeHistory(objParent).Shapes.Remove(objPin)
	End Sub
	
	''' <summary>
	''' The edit is dispatched while the global object count is raised. Afterwards objPin is
	''' released and the shared objects are cleaned up, so this instance no longer refers to the
	''' shape.
	''' </summary>
	Public Sub DblClick(ByRef CShape As Object, ByRef X As Integer, ByRef Y As Integer)
		
		Initialize.IncrementGlobalObjectCount()

        objApp = CShape.Application
        objPage = CShape.Page

        Diameter = 0
        DispatchEditProcess(FASTENER_PIN, CShape)
		
		Initialize.DecrementGlobalObjectCount()
		objPin = Nothing
		CleanupObjects()
	End Sub
	
	''' <summary>
	''' Reuses the first user defined component if one exists, so repeated calls overwrite the same
	''' data rather than adding components.
	''' </summary>
	Private Sub SetPinData()
		
		Dim objPinComp As Object 'Use to set the user defined component (UDC) data
		
		If objPin.Components(EyeShapeComponentTypes.eyeUserDefinedComponent).Count = 0 Then
			objPinComp = objPin.Components(EyeShapeComponentTypes.eyeUserDefinedComponent).Add
		Else
			objPinComp = objPin.Components(EyeShapeComponentTypes.eyeUserDefinedComponent).Item(1)
		End If
		
        ' Slot map shared with GetPinData: (1,0) version, (1,1) pin type, (1,2) length, (1,3)
        ' nominal size, (1,4) units, (2,12) material name.
        objPinComp.Variable(1, 0S).Value = VERSION_PIN_CURRENT
        objPinComp.Variable(1, 1S).Value = lngPinType
        objPinComp.Variable(1, 3S).Value = dblNominalSize
        objPinComp.Variable(1, 2S).Value = dblLength
        objPinComp.Variable(2, 12S).Value = strMaterialName
		
		Select Case Metric
			Case True
                objPinComp.Variable(1, 4S).Value = 2S
			Case False
                objPinComp.Variable(1, 4S).Value = 1S
		End Select
	End Sub
	
	''' <summary>
	''' Loads settings from a shape only when it carries a user defined component whose version is
	''' at least VERSION_PIN_ORIGINAL. Otherwise every field, including objPin, is left unchanged.
	''' </summary>
	Public Sub GetPinData(ByVal objShape As Object)
		
		'Rather than checking to see if the object is of the type Fastener, simply
		'check to see if the UDC data is there.  If not, then get outta here...
		If objShape.Components(EyeShapeComponentTypes.eyeUserDefinedComponent).Count <> 0 Then
			Dim objPinComp As Object
			objPinComp = objShape.Components(EyeShapeComponentTypes.eyeUserDefinedComponent).Item(1)
            If CInt(objPinComp.Variable(1, 0S).Value) >= VERSION_PIN_ORIGINAL Then
                objPin = objShape
                lngPinType = objPinComp.Variable(1, 1S).Value
                dblNominalSize = objPinComp.Variable(1, 3S).Value
                dblLength = objPinComp.Variable(1, 2S).Value
                strMaterialName = objPinComp.Variable(2, 12S).Value
                Dim objPosComp As Object
				' A units value other than 1 or 2 leaves Metric at its current setting.
				Select Case objPinComp.Variable(1, 4S).Value
                    Case 2S
                        Metric = True
                    Case 1S
                        Metric = False
                End Select

                ' Placement is read from the shape's first position component into the public
                ' fields. SetPositionInfo then copies it into tPinPosition, so a later Create
                ' would reuse it.
                objPosComp = objPin.Components(EyeShapeComponentTypes.eyePositionComponent).Item(1)
                PosX = objPosComp.Variable(EyePositionAndAnchorComponentVariables.eyePositionX).Value
                PosY = objPosComp.Variable(EyePositionAndAnchorComponentVariables.eyePositionY).Value
                PosZ = objPosComp.Variable(EyePositionAndAnchorComponentVariables.eyePositionZ).Value
                RotX = objPosComp.Variable(EyePositionAndAnchorComponentVariables.eyeRotationX).Value
                RotY = objPosComp.Variable(EyePositionAndAnchorComponentVariables.eyeRotationY).Value
                RotZ = objPosComp.Variable(EyePositionAndAnchorComponentVariables.eyeRotationZ).Value
                RotAngle = objPosComp.Variable(EyePositionAndAnchorComponentVariables.eyeRotationAngle).Value

                SetPositionInfo()
            End If
        End If
    End Sub
End Class
