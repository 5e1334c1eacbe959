' Holds the fastener option lists (English and metric nominal sizes, threads per inch, pitches,
' English and metric bolt lengths, and materials) as module-wide arrays whose entries start at
' index 1. GetDefaults passes a fixed path under the user's application-data folder to
' ReadDefaultsFile. That method scans the file for marker lines and hands the line after each
' marker to StoreString, along with one of the seven setting constants. StoreString splits that
' line on tabs and rebuilds the chosen array. When the file is absent or cannot be opened,
' SetHardcodedDefaults fills every array with built-in values instead.
Imports System
Imports Microsoft.VisualBasic
Imports IronCAD
Imports IronCAD.Standard
Imports ICAOCommon
Imports ICAOExpression
Imports ICAOStandard
Module Defaults
    ''' <summary>
    ''' These seven constants are the selector values StoreString switches on to decide which array
    ''' a parsed line goes into; ReadDefaultsFile pairs each file marker with one of them.
    ''' </summary>
    Public Const NOMINAL_SIZES_ENGLISH As Short = 1
    Public Const NOMINAL_SIZES_METRIC As Short = 2
    Public Const THREADS_PER_INCH As Short = 3
    Public Const PITCH As Short = 4
    Public Const BOLT_LENGTH_ENGLISH As Integer = 5
    Public Const BOLT_LENGTH_METRIC As Short = 6
    Public Const MATERIALS As Short = 7
    Public lngFlag As Integer
    ''' <summary>
    ''' Each list array is filled from index 1 upward by both SetHardcodedDefaults and StoreString,
    ''' so element 0 is never assigned and the upper bound equals the number of entries.
    ''' </summary>
    Public dblNominalSizesEnglish() As Double
    Public dblNominalSizesMetric() As Double
    Public dblThreadsPerInch() As Double
    Public dblPitch() As Double
    Public dblLengthsEnglish() As Double
    Public dblLengthsMetric() As Double
    Public strMaterials() As String

    Public Sub GetDefaults()
        ' The file name is appended directly to whatever UserAppDataPath returns, so the result
        ' depends on that path's own trailing form.
        ReadDefaultsFile(New ICAOCommon.AppUtils().UserAppDataPath() & "FastenerData\fastener.txt")
    End Sub
    ''' <summary>
    ''' When the file opens, only the lists whose markers appear in it are rebuilt; any list without
    ''' a marker keeps whatever it held before, and no hardcoded fallback is applied to it.
    ''' </summary>
    Public Sub ReadDefaultsFile(ByVal strFileName As String)
        Dim hInputFile As Integer
        Dim strInputString As String
        Dim strInputStringCopy As String
        Dim theIronCADObjects As New ICAOCommon.ICSystemUtils

        ' A missing file goes straight to the built-in lists in the Else branch below.
        If (theIronCADObjects.DoesFileExist(strFileName)) Then
            ' FreeFile supplies an unused file number, so this handle does not collide with other
            ' files opened through the same legacy file functions.
            hInputFile = FreeFile()
            ' Resume Next stays in force until On Error GoTo 0 below, so errors raised while
            ' reading lines or storing values inside the loop are skipped rather than thrown.
            On Error Resume Next
            FileOpen(hInputFile, strFileName, OpenMode.Input)
            ' Only a failed open is checked here; a nonzero error number means nothing was read,
            ' so the built-in lists are used instead.
            If (Err.Number = 0) Then ' It's there, so read it as necessary...
                While (Not EOF(hInputFile))
                    strInputString = LineInput(hInputFile)

                    ' Lowercasing lets the marker tests match regardless of how the markers are
                    ' capitalised in the file.
                    strInputString = LCase(strInputString)

                    ' InStr matches anywhere in the line, so a marker may sit inside other text.
                    ' After a match, strInputString holds the following data line, so the
                    ' remaining tests in this same pass examine that data line rather than the
                    ' marker.
                    If (InStr(strInputString, "//nominalsizesenglish") <> 0) Then
                        ' for versioning, if we find the identifier, we know the next line is the
                        ' list of english nominal sizes
                        strInputString = LineInput(hInputFile)
                        ' The numeric lists are lowercased before parsing; Val reads the leading
                        ' number either way.
                        strInputStringCopy = LCase(strInputString)
                        ' Store the string for later use
                        StoreString(strInputStringCopy, Defaults.NOMINAL_SIZES_ENGLISH)
                    End If

                    If (InStr(strInputString, "//nominalsizesmetric") <> 0) Then
                        ' for versioning, if we find the identifier, we know the next line is the
                        ' list of metric nominal sizes
                        strInputString = LineInput(hInputFile)
                        strInputStringCopy = LCase(strInputString)
                        ' Store the string for later use
                        StoreString(strInputStringCopy, Defaults.NOMINAL_SIZES_METRIC)
                    End If

                    If (InStr(strInputString, "//threadsperinch") <> 0) Then
                        ' for versioning, if we find the identifier, we know the next line is the
                        ' list of threads per inch
                        strInputString = LineInput(hInputFile)
                        strInputStringCopy = LCase(strInputString)

                        ' Store the string for later use
                        StoreString(strInputStringCopy, Defaults.THREADS_PER_INCH)
                    End If

                    ' The test also matches any longer marker that begins with "//pitch".
                    If (InStr(strInputString, "//pitch") <> 0) Then
                        ' for versioning, if we find the identifier, we know the next line is the
                        ' list of pitches
                        strInputString = LineInput(hInputFile)
                        strInputStringCopy = LCase(strInputString)
                        ' Store the string for later use
                        StoreString(strInputStringCopy, Defaults.PITCH)
                    End If

                    If (InStr(strInputString, "//lengthsenglish") <> 0) Then
                        ' for versioning, if we find the identifier, we know the next line is the
                        ' list of english lengths
                        strInputString = LineInput(hInputFile)
                        strInputStringCopy = LCase(strInputString)
                        ' Store the string for later use
                        StoreString(strInputStringCopy, Defaults.BOLT_LENGTH_ENGLISH)
                    End If

                    If (InStr(strInputString, "//lengthsmetric") <> 0) Then
                        ' for versioning, if we find the identifier, we know the next line is the
                        ' list of metric lengths
                        strInputString = LineInput(hInputFile)
                        strInputStringCopy = LCase(strInputString)
                        ' Store the string for later use
                        StoreString(strInputStringCopy, Defaults.BOLT_LENGTH_METRIC)
                    End If

                    ' The test also matches "//materials", because InStr looks for a substring.
                    If (InStr(strInputString, "//material") <> 0) Then
                        ' for versioning, if we find the identifier, we know the next line is the
                        ' list of materials
                        strInputString = LineInput(hInputFile)
                        ' The materials line is not lowercased, because these strings are stored
                        ' as text and keep the capitalisation written in the file.
                        strInputStringCopy = strInputString
                        ' Store the string for later use
                        StoreString(strInputStringCopy, Defaults.MATERIALS)
                    End If
                End While
                ' The file is closed only on the successful-open path; the failed-open path never
                ' held it open.
                FileClose(hInputFile)
            Else
                SetHardcodedDefaults()
            End If

            ' This restores normal error handling so that failures after this point propagate to
            ' the caller again.
            On Error GoTo 0

        Else
            SetHardcodedDefaults()
        End If

        theIronCADObjects = Nothing
    End Sub

    ''' <summary>
    ''' Every list is overwritten unconditionally. Each ReDim size matches the highest index
    ''' assigned, for example ReDim dblNominalSizesEnglish(23) with entries at indices 1 through 23,
    ''' which leaves element 0 unused as in StoreString.
    ''' </summary>
    Public Sub SetHardcodedDefaults()
        ReDim dblNominalSizesEnglish(23)
        dblNominalSizesEnglish(1) = 0.25
        dblNominalSizesEnglish(2) = 0.3125
        dblNominalSizesEnglish(3) = 0.375
        dblNominalSizesEnglish(4) = 0.4375
        dblNominalSizesEnglish(5) = 0.5
        dblNominalSizesEnglish(6) = 0.625
        dblNominalSizesEnglish(7) = 0.75
        dblNominalSizesEnglish(8) = 0.875
        dblNominalSizesEnglish(9) = 1
        dblNominalSizesEnglish(10) = 1.125
        dblNominalSizesEnglish(11) = 1.25
        dblNominalSizesEnglish(12) = 1.375
        dblNominalSizesEnglish(13) = 1.5
        dblNominalSizesEnglish(14) = 1.75
        dblNominalSizesEnglish(15) = 2
        dblNominalSizesEnglish(16) = 2.25
        dblNominalSizesEnglish(17) = 2.5
        dblNominalSizesEnglish(18) = 2.75
        dblNominalSizesEnglish(19) = 3
        dblNominalSizesEnglish(20) = 3.25
        dblNominalSizesEnglish(21) = 3.5
        dblNominalSizesEnglish(22) = 3.75
        dblNominalSizesEnglish(23) = 4

        ' The metric sizes are in millimetres, and the English sizes above are in inches.
        ReDim dblNominalSizesMetric(29)
        dblNominalSizesMetric(1) = 1.6
        dblNominalSizesMetric(2) = 2
        dblNominalSizesMetric(3) = 2.5
        dblNominalSizesMetric(4) = 3
        dblNominalSizesMetric(5) = 4
        dblNominalSizesMetric(6) = 5
        dblNominalSizesMetric(7) = 6
        dblNominalSizesMetric(8) = 8
        dblNominalSizesMetric(9) = 10
        dblNominalSizesMetric(10) = 12
        dblNominalSizesMetric(11) = 14
        dblNominalSizesMetric(12) = 16
        dblNominalSizesMetric(13) = 18
        dblNominalSizesMetric(14) = 20
        dblNominalSizesMetric(15) = 22
        dblNominalSizesMetric(16) = 24
        dblNominalSizesMetric(17) = 27
        dblNominalSizesMetric(18) = 30
        dblNominalSizesMetric(19) = 33
        dblNominalSizesMetric(20) = 36
        dblNominalSizesMetric(21) = 39
        dblNominalSizesMetric(22) = 42
        dblNominalSizesMetric(23) = 45
        dblNominalSizesMetric(24) = 48
        dblNominalSizesMetric(25) = 52
        dblNominalSizesMetric(26) = 56
        dblNominalSizesMetric(27) = 60
        dblNominalSizesMetric(28) = 64
        dblNominalSizesMetric(29) = 68

        ReDim dblThreadsPerInch(28)
        dblThreadsPerInch(1) = 4
        dblThreadsPerInch(2) = 4.5
        dblThreadsPerInch(3) = 5
        dblThreadsPerInch(4) = 6
        dblThreadsPerInch(5) = 7
        dblThreadsPerInch(6) = 8
        dblThreadsPerInch(7) = 9
        dblThreadsPerInch(8) = 10
        dblThreadsPerInch(9) = 11
        dblThreadsPerInch(10) = 11.5
        dblThreadsPerInch(11) = 12
        dblThreadsPerInch(12) = 13
        dblThreadsPerInch(13) = 14
        dblThreadsPerInch(14) = 16
        dblThreadsPerInch(15) = 18
        dblThreadsPerInch(16) = 20
        dblThreadsPerInch(17) = 24
        dblThreadsPerInch(18) = 27
        dblThreadsPerInch(19) = 28
        dblThreadsPerInch(20) = 32
        dblThreadsPerInch(21) = 36
        dblThreadsPerInch(22) = 40
        dblThreadsPerInch(23) = 44
        dblThreadsPerInch(24) = 48
        dblThreadsPerInch(25) = 56
        dblThreadsPerInch(26) = 64
        dblThreadsPerInch(27) = 72
        dblThreadsPerInch(28) = 80

        ReDim dblPitch(14)
        dblPitch(1) = 0.8
        dblPitch(2) = 1.0
        dblPitch(3) = 1.25
        dblPitch(4) = 1.5
        dblPitch(5) = 1.75
        dblPitch(6) = 2.0
        dblPitch(7) = 2.5
        dblPitch(8) = 3.0
        dblPitch(9) = 3.5
        dblPitch(10) = 4.0
        dblPitch(11) = 4.5
        dblPitch(12) = 5.0
        dblPitch(13) = 5.5
        dblPitch(14) = 6.0

        ReDim dblLengthsEnglish(18)
        dblLengthsEnglish(1) = 1
        dblLengthsEnglish(2) = 1.25
        dblLengthsEnglish(3) = 1.5
        dblLengthsEnglish(4) = 1.75
        dblLengthsEnglish(5) = 2
        dblLengthsEnglish(6) = 2.25
        dblLengthsEnglish(7) = 2.5
        dblLengthsEnglish(8) = 2.75
        dblLengthsEnglish(9) = 3
        dblLengthsEnglish(10) = 3.5
        dblLengthsEnglish(11) = 4
        dblLengthsEnglish(12) = 4.5
        dblLengthsEnglish(13) = 5
        dblLengthsEnglish(14) = 5.5
        dblLengthsEnglish(15) = 6
        dblLengthsEnglish(16) = 8
        dblLengthsEnglish(17) = 10
        dblLengthsEnglish(18) = 12

        ReDim dblLengthsMetric(35)
        dblLengthsMetric(1) = 10
        dblLengthsMetric(2) = 12
        dblLengthsMetric(3) = 14
        dblLengthsMetric(4) = 16
        dblLengthsMetric(5) = 20
        dblLengthsMetric(6) = 25
        dblLengthsMetric(7) = 30
        dblLengthsMetric(8) = 35
        dblLengthsMetric(9) = 40
        dblLengthsMetric(10) = 45
        dblLengthsMetric(11) = 50
        dblLengthsMetric(12) = 55
        dblLengthsMetric(13) = 60
        dblLengthsMetric(14) = 65
        dblLengthsMetric(15) = 70
        dblLengthsMetric(16) = 75
        dblLengthsMetric(17) = 80
        dblLengthsMetric(18) = 85
        dblLengthsMetric(19) = 90
        dblLengthsMetric(20) = 100
        dblLengthsMetric(21) = 110
        dblLengthsMetric(22) = 120
        dblLengthsMetric(23) = 130
        dblLengthsMetric(24) = 140
        dblLengthsMetric(25) = 150
        dblLengthsMetric(26) = 160
        dblLengthsMetric(27) = 170
        dblLengthsMetric(28) = 180
        dblLengthsMetric(29) = 190
        dblLengthsMetric(30) = 200
        dblLengthsMetric(31) = 220
        dblLengthsMetric(32) = 240
        dblLengthsMetric(33) = 260
        dblLengthsMetric(34) = 280
        dblLengthsMetric(35) = 300

        ' The material names come from the project's resource strings rather than literals, so
        ' they follow whatever text the resources supply.
        ReDim strMaterials(6)
        strMaterials(1) = My.Resources.IDS_DG_CBO_MATERIAL_BRASS
        strMaterials(2) = My.Resources.IDS_DG_CBO_MATERIAL_BRONZE
        strMaterials(3) = My.Resources.IDS_DG_CBO_MATERIAL_STAINLESS_STEEL
        strMaterials(4) = My.Resources.IDS_DG_CBO_MATERIAL_COPPER
        strMaterials(5) = My.Resources.IDS_DG_CBO_MATERIAL_ALUMINUM
        strMaterials(6) = My.Resources.IDS_DG_CBO_MATERIAL_NYLON

    End Sub
    ''' <summary>
    ''' Splits a tab-separated line and replaces the list chosen by lngSetting with its fields,
    ''' parsed by Val for the numeric lists and kept as text for materials. For example,
    ''' "0.25&lt;tab&gt;0.5" leaves the English size list with element 1 = 0.25 and element 2 = 0.5.
    ''' Parsing stops at the first empty field, so an empty line leaves the list untouched, and
    ''' "a&lt;tab&gt;&lt;tab&gt;b" stores only "a".
    ''' </summary>
    Public Sub StoreString(ByVal strSettings As String, ByVal lngSetting As Integer)
        Dim lngReturn As Integer
        Dim lngStartPosit As Integer
        Dim strStringPart As String
        Dim blnLoop As Boolean
        Dim blnInitialized As Boolean

        blnLoop = True
        ' blnInitialized makes the first field wipe the old list with a plain ReDim, so each call
        ' replaces a list instead of appending to it.
        blnInitialized = False
        lngReturn = 0

        While (blnLoop)
            ' lngReturn holds the position of the previous tab (0 on the first pass), so each
            ' field starts one character after it.
            lngStartPosit = lngReturn + 1
            lngReturn = InStr(lngStartPosit, strSettings, vbTab, CompareMethod.Binary)
            ' With no tab left, the end of the field is set just past the string's end, so the
            ' final field is taken whole and the loop stops after handling it.
            If (lngReturn = 0) Then
                lngReturn = Len(strSettings) + 1
                blnLoop = False
            End If
            ' Equal positions mean a zero-length field. This happens for an empty line, two
            ' adjacent tabs, or a trailing tab such as "4<tab>", where the start lands on Len + 1.
            If (lngStartPosit = lngReturn) Then
                blnLoop = False
            Else
                ' The field length is the tab position minus the start. For "0.25<tab>0.5", the
                ' first pass has start 1 and a tab at 5, which gives Mid$(…, 1, 4) = "0.25".
                strStringPart = Mid$(strSettings, lngStartPosit, lngReturn - lngStartPosit)

                Select Case lngSetting
                    Case Defaults.NOMINAL_SIZES_ENGLISH
                        ' The first field sizes the array to (1) so that it lands at index 1. Each
                        ' later field grows the array by one with Preserve and is written at the
                        ' new upper bound.
                        If (blnInitialized = False) Then
                            ReDim dblNominalSizesEnglish(1)
                            blnInitialized = True
                        Else
                            ReDim Preserve dblNominalSizesEnglish(UBound(dblNominalSizesEnglish) + 1)
                        End If

                        ' Val returns 0 for text that does not begin with a number, so a field
                        ' with no leading number is stored as 0 rather than raising an error.
                        dblNominalSizesEnglish(UBound(dblNominalSizesEnglish)) = Val(strStringPart)
                    Case Defaults.NOMINAL_SIZES_METRIC
                        If (blnInitialized = False) Then
                            ReDim dblNominalSizesMetric(1)
                            blnInitialized = True
                        Else
                            ReDim Preserve dblNominalSizesMetric(UBound(dblNominalSizesMetric) + 1)
                        End If

                        dblNominalSizesMetric(UBound(dblNominalSizesMetric)) = Val(strStringPart)

                    Case Defaults.THREADS_PER_INCH
                        If (blnInitialized = False) Then
                            ReDim dblThreadsPerInch(1)
                            blnInitialized = True
                        Else
                            ReDim Preserve dblThreadsPerInch(UBound(dblThreadsPerInch) + 1)
                        End If

                        dblThreadsPerInch(UBound(dblThreadsPerInch)) = Val(strStringPart)
                    Case Defaults.PITCH
                        If (blnInitialized = False) Then
                            ReDim dblPitch(1)
                            blnInitialized = True
                        Else
                            ReDim Preserve dblPitch(UBound(dblPitch) + 1)
                        End If

                        dblPitch(UBound(dblPitch)) = Val(strStringPart)
                    Case Defaults.BOLT_LENGTH_ENGLISH
                        If (blnInitialized = False) Then
                            ReDim dblLengthsEnglish(1)
                            blnInitialized = True
                        Else
                            ReDim Preserve dblLengthsEnglish(UBound(dblLengthsEnglish) + 1)
                        End If

                        dblLengthsEnglish(UBound(dblLengthsEnglish)) = Val(strStringPart)
                    Case Defaults.BOLT_LENGTH_METRIC
                        If (blnInitialized = False) Then
                            ReDim dblLengthsMetric(1)
                            blnInitialized = True
                        Else
                            ReDim Preserve dblLengthsMetric(UBound(dblLengthsMetric) + 1)
                        End If

                        dblLengthsMetric(UBound(dblLengthsMetric)) = Val(strStringPart)
                    Case Defaults.MATERIALS
                        If (blnInitialized = False) Then
                            ReDim strMaterials(1)
                            blnInitialized = True
                        Else
                            ReDim Preserve strMaterials(UBound(strMaterials) + 1)
                        End If

                        ' Material fields are stored as read, with no numeric conversion.
                        strMaterials(UBound(strMaterials)) = strStringPart
                End Select
            End If
        End While


    End Sub
End Module
