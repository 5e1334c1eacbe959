' A COM-visible class whose OnDragDrop entry point takes a drag-and-drop hook, resets shared
' state, stores the hook's Application and Page, and runs OnDrop between a global object count
' increment and decrement before cleanup. The nested enums give numeric codes for fastener
' options, several with alias names that share one value.
Imports ICAOCommon
Imports System.Runtime.InteropServices

''' <summary>
''' With ClassInterfaceType.None and no interfaces implemented, COM clients can reach this class
''' only through late binding, by the fixed Guid and ProgId.
''' </summary>
<ClassInterface(ClassInterfaceType.None)> _
<Guid("400424E2-8CCA-4080-9C1C-04B3ABFC5A85")> _
<ProgId("ZenraRa.Fastener")> _
Public Class Fastener
    Public Sub OnDragDrop(ByVal pDragDropHook As Object)
        Call ICSystemUtils.SetUiCulture()

        ' Clears any dialog instance left from an earlier call.
        g_pDlgInstance = Nothing

        ' The hook is typed Object, so these members are late-bound; a hook without Application or
        ' Page fails at run time here.
        objApp = pDragDropHook.Application
        objPage = pDragDropHook.Page
        Globals.pDragDropHook = pDragDropHook

        'reset globals to zero/default to support OnDragDrop or OnTimer events
        Diameter = 0

        ' There is no Try/Finally, so if OnDrop throws, the decrement and CleanupObjects are not
        ' reached.
        Call IncrementGlobalObjectCount()
        blnEditingFastener = False
        Call OnDrop(pDragDropHook)
        Call DecrementGlobalObjectCount()
        Call CleanupObjects()
    End Sub

    ''' <summary>
    ''' Aliases share values: SpringTension, SpringType and Spring are all 4, so a stored 4 cannot
    ''' tell which name was used.
    ''' </summary>
    Public Enum PinTypes
        Parallel = 1
        Cotter = 2
        Taper = 3
        SpringTension = 4
        SpringType = SpringTension
        Spring = SpringTension
        Grooved = 5
    End Enum

    Public Enum ScrewBodyTypes
        Standard = 1
        Shoulder = 2
        Reduced = 3
        NoBody = 4
    End Enum

    Public Enum BoltBodyTypes
        Standard = 1
        Shoulder = 2
        Reduced = 3
    End Enum

    ''' <summary>
    ''' Socket is Hex (4).
    ''' </summary>
    Public Enum CrossRecesses
        Slot = 1
        Type1A = 2
        Type3 = 3
        Hex = 4
        Socket = Hex
        Type2 = 5
        Type1 = 6
        None = 7
    End Enum

    Public Enum RingTypes
        External = 1
        LugExternal = 2
        Internal = 3
        ERing = 4
        InternalSelfLock = 5
        ISL = InternalSelfLock
        ExternalSelfLock = 6
        ESL = ExternalSelfLock
    End Enum

    Public Enum WasherSizes
        Narrow = 1
        Regular = 2
        Wide = 3
    End Enum

    Public Enum WasherTypes
        Plain = 1
        Chamfered = 2
        SingleCoil = 3
        DoubleCoil = 4
        RoundTaper = 5
        ExternalTeeth = 6
        InternalTeeth = 7
        Crinkle = 8
        Square = 9
        None = 10
        NoWasher = None
    End Enum

    Public Enum NutTypes
        Standard = 1
        WasherFace = 2
        InsertLocking = 3
        SelfLocking = 4
        Square = 5
        SQRNut = Square
        SlottedCastle = 6
        Dome = 7
        DomeNut = Dome
        Wing = 8
        None = 9
        NoNut = None
    End Enum

    Public Enum NutSizes
        Jam = 1
        Reduced = Jam
        Standard = 2
        Heavy = 3
        High = Heavy
    End Enum

    Public Enum HeadTypes
        Hex = 1
        HexWasher = 2
        Washer = HexWasher
        HexFlange = 3
        Flange = HexFlange
        HexStruct = 4
        HexStructural = HexStruct
        Square = 5
        THead = 6
        Round = 7
        Rounded = Round
        RoundSquare = 8
        RoundedSquare = RoundSquare
        Countersunk = 9
        Flat = Countersunk
        RoundFin = 10
        Cheese = 11
        Fillister = 12
        Pan = 13
        Socket = 14
        Oval = 15
        Thumb = 16
        Wing = 17
        None = 18
        NoHead = None
    End Enum

    Public Enum PointTypes
        Flat = 1
        Chamfered = 2
        Round = 3
        Cone = 4
        SelfTapping = 5
    End Enum

    ''' <summary>
    ''' These values are separate bits, so they combine with Or; 3 asks for both threads and
    ''' callout.
    ''' </summary>
    Public Enum TransferToDrawingFlags
        TransferCosmeticThreads = 1
        TransferCallout = 2
    End Enum
End Class
