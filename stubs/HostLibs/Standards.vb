' Stand-in for the host's fastener standards library (ICAOStandard): the dimensions of fasteners
' from the published inch and metric standards, and the unified inch and ISO metric threads.
' Not the host's library.
Namespace ICAOStandard

    ''' <summary>Dimensions of fasteners (in inches) from the inch and metric standards.</summary>
    ''' <remarks>
    ''' Each dimension is a proportion of the nominal size D (or a short table from the standard,
    ''' interpolated), taken in inches for the inch standards and in millimetres for the metric ones,
    ''' and handed back in inches. What each index holds, per FastenerObject and ObjectType:
    ''' Bolt (ASME B18.2.1, B18.2.6, B18.5; ISO 4014, ISO 7412, B18.5.2.1M, DIN 186/261):
    '''   1 hex / hex structural / square: 1 across flats, 2 head height (RelativeSize 2 = heavy hex);
    '''   4 T-head: 3 crowned top height, 4 straight side height, 5 head height (3 + 4), 6 head length;
    '''   5 round, 6 round square neck: 7 head diameter, 8 head height, 10 neck length, 11 neck diagonal;
    '''   7 countersunk: 2 head height; 8 round fin neck: 7 head diameter, 2 head height,
    '''   12 fin depth at the shank, 13 fin depth at the tips, 14 width across the fins.
    ''' Screw (B18.2.1, B18.6.3, B18.3, B18.17; ISO 4017, 4162, 1207, 1580, 4762, 2009, 2010, DIN 316):
    '''   2 head height (overall), 24 slot width, 23 slot depth; 1 across flats; 3 washer diameter,
    '''   4 washer thickness; 5 flange diameter, 6 flange thickness, 7 fillet radius; 8 head diameter;
    '''   9 crown height over the head's side (fillister, oval); 10 radius of the pan head's edge;
    '''   11 socket across flats; wing: 12 span, 13 height, 14 hub height, 15 wing thickness,
    '''   16 wing edge radius, 17 hub radius; thumb: 18 head width, 19 head top radius,
    '''   20 head height, 21 shoulder diameter, 22 shoulder height.
    ''' Nut (B18.2.2, B18.17; ISO 4032, 4035, B18.2.4.6M, DIN 935, 1587, 315), RelativeSize
    '''   1 jam, 2 standard, 3 heavy: 1 across flats, 2 thickness; castle: 4 castle height (in 2),
    '''   3 across corners; dome: 6 hex height, 5 collar between hex and dome, 7 overall height,
    '''   8 tapped depth; wing: 9 span, 10 hub diameter, 11 wing height, 12 axis to wing centre,
    '''   13 wing thickness, 14 hub height.
    ''' Washer (B18.22.1, B18.21.1; ISO 7089/7090/7092/7093, DIN 127, 434, 6797, 137), RelativeSize
    '''   1 narrow, 2 regular, 3 wide: 1 outside diameter (side of a square washer), 2 inside diameter,
    '''   3 thickness (section thickness of a coil), 4 free height of a double coil.
    ''' Pin (B18.8.1, B18.8.2; ISO 2338, 1234, 2339, 8752, 8740): 1 diameter of the chamfered end
    '''   face; cotter: 4 eye diameter, 5 eye length; taper: 2 small end, 3 large end diameter of a
    '''   pin 10 D long; spring: 6 outside diameter before fitting, 7 wall thickness, 8 chamfer
    '''   length; grooved: 6 pilot length, 9 diameter over the grooves.
    ''' Ring (B18.27, DIN 471, 472, 6799): 1 thickness, 2 outside diameter (over the lugs for a
    '''   lug ring, free state for internal rings); E-ring: 3 radial width from the groove;
    '''   self-locking: 3 (external) or 4 (internal) thickness.
    ''' </remarks>
    Public Class FastenerStandards
        Public Enum StandardSystem
            Inches = 1
            Imperial = 1
            English = 1
            EnglishSystem = 1
            SYSTEM_INCH = 1
            Aerospace = 1
            Millimeters = 2
            Metric = 2
            MetricSystem = 2
            SYSTEM_METRIC = 2
            ISO = 2
        End Enum

        Public Property FastenerObject As Integer
        Public Property NominalSize As Double
        Public Property StandardType As StandardSystem
        Public Property RelativeSize As Integer
        Public Property ObjectType As Integer

        ' Hex across flats: ASME B18.2.2 / B18.6.3 nuts up to 1/2 in (1.5 D beyond) and the ISO 4032 series.
        Private Shared ReadOnly InchHexD As Double() = {0.06, 0.086, 0.112, 0.138, 0.164, 0.19, 0.216, 0.25, 0.3125, 0.375, 0.4375, 0.5}
        Private Shared ReadOnly InchHexF As Double() = {0.15625, 0.1875, 0.25, 0.3125, 0.34375, 0.375, 0.4375, 0.4375, 0.5, 0.5625, 0.6875, 0.75}
        Private Shared ReadOnly IsoHexD As Double() = {1.6, 2, 2.5, 3, 3.5, 4, 5, 6, 8, 10, 12, 14, 16, 18, 20, 22, 24, 27, 30, 33, 36, 39, 42, 45, 48, 52, 56, 60, 64}
        Private Shared ReadOnly IsoHexS As Double() = {3.2, 4, 5, 5.5, 6, 7, 8, 10, 13, 16, 18, 21, 24, 27, 30, 34, 36, 41, 46, 50, 55, 60, 65, 70, 75, 80, 85, 90, 95}
        ' ISO 4032 nut thickness.
        Private Shared ReadOnly IsoNutD As Double() = {1.6, 2, 2.5, 3, 4, 5, 6, 8, 10, 12, 16, 20, 24, 30, 36, 42, 48, 56, 64}
        Private Shared ReadOnly IsoNutM As Double() = {1.3, 1.6, 2, 2.4, 3.2, 4.7, 5.2, 6.8, 8.4, 10.8, 14.8, 18, 21.5, 25.6, 31, 34, 38, 45, 51}
        ' ASME B18.6.3 slot width.
        Private Shared ReadOnly InchSlotD As Double() = {0.06, 0.112, 0.19, 0.25, 0.5, 0.75}
        Private Shared ReadOnly InchSlotW As Double() = {0.023, 0.039, 0.06, 0.075, 0.106, 0.149}
        ' ISO 7089 washer thickness.
        Private Shared ReadOnly IsoWasherD As Double() = {1.6, 2, 3, 4, 5, 6, 8, 10, 12, 16, 20, 24, 30, 36, 42, 64}
        Private Shared ReadOnly IsoWasherH As Double() = {0.3, 0.3, 0.5, 0.8, 1, 1.6, 1.6, 2, 2.5, 3, 3, 4, 4, 5, 8, 10}
        ' Retaining ring thickness: ASME B18.27 (inch) and DIN 471/472.
        Private Shared ReadOnly InchRingD As Double() = {0.125, 0.25, 0.5, 1, 1.5, 2, 2.5, 3, 4}
        Private Shared ReadOnly InchRingT As Double() = {0.01, 0.025, 0.035, 0.042, 0.05, 0.062, 0.078, 0.093, 0.109}
        Private Shared ReadOnly DinRingD As Double() = {3, 6, 10, 20, 30, 40, 50, 80, 100, 200}
        Private Shared ReadOnly DinRingS As Double() = {0.4, 0.7, 1, 1.2, 1.5, 1.75, 2, 2.5, 3, 4}

        Private m_Dims(24) As Double
        Private m_Metric As Boolean

        Public Sub SetDimensionsTable()
            m_Metric = (StandardType = StandardSystem.Metric)
            Dim d As Double = If(m_Metric, NominalSize * 25.4, NominalSize)
            m_Dims = New Double(24) {}
            Select Case FastenerObject
                Case FastenerClassIDs.BOLT : SetBolt(d)
                Case FastenerClassIDs.NUT : SetNut(d)
                Case FastenerClassIDs.WASHER : SetWasher(d)
                Case FastenerClassIDs.PIN : SetPin(d)
                Case FastenerClassIDs.RING : SetRing(d)
                Case FastenerClassIDs.SCREW : SetScrew(d)
            End Select
            If m_Metric Then
                For i As Integer = 0 To m_Dims.Length - 1
                    m_Dims(i) /= 25.4
                Next
            End If
        End Sub

        Public Function GetDimension(ByVal index As Integer) As Double
            Return m_Dims(index)
        End Function

        Private Sub SetBolt(ByVal d As Double)
            Select Case ObjectType
                Case 1, 3 ' hex (B18.2.1, ISO 4014; heavy hex) and square (B18.2.1, DIN 478)
                    m_Dims(1) = AcrossFlats(d, ObjectType = 1 And RelativeSize = 2)
                    m_Dims(2) = HexHeadHeight(d, 2 / 3)
                Case 2 ' heavy hex structural (B18.2.6, ISO 7412)
                    m_Dims(1) = AcrossFlats(d, True)
                    m_Dims(2) = HexHeadHeight(d, 0.625)
                Case 4 ' T-head (DIN 186/261)
                    m_Dims(3) = 0.25 * d
                    m_Dims(4) = 0.45 * d
                    m_Dims(5) = m_Dims(3) + m_Dims(4)
                    m_Dims(6) = 2.1 * d
                Case 5, 6, 8 ' round head (B18.5, B18.5.2.1M); the square neck and the fins are as deep as the head
                    m_Dims(7) = If(m_Metric, 2.2 * d, 2 * d + 0.09375)
                    m_Dims(8) = If(m_Metric, 0.55 * d, 0.5 * d + 0.03125)
                    m_Dims(2) = m_Dims(8)
                    m_Dims(10) = m_Dims(8)
                    m_Dims(11) = Math.Sqrt(2) * d
                    m_Dims(12) = m_Dims(8)
                    m_Dims(13) = m_Dims(8) / 2
                    m_Dims(14) = 1.8 * d
                Case 7 ' countersunk
                    m_Dims(2) = CountersunkHeight(d)
            End Select
        End Sub

        Private Sub SetScrew(ByVal d As Double)
            Dim k As Double
            Select Case ObjectType
                Case 1 ' hex cap screw (B18.2.1, ISO 4017)
                    m_Dims(1) = AcrossFlats(d, False)
                    k = HexHeadHeight(d, 0.625)
                Case 2 ' hex washer head (B18.6.3)
                    m_Dims(1) = AcrossFlats(d, False)
                    k = HexHeadHeight(d, 0.625)
                    m_Dims(3) = 1.35 * m_Dims(1)
                    m_Dims(4) = 0.2 * k
                Case 3 ' hex flange (ISO 4162, B18.2.1)
                    m_Dims(1) = AcrossFlats(d, False)
                    k = 0.9 * d
                    m_Dims(5) = 2.2 * d
                    m_Dims(6) = 0.15 * d
                    m_Dims(7) = 0.075 * d
                Case 4 ' cheese (ISO 1207)
                    m_Dims(8) = 1.6 * d + Mm(0.3)
                    k = 0.6 * d + Mm(0.1)
                Case 5 ' fillister (B18.6.3)
                    m_Dims(8) = 1.5 * d
                    k = 0.85 * d
                    m_Dims(9) = 0.17 * d
                Case 6 ' pan (B18.6.3, ISO 1580)
                    m_Dims(8) = 2 * d
                    k = If(m_Metric, 0.6, 0.7) * d
                    m_Dims(10) = 0.3 * d
                Case 7 ' round (B18.6.3)
                    m_Dims(8) = 2 * d
                    k = 0.7 * d
                Case 8 ' socket head cap screw (B18.3, ISO 4762)
                    m_Dims(8) = If(m_Metric, 1.5 * d + 1, 1.5 * d)
                    k = d
                    m_Dims(11) = If(m_Metric, 0.8, 0.75) * d
                Case 9 ' flat countersunk (B18.6.3 82°, ISO 2009 90°)
                    k = CountersunkHeight(d)
                Case 10 ' oval (B18.6.3, ISO 2010): the countersunk head and a crown of D/4
                    m_Dims(8) = CountersunkDiameter(d)
                    m_Dims(9) = 0.25 * d
                    k = CountersunkHeight(d) + m_Dims(9)
                Case 11 ' wing (DIN 316, B18.17)
                    m_Dims(12) = 5 * d
                    m_Dims(13) = 2.5 * d
                    m_Dims(14) = d
                    m_Dims(15) = 0.4 * d
                    m_Dims(16) = 1.25 * d
                    m_Dims(17) = d
                Case 12 ' thumb (B18.17 type A)
                    m_Dims(18) = 3 * d
                    m_Dims(19) = 1.5 * d
                    m_Dims(20) = 2 * d
                    m_Dims(21) = 1.5 * d
                    m_Dims(22) = 0.75 * d
            End Select
            m_Dims(2) = k
            m_Dims(24) = If(m_Metric, 0.25 * d, Interp(d, InchSlotD, InchSlotW))
            m_Dims(23) = 0.45 * k
        End Sub

        Private Sub SetNut(ByVal d As Double)
            Dim heavy As Boolean = (RelativeSize = 3)
            Select Case ObjectType
                Case 1 To 5 ' hex, washer face, insert and prevailing torque locking, square
                    m_Dims(1) = AcrossFlats(d, heavy)
                    m_Dims(2) = NutThickness(d)
                Case 6 ' slotted castle (DIN 935): the castle adds 3/8 D to the nut
                    m_Dims(1) = AcrossFlats(d, heavy)
                    m_Dims(4) = 0.375 * d
                    m_Dims(2) = NutThickness(d) + m_Dims(4)
                    m_Dims(3) = m_Dims(1) / Math.Cos(Math.PI / 6)
                Case 7 ' dome (DIN 1587): the dome is as wide as the hex
                    m_Dims(1) = AcrossFlats(d, False)
                    m_Dims(6) = 0.8 * d
                    m_Dims(7) = 1.75 * d
                    m_Dims(5) = Math.Max(0, m_Dims(7) - m_Dims(6) - m_Dims(1) / 2)
                    m_Dims(8) = 1.1 * d
                Case 8 ' wing (DIN 315, B18.17)
                    m_Dims(9) = 5 * d
                    m_Dims(10) = 2 * d
                    m_Dims(11) = 2.5 * d
                    m_Dims(12) = (m_Dims(9) + m_Dims(10)) / 4
                    m_Dims(13) = 0.4 * d
                    m_Dims(14) = d
            End Select
        End Sub

        Private Sub SetWasher(ByVal d As Double)
            Dim i As Integer = If(RelativeSize = 1 Or RelativeSize = 3, RelativeSize, 2) - 1
            Dim f As Double = (New Double() {0.8, 1, 1.25})(i)
            Dim id As Double = If(m_Metric, 1.04 * d + 0.15, d + If(d > 0.5, 0.0625, 0.03125))
            ' Plain washers: SAE / USS / wide (B18.22.1), ISO 7092 / 7089 / 7093.
            Dim plainOd As Double = If(m_Metric, (New Double() {1.65 * d + 1, 1.85 * d + 1, 3 * d})(i), (New Double() {2, 2.5, 3.5})(i) * d + 0.125)
            Dim od As Double = plainOd
            Dim t As Double
            Select Case ObjectType
                Case 1, 2, 9 ' plain, chamfered (ISO 7090), square
                    t = f * If(m_Metric, Interp(d, IsoWasherD, IsoWasherH), 0.14 * d + 0.03)
                Case 3, 4 ' helical spring lock (B18.21.1 regular, DIN 127 B); a double coil is two turns
                    id = 1.02 * d
                    od = id + 2 * f * If(m_Metric, 0.25 * d + 1, 0.27 * d + 0.04)
                    t = f * If(m_Metric, 0.2 * d + 0.4, 0.25 * d)
                    m_Dims(4) = 4 * t
                Case 5 ' taper (DIN 434), mean thickness
                    t = f * (0.2 * d + Mm(2.5))
                Case 6, 7 ' toothed lock (DIN 6797, B18.21.1)
                    od = id + f * (1.6 * d + Mm(1.5) - id)
                    t = f * (0.05 * d + Mm(0.4))
                Case 8 ' crinkle (DIN 137)
                    t = f * (0.06 * d + Mm(0.1))
            End Select
            m_Dims(1) = od
            m_Dims(2) = id
            m_Dims(3) = t
        End Sub

        Private Sub SetPin(ByVal d As Double)
            Select Case ObjectType
                Case 1, 5 ' parallel (ISO 2338, B18.8.2) and grooved (ISO 8740, B18.8.2): chamfer 0.15 D
                    m_Dims(1) = 0.7 * d
                    m_Dims(6) = 0.25 * d
                    m_Dims(9) = 1.04 * d + Mm(0.1)
                Case 2 ' cotter (ISO 1234, B18.8.1)
                    m_Dims(4) = 1.85 * d
                    m_Dims(5) = 2 * d
                Case 3 ' taper 1:50 from the small end (ISO 2339), 1:48 from the large end (B18.8.2)
                    If m_Metric Then
                        m_Dims(2) = d
                        m_Dims(3) = d + 10 * d / 50
                    Else
                        m_Dims(2) = d - 10 * d / 48
                        m_Dims(3) = d
                    End If
                Case 4 ' slotted spring (ISO 8752, B18.8.2)
                    m_Dims(6) = 1.03 * d + Mm(0.4)
                    m_Dims(7) = 0.2 * d
                    m_Dims(1) = 0.9 * d
                    m_Dims(8) = 0.12 * d
            End Select
        End Sub

        Private Sub SetRing(ByVal d As Double)
            Dim t As Double = If(m_Metric, Interp(d, DinRingD, DinRingS), Interp(d, InchRingD, InchRingT))
            Select Case ObjectType
                Case FastenerObjectTypes.EXTERNAL ' free inside diameter 0.93 D plus twice the section 0.08 D + 1 mm
                    m_Dims(1) = t
                    m_Dims(2) = 1.09 * d + Mm(2)
                Case FastenerObjectTypes.LUG_EXTERNAL ' over the lugs, lug height 0.09 D + 2.2 mm
                    m_Dims(1) = t
                    m_Dims(2) = 1.11 * d + Mm(4.4)
                Case FastenerObjectTypes.INTERNAL
                    m_Dims(1) = t
                    m_Dims(2) = 1.075 * d
                Case FastenerObjectTypes.E_RING ' groove 0.8 D
                    m_Dims(1) = 0.04 * d + Mm(0.4)
                    m_Dims(2) = 1.5 * d + Mm(1)
                    m_Dims(3) = (m_Dims(2) - 0.8 * d) / 2
                Case FastenerObjectTypes.EXTERNAL_SHEET_LOCK
                    m_Dims(3) = 0.025 * d + Mm(0.2)
                    m_Dims(2) = 2 * d + Mm(1)
                Case FastenerObjectTypes.INTERNAL_SHEET_LOCK
                    m_Dims(4) = 0.025 * d + Mm(0.2)
                    m_Dims(2) = 1.03 * d + Mm(0.3)
            End Select
        End Sub

        Private Function AcrossFlats(ByVal d As Double, ByVal heavy As Boolean) As Double
            ' Heavy hex: B18.2.1/B18.2.2 1.5 D + 1/8 in; B18.2.4.6M/B18.2.3.7M (M12 21 ... M36 60) 1.6 d + 2 mm.
            If heavy Then Return If(m_Metric, 1.6 * d + 2, 1.5 * d + 0.125)
            Return If(m_Metric, Interp(d, IsoHexD, IsoHexS), Interp(d, InchHexD, InchHexF))
        End Function

        ''' <summary>Hex head height: the inch ratio of B18.2.1, or ISO 4014/4017 (0.625 d + 0.2 mm).</summary>
        Private Function HexHeadHeight(ByVal d As Double, ByVal inchRatio As Double) As Double
            Return If(m_Metric, 0.625 * d + 0.2, inchRatio * d)
        End Function

        Private Function NutThickness(ByVal d As Double) As Double
            Select Case RelativeSize
                Case 1 ' jam (B18.2.2, ISO 4035)
                    Return If(m_Metric, 0.5 * d, If(d <= 0.625, 0.625 * d, 0.5 * d + 0.0625))
                Case 3 ' heavy (B18.2.2, B18.2.4.6M)
                    Return If(m_Metric, d, d - 1 / 64)
                Case Else
                    Return If(m_Metric, Interp(d, IsoNutD, IsoNutM), 0.875 * d)
            End Select
        End Function

        Private Function CountersunkDiameter(ByVal d As Double) As Double
            Return If(m_Metric, 2.1, 2) * d
        End Function

        ''' <summary>Height of a countersunk head of 82° (inch) or 90° (metric) over the body D.</summary>
        Private Function CountersunkHeight(ByVal d As Double) As Double
            Dim halfAngle As Double = If(m_Metric, 45, 41) * Math.PI / 180
            Return (CountersunkDiameter(d) - d) / 2 / Math.Tan(halfAngle)
        End Function

        ''' <summary>A length given in millimetres, in the units of the standard in use.</summary>
        Private Function Mm(ByVal value As Double) As Double
            Return If(m_Metric, value, value / 25.4)
        End Function

        ''' <summary>Linear between the table's points; proportional to the size outside them.</summary>
        Private Shared Function Interp(ByVal x As Double, ByVal xs As Double(), ByVal ys As Double()) As Double
            If x <= xs(0) Then Return ys(0) * x / xs(0)
            For i As Integer = 1 To xs.Length - 1
                If x <= xs(i) Then Return ys(i - 1) + (ys(i) - ys(i - 1)) * (x - xs(i - 1)) / (xs(i) - xs(i - 1))
            Next
            Return ys(ys.Length - 1) * x / xs(xs.Length - 1)
        End Function
    End Class

    ''' <summary>Unified inch and ISO metric screw threads.</summary>
    ''' <remarks>
    ''' Designations read "1/4-20 UNC", "1 1/8-12 UNF", "#10-32 UNF" (ASME B1.1) and "M8x1.25", "M8x1"
    ''' (ISO 261/262, the pitch always written). Diameters are in the system's own unit, as the dialog's
    ''' size fields hold them: inches for unified threads, millimetres for metric ones; the thread count
    ''' is threads per inch or the pitch in millimetres.
    ''' </remarks>
    Public Class ThreadingStandards
        ' Major diameter, UNC and UNF threads per inch (0: none).
        Private Shared ReadOnly Unified As Double()() = {
            New Double() {0.06, 0, 80}, New Double() {0.073, 64, 72}, New Double() {0.086, 56, 64},
            New Double() {0.099, 48, 56}, New Double() {0.112, 40, 48}, New Double() {0.125, 40, 44},
            New Double() {0.138, 32, 40}, New Double() {0.164, 32, 36}, New Double() {0.19, 24, 32},
            New Double() {0.216, 24, 28}, New Double() {0.25, 20, 28}, New Double() {0.3125, 18, 24},
            New Double() {0.375, 16, 24}, New Double() {0.4375, 14, 20}, New Double() {0.5, 13, 20},
            New Double() {0.5625, 12, 18}, New Double() {0.625, 11, 18}, New Double() {0.75, 10, 16},
            New Double() {0.875, 9, 14}, New Double() {1, 8, 12}, New Double() {1.125, 7, 12},
            New Double() {1.25, 7, 12}, New Double() {1.375, 6, 12}, New Double() {1.5, 6, 12},
            New Double() {1.75, 5, 0}, New Double() {2, 4.5, 0}, New Double() {2.25, 4.5, 0},
            New Double() {2.5, 4, 0}, New Double() {2.75, 4, 0}, New Double() {3, 4, 0},
            New Double() {3.25, 4, 0}, New Double() {3.5, 4, 0}, New Double() {3.75, 4, 0},
            New Double() {4, 4, 0}}
        ' Major diameter, coarse pitch, fine pitches.
        Private Shared ReadOnly IsoMetric As Double()() = {
            New Double() {1.6, 0.35, 0.2}, New Double() {2, 0.4, 0.25}, New Double() {2.5, 0.45, 0.35},
            New Double() {3, 0.5, 0.35}, New Double() {3.5, 0.6, 0.35}, New Double() {4, 0.7, 0.5},
            New Double() {5, 0.8, 0.5}, New Double() {6, 1, 0.75}, New Double() {8, 1.25, 1},
            New Double() {10, 1.5, 1.25, 1}, New Double() {12, 1.75, 1.5, 1.25}, New Double() {14, 2, 1.5},
            New Double() {16, 2, 1.5}, New Double() {18, 2.5, 2, 1.5}, New Double() {20, 2.5, 2, 1.5},
            New Double() {22, 2.5, 2, 1.5}, New Double() {24, 3, 2}, New Double() {27, 3, 2},
            New Double() {30, 3.5, 2}, New Double() {33, 3.5, 2}, New Double() {36, 4, 3},
            New Double() {39, 4, 3}, New Double() {42, 4.5, 3}, New Double() {45, 4.5, 3},
            New Double() {48, 5, 3}, New Double() {52, 5, 4}, New Double() {56, 5.5, 4},
            New Double() {60, 5.5, 4}, New Double() {64, 6, 4}, New Double() {68, 6, 4}}

        Private ReadOnly m_Designations As New List(Of String)
        Private ReadOnly m_Diameters As New List(Of Double)
        Private ReadOnly m_Counts As New List(Of Double)

        Public Property MajorDiameter As Double
        Public Property Metric As Boolean

        Public ReadOnly Property Designations As Integer
            Get
                Return m_Designations.Count
            End Get
        End Property

        Public Sub SetDesignations()
            m_Designations.Clear()
            m_Diameters.Clear()
            m_Counts.Clear()
            For Each row As Double() In If(Metric, IsoMetric, Unified)
                If MajorDiameter <> 0 AndAlso Math.Abs(row(0) - MajorDiameter) > 0.0001 Then Continue For
                For i As Integer = 1 To row.Length - 1
                    If row(i) = 0 Then Continue For
                    m_Diameters.Add(row(0))
                    m_Counts.Add(row(i))
                    If Metric Then
                        m_Designations.Add("M" & Num(row(0)) & "x" & Num(row(i)))
                    Else
                        m_Designations.Add(InchSize(row(0)) & "-" & Num(row(i)) & If(i = 1, " UNC", " UNF"))
                    End If
                Next
            Next
        End Sub

        Public Function GetDesignation(ByVal i As Integer) As String
            Return m_Designations(i - 1)
        End Function

        Public Function GetDiameter(ByVal i As Integer) As Double
            Return m_Diameters(i - 1)
        End Function

        Public Function GetThreadCount(ByVal i As Integer) As Double
            Return m_Counts(i - 1)
        End Function

        ''' <summary>The number after the last "-" (threads per inch) or "x" (pitch).</summary>
        Public Function GetThreadCountFromDesignation(ByVal designation As String) As Double
            Return Val(designation.Substring(designation.LastIndexOfAny("-xX".ToCharArray()) + 1))
        End Function

        Private Shared Function Num(ByVal value As Double) As String
            Return value.ToString(System.Globalization.CultureInfo.InvariantCulture)
        End Function

        ''' <summary>"#n" for the numbered sizes (0.060 + 0.013 n), else whole and sixteenths.</summary>
        Private Shared Function InchSize(ByVal d As Double) As String
            If d < 0.25 Then Return "#" & CInt((d - 0.06) / 0.013)
            Dim whole As Integer = CInt(Math.Floor(d))
            Dim n As Integer = CInt((d - whole) * 16)
            Dim den As Integer = 16
            Do While n > 0 AndAlso n Mod 2 = 0
                n \= 2
                den \= 2
            Loop
            If n = 0 Then Return CStr(whole)
            Return If(whole > 0, whole & " ", "") & n & "/" & den
        End Function
    End Class

End Namespace
