' Stand-in for the CAD host's COM interop library (IronCADCOMInterop, IronCADInterop.IronCAD_Enum):
' the enums and constants the add-in names, with the values its code implies. Not the host's library.
Namespace IronCADCOMInterop

    Public Enum EyeShapeTypes
        eyeAssembly = 1
        eyePart = 3
        eyeConstantSectionSweepASC = 5
        eyeConstantSectionSweepPSC = 6
        eyeConstantSectionSweepSC = 7
        eyeSolidSC = 8
    End Enum

    Public Enum EyeShapeComponentTypes
        eyeSizeboxComponent = 1
        eyeProfileWire = 3
        eyePositionAndAnchorComponent = 4
        eyePositionComponent = 4
        eyeSolidComponent = 5
        eyeCrossSectionComponent = 6
        eyeProfileSetComponent = 15
        eyeBehaviorComponent = 20
        eyeTexturingComponent = 27
        eyeAddOnComponent = 30
        eyeAddOnData = 30
        ICSHAPECOMPONENT_ADDON_COMPONENTS = 30
        eyeUserDefinedComponent = 34
        eyeVariableGroup = 34
    End Enum

    Public Enum EyeAddOnComponentVariables
        eyeCAAClassIID = 1
        eyeAddOnID = 1
        ICVARIABLE_UNIQUE_ID = 1
    End Enum

    Public Enum EyePositionAndAnchorComponentVariables
        eyeXposition = 1
        eyePositionX = 1
        eyeYposition = 2
        eyePositionY = 2
        eyeZposition = 3
        eyePositionZ = 3
        eyeXrotation = 4
        eyeRotationX = 4
        eyeYrotation = 5
        eyeRotationY = 5
        eyeZrotation = 6
        eyeRotationZ = 6
        eyeRotationAngle = 7
    End Enum

    Public Enum EyeSizeboxComponentVariables
        eyeSizeboxLockX = 4
        eyeSizeboxLockY = 5
        eyeSizeboxLockZ = 6
        eyeSizeboxMode = 14
    End Enum

    Public Enum EyeTextureProjectionTypes
        eyeTexProjCylinder = 3
    End Enum

    Public Enum EyeSolidComponentVariables
        eyeSideColor = 1
    End Enum

    Public Enum EyeActivatedEditHandles
        eyeActivatedEditHandles_NotSet = 0
    End Enum

    Public Enum EyeBehaviorComponentVariables
        eyeObjectSpecificBehaviors = 1
    End Enum

    Public Enum EyeGeometryTypes
        ICGEOMETRY_PLANE = 1
        ICGEOMETRY_CYLINDER = 2
        ICGEOMETRY_CIRCLE = 3
        ICGEOMETRY_CIRCULAR_ARC = 4
    End Enum

    Public Enum EyeHitElementTypes
        ICSHAPEHIT_NONE = 0
        ICSHAPEHIT_PATH_ELEMENT = 1
        ICSHAPEHIT_PATH = 2
    End Enum

    ''' <summary>Unit codes the host takes in UnitUtils.ConvertUnits.</summary>
    Public Module UnitConstants
        Public Const ICINCHES As Integer = ICAOCommon.UnitUtils.ICUnit.IC_INCHES
        Public Const ICDEGREES As Integer = ICAOCommon.UnitUtils.ICUnit.Degrees
        Public Const ICRADIANS As Integer = ICAOCommon.UnitUtils.ICUnit.Radians
        Public Const ICSYSTEMPAGEUNITS As Integer = ICAOCommon.UnitUtils.ICUnit.icPageUnit
    End Module

End Namespace

Namespace IronCADInterop.IronCAD_Enum
    Public Enum PROJECTION_FLAGS
        CosmeticThread = 1
        Callouts = 2
    End Enum
End Namespace
