' Holds the shared constants, data structures and object references used by the fastener code,
' plus a few helpers that read stored preferences through ICAOCommon.AppUtils. The variable-slot
' and version constants fix where each fastener kind keeps its values on a shape and which data
' layout it was saved with. GetAnnotationTransferPreferences reads the "Annotations" group, and
' GetDefaultTransferToDrawingFlags turns that into PROJECTION_FLAGS bits. GetThreadPath reads the
' "Directories" group, and IsThreadTextureThere uses it to check for the thread texture. The
' public object fields are assigned elsewhere and kept until CleanupObjects releases them
' together.
Imports IronCADInterop.IronCAD_Enum
Imports ICAOExpression.ICAOExpression
Imports ICAOCommon.ICAO_Enum

Module Globals
    '**********************************************************************
    ' Globals.bas
    '
    ' Description:
    '   This file holds any public constants, enums, etc., also any information
    ' there needs to be globably available
    '
    '**********************************************************************

    Public Const PI As Double = 3.14159265358979

    ' Shortcut to map from our internal flags to the ones expected by C& by default.
    Public Function MapProjectionFlags(InternalFlags As Integer) As Integer
        ' Builds the result from zero so that only the Callouts and CosmeticThread bits can pass
        ' through. Any other bit in InternalFlags is dropped. Input 0 gives 0, and an input with
        ' both bits plus an unrelated one gives just the two bits.
        Dim lProjectionFlags As Integer

        lProjectionFlags = 0

        If (InternalFlags And PROJECTION_FLAGS.Callouts) <> 0 Then
            lProjectionFlags = lProjectionFlags Or PROJECTION_FLAGS.Callouts
        End If
        If (InternalFlags And PROJECTION_FLAGS.CosmeticThread) <> 0 Then
            lProjectionFlags = lProjectionFlags Or PROJECTION_FLAGS.CosmeticThread
        End If

        MapProjectionFlags = lProjectionFlags

    End Function

    Public Function DoesFileExist(Filename As String) As Boolean
        ' File.Exists returns False rather than throwing for an empty or Nothing name, a malformed
        ' path, or a file the process cannot see, so callers get False in all of those cases.
        If System.IO.File.Exists(Filename) Then
            DoesFileExist = True
        Else
            DoesFileExist = False
        End If
    End Function

    Public g_pDlgInstance As UIForm

    Public Const TRANSFER_FLAGS_ALL As Boolean = True

    Public Const THREAD_SURFACE_TAPER As Double = 0.9995

    Public Const FILE_THREAD_TEXTURE As String = "3iaoftt.jpg"

    Public Function IsThreadTextureThere() As Boolean
        ' GetThreadPath strips a trailing backslash, so joining with "\" here leaves exactly one
        ' separator. A stored folder of "D:\Tex\" becomes "D:\Tex" and then "D:\Tex\3iaoftt.jpg".
        Return DoesFileExist(GetThreadPath() & "\" & FILE_THREAD_TEXTURE)
    End Function

    ''' <summary>
    ''' Reports whether the stored default could be read and fills both ByRef flags from it. A
    ''' failure to open the group or to read the value leaves both flags False and returns False.
    ''' </summary>
    Public Function GetAnnotationTransferPreferences(ByRef TransferCosmeticThread As Boolean, ByRef TransferCallout As Boolean) As Boolean
        Dim AppUtils As ICAOCommon.AppUtils
        Dim lFlags As Integer
        Dim bRetVal As Boolean

        ' Both outputs are cleared first so callers never see leftover values from their own
        ' variables on a failure path.
        TransferCosmeticThread = False
        TransferCallout = False
        bRetVal = False

        AppUtils = New ICAOCommon.AppUtils

        If AppUtils.RegistryPreferenceBegin("Annotations") Then
            If AppUtils.GetRegistryPreferenceLong("DefaultTransferFlags", lFlags) Then
                ' The stored value is tested against HOLD_POINT_ANNOTATION_TYPES bits, not
                ' PROJECTION_FLAGS. CBool makes any nonzero masked result True.
                TransferCosmeticThread = CBool(lFlags And HOLD_POINT_ANNOTATION_TYPES.CosmeticThread)
                TransferCallout = CBool(lFlags And HOLD_POINT_ANNOTATION_TYPES.Callout)
                bRetVal = True
            End If
            ' End is called only when Begin succeeded, which keeps the two calls paired whether or
            ' not the value itself was read.
            AppUtils.RegistryPreferenceEnd()
        End If

        AppUtils = Nothing

        GetAnnotationTransferPreferences = bRetVal

    End Function

    ' Returns the preference, in the format of PROJECTION_FLAGS.
    Public Function GetDefaultTransferToDrawingFlags() As Integer
        ' Translates the stored HOLD_POINT_ANNOTATION_TYPES bits into PROJECTION_FLAGS bits. If
        ' the preference cannot be read, the result stays 0, so neither callouts nor cosmetic
        ' threads are requested.
        Dim lFlags As Integer
        Dim blnCosmeticThreads As Boolean
        Dim blnCallouts As Boolean

        lFlags = 0

        If GetAnnotationTransferPreferences(blnCosmeticThreads, blnCallouts) Then
            If blnCosmeticThreads Then
                lFlags = lFlags Or PROJECTION_FLAGS.CosmeticThread
            End If

            If blnCallouts Then
                lFlags = lFlags Or PROJECTION_FLAGS.Callouts
            End If
        End If

        GetDefaultTransferToDrawingFlags = lFlags
    End Function

    'Holds the indexes in the tab control
    Public Enum TabIndices
        ''' <summary>
        ''' These values match the FASTENER_* constants one for one, Bolts = 0 = FASTENER_BOLT
        ''' through None = 6 = FASTENER_NONE, so the two can stand in for each other. Keep both in
        ''' step if either changes.
        ''' </summary>
        Bolts = 0
        Screws = 1
        Nuts = 2
        Washers = 3
        Pins = 4
        Rings = 5
        None = 6
    End Enum

    Public Enum SurfaceFinishes
        SF_NONE = 0
        SF_BRASS = 1
        SF_BRONZE = 2
        SF_COPPER = 3
        SF_ALUMINUM = 4
        SF_NYLON = 5
        SF_GOLD = 6
    End Enum

    Public Enum UIFormModes
        MODE_CREATE
        ''' <summary>
        ''' MODE_INSERT is the same value as MODE_CREATE (0), and MODE_EDIT follows as 1. Code
        ''' comparing modes cannot tell insert from create.
        ''' </summary>
        MODE_INSERT = MODE_CREATE
        MODE_EDIT
    End Enum

    'Declare fastener types
    Public Const FASTENER_BOLT As Short = 0
    Public Const FASTENER_SCREW As Short = 1
    Public Const FASTENER_NUT As Short = 2
    Public Const FASTENER_WASHER As Short = 3
    Public Const FASTENER_PIN As Short = 4
    Public Const FASTENER_RING As Short = 5
    Public Const FASTENER_NONE As Short = 6

    Public ShapeOrigin As typShapeOrientation

    ' Names the washer code reaches through this module.
    Public Const ICAOWasherPlain As Integer = Fastener.WasherTypes.Plain
    ''' <summary>
    ''' Each alias takes its value from the Fastener washer enums, so these names follow any change
    ''' there without edits here.
    ''' </summary>
    Public Const ICAOWasherChamfered As Integer = Fastener.WasherTypes.Chamfered
    Public Const ICAOWasherSingleCoil As Integer = Fastener.WasherTypes.SingleCoil
    Public Const ICAOWasherDoubleCoil As Integer = Fastener.WasherTypes.DoubleCoil
    Public Const ICAOWasherRoundTaper As Integer = Fastener.WasherTypes.RoundTaper
    Public Const ICAOWasherExternalTeeth As Integer = Fastener.WasherTypes.ExternalTeeth
    Public Const ICAOWasherInternalTeeth As Integer = Fastener.WasherTypes.InternalTeeth
    Public Const ICAOWasherCrinkle As Integer = Fastener.WasherTypes.Crinkle
    Public Const ICAOWasherSquare As Integer = Fastener.WasherTypes.Square
    Public Const ICAOMinSize As Integer = Fastener.WasherSizes.Narrow
    Public Const ICAONominal As Integer = Fastener.WasherSizes.Regular
    Public Const ICAOMaxSize As Integer = Fastener.WasherSizes.Wide
    Public Const BEHAVIOR_FASTENER_WASHER As Short = FASTENER_WASHER
    Public Const EDIT_WASHER As Short = FASTENER_WASHER
    ' Washer object types and dimension indices of the fastener standards tables.
    Public Const PLAIN_WASHER As Integer = ICAOWasherPlain
    Public Const CHAMFERED_WASHER As Integer = ICAOWasherChamfered
    Public Const SINGLECOIL_WASHER As Integer = ICAOWasherSingleCoil
    Public Const DOUBLECOIL_WASHER As Integer = ICAOWasherDoubleCoil
    Public Const ROUNDTAPER_WASHER As Integer = ICAOWasherRoundTaper
    Public Const EXTERNALTEETH_WASHER As Integer = ICAOWasherExternalTeeth
    Public Const INTERNALTEETH_WASHER As Integer = ICAOWasherInternalTeeth
    Public Const CRINKLE_WASHER As Integer = ICAOWasherCrinkle
    Public Const SQUARE_WASHER As Integer = ICAOWasherSquare
    ''' <summary>
    ''' The dimension indices start at 1, not 0.
    ''' </summary>
    Public Const OUTER_DIA As Integer = 1
    Public Const INNER_DIA As Integer = 2
    Public Const THICKNESS As Integer = 3
    Public Const AUX_VALUE As Integer = 4
    ' Where a washer keeps its data and its placement.
    Public Const eyComponentData As Integer = IronCADCOMInterop.EyeShapeComponentTypes.eyeUserDefinedComponent
    Public Const eyComponentPositionAndAnchor As Integer = IronCADCOMInterop.EyeShapeComponentTypes.eyePositionAndAnchorComponent
    ''' <summary>
    ''' These reuse existing slot and version numbers: the name sits in VAR_WASHER_VERSION (0), the
    ''' text in VAR_MATERIAL (12), and the data tag is VERSION_WASHER_CURRENT (412). They change
    ''' whenever those constants do.
    ''' </summary>
    Public Const eyValueName As Short = VAR_WASHER_VERSION
    Public Const eyValueText As Short = VAR_MATERIAL
    Public Const ICAO_FASTENER_WASHER_DATA As Short = VERSION_WASHER_CURRENT
    Public Const UNIT_SYSTEM_INCH As Short = UIHelper.UNITS_ENGLISH
    Public Const UNIT_SYSTEM_METRIC As Short = UIHelper.UNITS_METRIC
    Public Const eyValueXpos As Integer = IronCADCOMInterop.EyePositionAndAnchorComponentVariables.eyeXposition
    Public Const eyValueYpos As Integer = IronCADCOMInterop.EyePositionAndAnchorComponentVariables.eyeYposition
    Public Const eyValueZpos As Integer = IronCADCOMInterop.EyePositionAndAnchorComponentVariables.eyeZposition
    Public Const eyValueXRot As Integer = IronCADCOMInterop.EyePositionAndAnchorComponentVariables.eyeXrotation
    Public Const eyValueYRot As Integer = IronCADCOMInterop.EyePositionAndAnchorComponentVariables.eyeYrotation
    Public Const eyValueZRot As Integer = IronCADCOMInterop.EyePositionAndAnchorComponentVariables.eyeZrotation
    Public Const eyValueRotAngle As Integer = IronCADCOMInterop.EyePositionAndAnchorComponentVariables.eyeRotationAngle

    'Unique ID of the shapes that have the variables
    Public Const VAR_UNIQUE_ID As Short = 11
    'Material information for fasteners.
    Public Const VAR_MATERIAL As Short = 12

    ''' <summary>
    ''' Version numbers follow a pattern: the hundreds digit is the fastener kind (FASTENER_* value
    ''' plus one, bolt 1xx through ring 6xx), and the low digits rise with each data change. Each
    ''' *_CURRENT equals the newest step, as NUT_LOCKFIX and NUT_CURRENT are both 316, so adding a
    ''' step means raising CURRENT as well.
    ''' </summary>
    Public Const VERSION_NUT_ORIGINAL As Short = 312
    Public Const VERSION_NUT_COSMETIC_THREAD As Short = 313
    Public Const VERSION_NUT_TRANSFER_BITS As Short = 314
    Public Const VERSION_NUT_CALLOUT As Short = 315
    Public Const VERSION_NUT_LOCKFIX As Short = 316
    Public Const VERSION_NUT_CURRENT As Short = 316

    Public Const VERSION_PIN_ORIGINAL As Short = 512
    Public Const VERSION_PIN_CURRENT As Short = 512

    Public Const VERSION_WASHER_ORIGINAL As Short = 412
    Public Const VERSION_WASHER_CURRENT As Short = 412

    Public Const VERSION_SCREW_ORIGINAL As Short = 212
    Public Const VERSION_SCREW_COSMETIC_THREAD As Short = 213
    Public Const VERSION_SCREW_TRANSFER_BITS As Short = 214
    Public Const VERSION_SCREW_CALLOUT As Short = 215
    Public Const VERSION_SCREW_THREAD_LENGTH As Integer = 216
    Public Const VERSION_SCREW_CURRENT As Short = 216

    Public Const VERSION_RING_ORIGINAL As Short = 612
    Public Const VERSION_RING_CURRENT As Short = 612

    Public Const VERSION_BOLT_ORIGINAL As Short = 112
    ''' <summary>
    ''' The bolt parent numbers are the bolt numbers plus 1000, 1112 and 1116 against 112 and 116.
    ''' </summary>
    Public Const VERSION_BOLT_PARENT_ORIGINAL As Integer = 1112
    Public Const VERSION_BOLT_COSMETIC_THREAD As Short = 113
    Public Const VERSION_BOLT_TRANSFER_BITS As Short = 114
    Public Const VERSION_BOLT_CALLOUT As Short = 115
    Public Const VERSION_BOLT_THREAD_LENGTH As Integer = 116
    Public Const VERSION_BOLT_CURRENT As Short = 116
    Public Const VERSION_BOLT_PARENT_CURRENT As Integer = 1116

    ''' <summary>
    ''' Slot 0 holds the version for every fastener kind. The other slot numbers are only valid
    ''' within their own kind.
    ''' </summary>
    Public Const VAR_NUT_VERSION As Short = 0
    Public Const VAR_NUT_TYPE As Short = 1
    Public Const VAR_NUT_SIZE As Short = 2
    Public Const VAR_NUT_NSIZE As Short = 3
    Public Const VAR_NUT_THREADS As Short = 4
    Public Const VAR_NUT_METRIC As Short = 5
    Public Const VAR_NUT_TRANSFER_BITS As Short = 6
    Public Const VAR_NUT_CALLOUT As Short = 7

    Public Const VAR_PIN_VERSION As Short = 0
    Public Const VAR_PIN_TYPE As Short = 1
    Public Const VAR_PIN_LENGTH As Short = 2
    Public Const VAR_PIN_NSIZE As Short = 3
    Public Const VAR_PIN_METRIC As Short = 4

    Public Const VAR_WASHER_VERSION As Short = 0
    Public Const VAR_WASHER_TYPE As Short = 1
    Public Const VAR_WASHER_SIZE As Short = 2
    Public Const VAR_WASHER_NSIZE As Short = 3
    Public Const VAR_WASHER_METRIC As Short = 4

    Public Const VAR_SCREW_VERSION As Short = 0
    Public Const VAR_SCREW_HEADTYPE As Short = 1
    Public Const VAR_SCREW_BODYTYPE As Short = 2
    Public Const VAR_SCREW_RECESSTYPE As Short = 3
    Public Const VAR_SCREW_POINTTYPE As Short = 4
    Public Const VAR_SCREW_BODYDIAMETER As Short = 5
    Public Const VAR_SCREW_NSIZE As Short = 6
    Public Const VAR_SCREW_LENGTH As Short = 7
    Public Const VAR_SCREW_THREADS As Short = 8
    Public Const VAR_SCREW_METRIC As Short = 9
    Public Const VAR_SCREW_TRANSFER_BITS As Short = 10
    ''' <summary>
    ''' Screw slots jump from 10 to 13, leaving 11 and 12 to VAR_UNIQUE_ID and VAR_MATERIAL.
    ''' </summary>
    Public Const VAR_SCREW_CALLOUT As Short = 13
    Public Const VAR_SCREW_THREAD_LENGTH As Short = 14

    Public Const VAR_RING_VERSION As Short = 0
    Public Const VAR_RING_TYPE As Short = 1
    Public Const VAR_RING_HDIAMETER As Short = 2
    Public Const VAR_RING_SDIAMETER As Short = 3
    Public Const VAR_RING_METRIC As Short = 4

    Public Const VAR_BOLT_VERSION As Short = 0
    Public Const VAR_BOLT_HEADTYPE As Short = 1
    Public Const VAR_BOLT_BODYTYPE As Short = 2
    Public Const VAR_BOLT_NUTTYPE As Short = 3
    Public Const VAR_BOLT_WASHERTYPE As Short = 4
    Public Const VAR_BOLT_BODYDIAMETER As Short = 5
    Public Const VAR_BOLT_NSIZE As Short = 6
    Public Const VAR_BOLT_LENGTH As Short = 7
    Public Const VAR_BOLT_THREADS As Short = 8
    Public Const VAR_BOLT_HEAVY As Short = 9
    Public Const VAR_BOLT_METRIC As Short = 10
    ''' <summary>
    ''' Bolt slots also skip 11 and 12, but here 13 holds transfer bits and 14 the callout, while
    ''' for screws 13 is the callout. Slot numbers must not be copied between kinds.
    ''' </summary>
    Public Const VAR_BOLT_TRANSFER_BITS As Short = 13
    Public Const VAR_BOLT_CALLOUT As Short = 14
    Public Const VAR_BOLT_THREAD_LENGTH As Short = 15

    ''' <summary>
    ''' Shared create and edit state read across modules. CleanupObjects releases only the object
    ''' references; EditMode, the Boolean flags, the three positions, Diameter and g_pDlgInstance
    ''' keep their values until assigned again.
    ''' </summary>
    Public EditMode As Globals.UIFormModes
    Public objApp As Object
    Public objPage As Object
    Public objDropParent As Object
    Public blnEditValid As Boolean
    Public objEditFastener As Object
    Public objEditBolt As Object
    Public objEditWasher As Object
    Public objEditNut As Object
    Public tBoltPosition As typShapeOrientation
    Public tWasherPosition As typShapeOrientation
    Public tNutPosition As typShapeOrientation
    Public blnWasherExists As Boolean
    Public blnNutExists As Boolean
    Public pDragDropHook As Object
    Public Diameter As Double
    Public bOnFastener As Boolean

    ' Structure to hold the fastener's shape and management information.
    Public Structure typGetFastenerData
        Dim blnShapeFound As Boolean
        Dim objShape As Object
    End Structure

    ' Structure to hold the shape's position and orientation
    Public Structure typShapeOrientation
        ''' <summary>
        ''' The seven fields line up one for one with the eyValueXpos through eyValueRotAngle
        ''' variable constants above.
        ''' </summary>
        Dim dblXPos As Double
        Dim dblYPos As Double
        Dim dblZpos As Double
        Dim dblXRot As Double
        Dim dblYRot As Double
        Dim dblZRot As Double
        Dim dblRotAngle As Double

        ' The host's libraries hold the same placement in their own structure of this layout.
        Public Shared Widening Operator CType(p As typShapeOrientation) As ICAOCommon.Globals_Renamed.typShapeOrientation
            Return New ICAOCommon.Globals_Renamed.typShapeOrientation With {.dblXPos = p.dblXPos, .dblYPos = p.dblYPos, .dblZpos = p.dblZpos, .dblXRot = p.dblXRot, .dblYRot = p.dblYRot, .dblZRot = p.dblZRot, .dblRotAngle = p.dblRotAngle}
        End Operator

        Public Shared Widening Operator CType(p As ICAOCommon.Globals_Renamed.typShapeOrientation) As typShapeOrientation
            Return New typShapeOrientation With {.dblXPos = p.dblXPos, .dblYPos = p.dblYPos, .dblZpos = p.dblZpos, .dblXRot = p.dblXRot, .dblYRot = p.dblYRot, .dblZRot = p.dblZRot, .dblRotAngle = p.dblRotAngle}
        End Operator
    End Structure

    ''' <summary>
    ''' Like the other *Data types this is a structure, so assigning it or passing it ByVal makes a
    ''' copy, and changes to the copy do not reach the caller's value.
    ''' </summary>
    Public Structure BoltData
        Dim blnStandard As Boolean
        Dim dblNominalSize As Double
        Dim dblThreadsPerInch As Double
        Dim dblLength As Double
        Dim dblBodyDiameter As Double
        Dim lngHeadType As Integer
        Dim lngBodyType As Integer
        Dim lngNut As Integer
        Dim lngWasher As Integer
        Dim strMaterial As String
        Dim lDwgTransferFlags As Integer
        Dim szCallout As String
        Dim bMetric As Boolean
        Dim dblOverrideThreadLength As Double
    End Structure

    Public Structure NutData
        Dim lngNutType As Integer
        Dim lngNutSize As Integer
        Dim dblNominalSize As Double
        Dim dblThreadsPerInch As Double
        Dim strMaterial As String
        Dim lDwgTransferFlags As Integer
        Dim szCallout As String
        Dim bMetric As Boolean
    End Structure

    Public Structure PinData
        Dim lngPinType As Integer
        Dim dblNominalSize As Double
        Dim dblLength As Double
        Dim strMaterial As String
        Dim bMetric As Boolean
    End Structure

    Public Structure RingData
        Dim lngRingType As Integer
        Dim dblShaftDiameter As Double
        Dim dblHousingDiameter As Double
        Dim strMaterial As String
        Dim bMetric As Boolean
    End Structure

    Public Structure ScrewData
        Dim dblNominalSize As Double
        Dim dblThreadsPerInch As Double
        Dim dblLength As Double
        Dim dblBodyDiameter As Double
        Dim lngHeadType As Integer
        Dim lngBodyType As Integer
        Dim lngRecessType As Integer
        Dim lngPointType As Integer
        Dim strMaterial As String
        Dim lDwgTransferFlags As Integer
        Dim szCallout As String
        Dim bMetric As Boolean
        Dim dblOverrideThreadLength As Double
    End Structure

    Public Structure WasherData
        Dim lngWasherType As Integer
        Dim lngWasherSize As Integer
        Dim dblNominalSize As Double
        Dim strMaterial As String
        Dim bMetric As Boolean
    End Structure

    Public Sub CleanupObjects()

        ' Every shared object reference, including UIHelper.objItem, is dropped before the
        ' collection so that objects held only by these fields can be reclaimed now rather than at
        ' some later collection.
        objApp = Nothing
        objPage = Nothing
        objDropParent = Nothing
        objEditFastener = Nothing
        objEditBolt = Nothing
        objEditWasher = Nothing
        objEditNut = Nothing
        pDragDropHook = Nothing
        UIHelper.objItem = Nothing
        ' Forcing a collection here frees the released objects at a known point instead of leaving
        ' it to the runtime.
        GC.Collect()

    End Sub

    ''' <summary>
    ''' Returns the thread texture folder without a trailing backslash. It tries the stored
    ''' "ThreadFile" value first and falls back to the application folder if the value cannot be
    ''' read, the group cannot be opened, or the result is blank.
    ''' </summary>
    Public Function GetThreadPath() As String
        Dim objAppUtils As ICAOCommon.AppUtils
        Dim szPath As String

        szPath = Nothing

        objAppUtils = New ICAOCommon.AppUtils
        If objAppUtils.RegistryPreferenceBegin("Directories") Then
            If Not objAppUtils.GetCommonRegistryPreferenceString("ThreadFile", szPath) Then
                ' This fallback covers a missing value. The later blank check covers a group that
                ' could not be opened, which leaves szPath as Nothing.
                szPath = My.Application.Info.DirectoryPath
            End If

            objAppUtils.RegistryPreferenceEnd()
        End If

        If String.IsNullOrWhiteSpace(szPath) Then
            szPath = My.Application.Info.DirectoryPath
        End If

        ' Only one trailing backslash is removed: "D:\Tex\" gives "D:\Tex", but "D:\Tex\\" gives
        ' "D:\Tex\".
        If Right(szPath, 1) = "\" Then
            GetThreadPath = Left(szPath, Len(szPath) - 1)
        Else
            GetThreadPath = szPath
        End If

        objAppUtils = Nothing
    End Function

End Module
