' Drives the fastener dialog held in g_pDlgInstance: it moves values between the dialog's fields
' and the module-level Current*Data structures, keeps the size, thread and length drop-down lists
' in step with the chosen unit system, checks entries, and builds bolt, screw, nut, washer, pin or
' ring shapes from the saved data. A tab change runs SetFormData, which saves the tab being left
' before it loads the tab being entered. ClickOK saves the selected tab and then calls
' DispatchFastener, so the Create routines read data that SaveFormData has just written. English
' values go to the shape objects as entered, and metric values are divided by dblMetricConversion
' first. When an existing fastener is being edited, the Create routines delete, empty or rebuild
' its shapes rather than placing new ones at objDropParent.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports ICAOCommon
Imports ICAOExpression.ExpressionServer
Imports ICAOStandard
''' <summary>
''' Module members are shared, so the Current*Data structures and the flags below keep the dialog's
''' state between calls. The save, load, create and validation routines all read and write them.
''' </summary>
Module UIHelper
    
    'Editable size lists
    Public Enum FormDimensions
        ''' <summary>
        ''' AddDimensionValue uses this value to pick which list to extend. ValidateInput maps each
        ''' field ID to one of these values, and None (0) means the field has no editable list.
        ''' </summary>
        NominalSize = 1
        ThreadsPerInch = 2
        Length = 3
        None = 0
    End Enum

    'Extended field IDs
    Public Const FIELD_BOLT_NSIZE As Short = 1
    ''' <summary>
    ''' These are the field user IDs passed to GetFieldValue and SetFieldValue.
    ''' </summary>
    Public Const FIELD_BOLT_BDIAMETER As Short = 2
    ''' <summary>
    ''' Besides the value calls, these IDs select fields for AddFieldFlag, RemoveFieldFlag,
    ''' RedefineFieldVariableName and GetFieldFromUserID, and ValidateInput and
    ''' OnValidationSucceeded branch on them.
    ''' </summary>
    Public Const FIELD_BOLT_THREADS As Short = 3
    Public Const FIELD_BOLT_LENGTH As Short = 4

    ''' <summary>
    ''' The screw IDs follow the bolt IDs but list the body diameter last: FIELD_SCREW_BDIAMETER is
    ''' 8, while FIELD_BOLT_BDIAMETER is 2. Code must use the names, not offsets from the bolt IDs.
    ''' </summary>
    Public Const FIELD_SCREW_NSIZE As Short = 5
    Public Const FIELD_SCREW_THREADS As Short = 6
    Public Const FIELD_SCREW_LENGTH As Short = 7
    Public Const FIELD_SCREW_BDIAMETER As Short = 8

    ''' <summary>
    ''' Nuts have no length field, and washers and pins have no thread field. PopupNominalSizesSet
    ''' keeps lngThreadField at -1 for those tabs and skips the thread step.
    ''' </summary>
    Public Const FIELD_NUT_NSIZE As Short = 9
    Public Const FIELD_NUT_THREADS As Short = 10

    Public Const FIELD_WASHER_NSIZE As Short = 11

    Public Const FIELD_PIN_NSIZE As Short = 12
    Public Const FIELD_PIN_LENGTH As Short = 13

    ''' <summary>
    ''' ClickRingType decides which of these two ring diameters is editable and which is held
    ''' constant.
    ''' </summary>
    Public Const FIELD_RING_SHAFT_DIAMETER As Short = 14
    Public Const FIELD_RING_HOUSE_DIAMETER As Short = 15

    ''' <summary>
    ''' The override thread length fields are numbered after the ring fields.
    ''' </summary>
    Public Const FIELD_BOLT_THREAD_LENGTH As Short = 16
    Public Const FIELD_SCREW_THREAD_LENGTH As Short = 17

    'Standard constants for English/metric tables
    Public Const UNITS_ENGLISH As Short = 1
    ''' <summary>
    ''' GetCurrentUnits returns one of these two values, or 0 when neither unit option is checked.
    ''' The Select Case blocks below test only these two values, so with 0 they leave their targets
    ''' unchanged.
    ''' </summary>
    Public Const UNITS_METRIC As Short = 2

    'Positions in the added nut and washer lists
    Public Const INDEX_BN_STANDARD As Short = 0
    ''' <summary>
    ''' These are positions in cboBParamAddNut.
    ''' </summary>
    Public Const INDEX_BN_WASHER_FACE As Short = 1
    ''' <summary>
    ''' GetBoltNut and SetBoltNut translate between these list positions and Fastener.NutTypes
    ''' values. If the list items are reordered, these constants must change with them.
    ''' </summary>
    Public Const INDEX_BN_INSERT_LOCKING As Short = 2
    Public Const INDEX_BN_SELF_LOCKING As Short = 3
    Public Const INDEX_BN_SQUARE As Short = 4
    Public Const INDEX_BN_SLOTTED_CASTLE As Short = 5
    Public Const INDEX_BN_DOME As Short = 6
    Public Const INDEX_BN_WING As Short = 7

    ''' <summary>
    ''' These are positions in cboBParamAddWasher.
    ''' </summary>
    Public Const INDEX_BW_PLAIN As Short = 0
    ''' <summary>
    ''' GetBoltWasher and SetBoltWasher use these positions in the same way for the washer list.
    ''' </summary>
    Public Const INDEX_BW_CHAMFERED As Short = 1
    Public Const INDEX_BW_SINGLE_COIL As Short = 2
    Public Const INDEX_BW_DOUBLE_COIL As Short = 3
    Public Const INDEX_BW_ROUND_TAPER As Short = 4
    Public Const INDEX_BW_EXTERNAL_TEETH As Short = 5
    Public Const INDEX_BW_INTERNAL_TEETH As Short = 6
    Public Const INDEX_BW_CRINKLE As Short = 7
    Public Const INDEX_BW_SQUARE As Short = 8

    ''' <summary>
    ''' SaveFormData and LoadFormData copy these two fields before their work and put them back
    ''' afterwards, so a selection made before a tab change survives it.
    ''' </summary>
    Public blnItemSelected As Boolean
    Public objItem As Object

    ''' <summary>
    ''' These hold the last values saved from each tab. SaveFormData writes them from the dialog,
    ''' LoadFormData writes them back into the dialog, the Create routines read them, and SetUnits
    ''' overwrites their sizes with unit defaults.
    ''' </summary>
    Public CurrentBoltData As BoltData
    Public CurrentNutData As NutData
    Public CurrentWasherData As WasherData
    Public CurrentPinData As PinData
    Public CurrentRingData As RingData
    Public CurrentScrewData As ScrewData
    ''' <summary>
    ''' CreateBolt compares this against CurrentBoltData field by field. The result decides whether
    ''' the nut, the washer or the bolt shape is rebuilt, removed or moved during an edit.
    ''' </summary>
    Public OriginalBoltData As BoltData

    ''' <summary>
    ''' LoadFormData sets this to True while it writes saved values into the thread and size fields,
    ''' and clears it at the end of each tab's branch.
    ''' </summary>
    Public bUserSetThreadPerInch As Boolean
    ''' <summary>
    ''' While this is True, SetFormData does nothing, so a tab change during validation neither
    ''' saves nor loads a tab.
    ''' </summary>
    Public bInValidation As Boolean
    Public bSettingUnits As Boolean

    Public Const ERROR_NULL As Short = 0
    Public Const ERROR_GENERAL As Short = 1
    Public Const ERROR_IN_VALIDATION As Short = 2

    ''' <summary>
    ''' Sets a check box and enables or disables the controls that depend on it. The static bInUse
    ''' makes a call that arrives while another is still running return at once; such a call can
    ''' come from an event raised by setting CheckState. With no dependent controls, the bounds are
    ''' 0 and -1 and the loop does not run.
    ''' </summary>
    Public Sub SetControlValue(ByVal checkBox As CheckBox, ByVal Value As System.Windows.Forms.CheckState, ByVal ParamArray pDependentControls() As Object)
        Static bInUse As Boolean
        Dim i As Short
        Dim bEnabled As Boolean
        Dim ex As Exception

        If bInUse Then
            Exit Sub
        End If

        bInUse = True
        checkBox.CheckState = Value

        ' Only Unchecked disables the dependents; Checked and Indeterminate both enable them.
        If Value = System.Windows.Forms.CheckState.Unchecked Then
            bEnabled = False
        Else
            bEnabled = True
        End If

        ' The controls arrive as Object, so Enabled is bound late. A control that throws is
        ' reported to the debug output with its Name, and the loop goes on with the next control.
        For i = LBound(pDependentControls) To UBound(pDependentControls)
            Try
                pDependentControls(i).Enabled = bEnabled
            Catch ex
                Debug.Print(pDependentControls(i).Name & " : " & ex.Message)
            End Try
        Next i

        bInUse = False
    End Sub

    ''' <summary>
    ''' Saving must come first, because the Create routine chosen by DispatchFastener reads the
    ''' Current*Data just written by SaveFormData, not the dialog's controls. objPage.Update runs
    ''' after the shapes are built.
    ''' </summary>
    Public Sub ClickOK()

        'Save the form
        SaveFormData(g_pDlgInstance.SelectedTab)

        'Create the fastener
        DispatchFastener(g_pDlgInstance.SelectedTab)
        objPage.Update()

        'Close the dialog (a result ends it without validating every tab's fields, as Mono's Close does)
        g_pDlgInstance.DialogResult = DialogResult.OK
    End Sub

    Public Sub ClickCancel()

        ' Setting DialogResult ends the dialog with no save or create step.
        g_pDlgInstance.DialogResult = DialogResult.Cancel

    End Sub

    ''' <summary>
    ''' Tab 0 is the bolt, 1 the screw, 2 the nut, 3 the washer, 4 the pin and 5 the ring; any other
    ''' index creates nothing. SaveFormData, LoadFormData and the other tab switches in this module
    ''' use the same order.
    ''' </summary>
    Public Sub DispatchFastener(ByVal lngTabIndex As Integer)
        Select Case lngTabIndex
            Case 0 : CreateBolt()
            Case 1 : CreateScrew()
            Case 2 : CreateNut()
            Case 3 : CreateWasher()
            Case 4 : CreatePin()
            Case 5 : CreateRing()
        End Select
    End Sub

    Public Sub PopupNominalSizes()
        Dim intUnits As Short

        intUnits = GetCurrentUnits

        ' Menu items 0 to 10 are hidden in metric mode and shown in English mode. Other items in
        ' the menu are not touched here.
        If intUnits = UNITS_METRIC Then
            g_pDlgInstance.PopupMenu.MenuItems(0).Visible = False
            g_pDlgInstance.PopupMenu.MenuItems(1).Visible = False
            g_pDlgInstance.PopupMenu.MenuItems(2).Visible = False
            g_pDlgInstance.PopupMenu.MenuItems(3).Visible = False
            g_pDlgInstance.PopupMenu.MenuItems(4).Visible = False
            g_pDlgInstance.PopupMenu.MenuItems(5).Visible = False
            g_pDlgInstance.PopupMenu.MenuItems(6).Visible = False
            g_pDlgInstance.PopupMenu.MenuItems(7).Visible = False
            g_pDlgInstance.PopupMenu.MenuItems(8).Visible = False
            g_pDlgInstance.PopupMenu.MenuItems(9).Visible = False
            g_pDlgInstance.PopupMenu.MenuItems(10).Visible = False
        Else
            g_pDlgInstance.PopupMenu.MenuItems(0).Visible = True
            g_pDlgInstance.PopupMenu.MenuItems(1).Visible = True
            g_pDlgInstance.PopupMenu.MenuItems(2).Visible = True
            g_pDlgInstance.PopupMenu.MenuItems(3).Visible = True
            g_pDlgInstance.PopupMenu.MenuItems(4).Visible = True
            g_pDlgInstance.PopupMenu.MenuItems(5).Visible = True
            g_pDlgInstance.PopupMenu.MenuItems(6).Visible = True
            g_pDlgInstance.PopupMenu.MenuItems(7).Visible = True
            g_pDlgInstance.PopupMenu.MenuItems(8).Visible = True
            g_pDlgInstance.PopupMenu.MenuItems(9).Visible = True
            g_pDlgInstance.PopupMenu.MenuItems(10).Visible = True
        End If

        ' The menu opens beside the nominal size button of tabs 0 to 4. The ring tab (5) has no
        ' case here, so on that tab no menu is shown. GetPopupPosition places the menu just right
        ' of the button, level with its top edge.
        Select Case g_pDlgInstance.SelectedTab
            Case 0
                g_pDlgInstance.PopupMenu.Show(g_pDlgInstance.cmdBParamNSizes, GetPopupPosition(g_pDlgInstance.cmdBParamNSizes))
            Case 1
                g_pDlgInstance.PopupMenu.Show(g_pDlgInstance.cmdSParamNSizes, GetPopupPosition(g_pDlgInstance.cmdSParamNSizes))
            Case 2
                g_pDlgInstance.PopupMenu.Show(g_pDlgInstance.cmdNSizeNSizes, GetPopupPosition(g_pDlgInstance.cmdNSizeNSizes))
            Case 3
                g_pDlgInstance.PopupMenu.Show(g_pDlgInstance.cmdWSizeNSizes, GetPopupPosition(g_pDlgInstance.cmdWSizeNSizes))
            Case 4
                g_pDlgInstance.PopupMenu.Show(g_pDlgInstance.cmdPParamNSizes, GetPopupPosition(g_pDlgInstance.cmdPParamNSizes))
        End Select
    End Sub

    'Call this from the preset menu
    Public Sub PopupNominalSizesSet(ByVal intNumber As Short)
        ' Applies a choice from the size menu to the current tab. The values 0 to 6, 8, 10 and 12
        ' of intNumber are fixed presets with an English nominal size; for example, 10 gives 0.19.
        ' Any other number opens frmThreadDesignations to pick a size, a callout and a thread
        ' count. The nominal field, thread field and callout box are chosen by tab, and the washer
        ' and pin tabs have no thread field and no callout box.
        Dim blnPreset As Boolean
        Dim i As Integer
        Dim lngNomField As Integer
        Dim lngThreadField As Integer
        Dim blnMetric As Boolean
        Dim dblNominalSize As Double
        Dim dblThreadCount As Double
        Dim strCallout As String
        Dim objCalloutBox As System.Windows.Forms.ComboBox
        Dim objNomSizeBox As System.Windows.Forms.ComboBox

        strCallout = String.Empty

        ' The unit choice selects the metric or English tables, both in the size dialog and in
        ' ThreadingStandards below.
        If GetCurrentUnits() = UNITS_METRIC Then
            blnMetric = True
        Else
            blnMetric = False
        End If

        objCalloutBox = Nothing
        objNomSizeBox = Nothing
        ' -1 means the tab has no thread field; the later checks test lngThreadField > 0.
        lngThreadField = -1
        Select Case g_pDlgInstance.SelectedTab
            Case 0 : lngNomField = FIELD_BOLT_NSIZE : lngThreadField = FIELD_BOLT_THREADS : objCalloutBox = g_pDlgInstance.cboBCallout : objNomSizeBox = g_pDlgInstance.cboBParamNSize
            Case 1 : lngNomField = FIELD_SCREW_NSIZE : lngThreadField = FIELD_SCREW_THREADS : objCalloutBox = g_pDlgInstance.cboSCallout : objNomSizeBox = g_pDlgInstance.cboSParamNSize
            Case 2 : lngNomField = FIELD_NUT_NSIZE : lngThreadField = FIELD_NUT_THREADS : objCalloutBox = g_pDlgInstance.cboNCallout : objNomSizeBox = g_pDlgInstance.cboNSizeNSize
            Case 3 : lngNomField = FIELD_WASHER_NSIZE : objNomSizeBox = g_pDlgInstance.cboWSizeNSize
            Case 4 : lngNomField = FIELD_PIN_NSIZE : objNomSizeBox = g_pDlgInstance.cboPSizeNSize
        End Select

        ' blnPreset stays True for the fixed cases. The Case Else branch clears it because that
        ' branch writes the fields itself.
        blnPreset = True

        Select Case intNumber
            Case 0 : dblNominalSize = 0.06
            Case 1 : dblNominalSize = 0.073
            Case 2 : dblNominalSize = 0.086
            Case 3 : dblNominalSize = 0.099
            Case 4 : dblNominalSize = 0.112
            Case 5 : dblNominalSize = 0.125
            Case 6 : dblNominalSize = 0.138
            Case 8 : dblNominalSize = 0.164
            Case 10 : dblNominalSize = 0.19
            Case 12 : dblNominalSize = 0.216
            Case Else
                blnPreset = False
                'Display more sizes
                Dim frmSizes As New frmThreadDesignations

                ' When GetSize returns True, dblNominalSize, strCallout and dblThreadCount are
                ' taken as the user's choice. A False result leaves the fields as they were.
                If frmSizes.GetSize(blnMetric, dblNominalSize, strCallout, dblThreadCount) = True Then
                    'Set the nominal value
                    g_pDlgInstance.SetFieldValue(lngNomField, dblNominalSize)

                    'Set the designation
                    If lngThreadField > 0 Then g_pDlgInstance.SetFieldValue(lngThreadField, dblThreadCount)

                    'Now set the call out
                    If Not objCalloutBox Is Nothing Then
                        ' The comparison trims and lower-cases both sides, and the first matching
                        ' item is selected. A callout that matches no item leaves the selection
                        ' unchanged.
                        For i = 1 To objCalloutBox.Items.Count
                            If Trim(LCase(objCalloutBox.Items.Item(i - 1))) = Trim(LCase(strCallout)) Then
                                objCalloutBox.SelectedIndex = i - 1
                                Exit For
                            End If
                        Next

                    End If
                End If
        End Select

        If blnPreset Then
            'Set the nominal value
            g_pDlgInstance.SetFieldValue(lngNomField, dblNominalSize)

            ' For a preset, the thread count comes from ThreadingStandards, whose designations are
            ' numbered from 1. The count is written only when the first designation's diameter
            ' equals the preset exactly; otherwise the thread field keeps its value.
            If lngThreadField > 0 Then
                Dim oStd As ThreadingStandards
                oStd = New ThreadingStandards
                oStd.MajorDiameter = dblNominalSize
                oStd.Metric = blnMetric
                oStd.SetDesignations()
                If oStd.Designations > 0 Then
                    If oStd.GetDiameter(1) = dblNominalSize Then g_pDlgInstance.SetFieldValue(lngThreadField, oStd.GetThreadCount(1))
                End If
                oStd = Nothing
            End If
        End If

        ' Focus goes back to the size box. On the bolt and screw tabs, UpdateNominalSize then
        ' copies the new nominal size into the body diameter field when the standard body is
        ' chosen.
        If Not objNomSizeBox Is Nothing Then objNomSizeBox.Focus()
        If g_pDlgInstance.SelectedTab = 0 Then
            UpdateNominalSize(0)
        ElseIf g_pDlgInstance.SelectedTab = 1 Then
            UpdateNominalSize(1)
        End If
    End Sub

    ''' <summary>
    ''' Builds a ring at ShapeOrigin from CurrentRingData. When editing, the old fastener shape is
    ''' deleted first, and the ring is created as a new shape under objDropParent rather than
    ''' rebuilt in place.
    ''' </summary>
    Public Sub CreateRing()
        Dim rRing As New Ring
        Dim intUnits As Short

        'If we're editing delete the fastener
        If blnEditingFastener Then DeleteShape(objEditFastener)

        intUnits = GetCurrentUnits()

        ' When GetCurrentUnits returns 0, neither case matches, so Metric and the diameters keep
        ' the values the new Ring started with.
        Select Case intUnits
            Case UNITS_ENGLISH : rRing.Metric = False
            Case UNITS_METRIC : rRing.Metric = True
        End Select

        'Set the position
        rRing.PosX = ShapeOrigin.dblXPos
        rRing.PosY = ShapeOrigin.dblYPos
        rRing.PosZ = ShapeOrigin.dblZPos
        rRing.RotX = ShapeOrigin.dblXRot
        rRing.RotY = ShapeOrigin.dblYRot
        rRing.RotZ = ShapeOrigin.dblZRot
        rRing.RotAngle = ShapeOrigin.dblRotAngle

        'Set the ring type
        rRing.RingType = CurrentRingData.lngRingType

        'Set the dimensions
        Select Case intUnits
            Case UNITS_ENGLISH
                rRing.ShaftDiameter = CurrentRingData.dblShaftDiameter
                rRing.HousingDiameter = CurrentRingData.dblHousingDiameter
            Case UNITS_METRIC
                ' Metric entries are divided by dblMetricConversion before they go to Ring;
                ' English entries pass through unchanged. With a conversion factor C, a metric
                ' shaft diameter of 10 becomes 10 / C.
                rRing.ShaftDiameter = CurrentRingData.dblShaftDiameter / dblMetricConversion
                rRing.HousingDiameter = CurrentRingData.dblHousingDiameter / dblMetricConversion
        End Select

        ' GetMaterial reads the material box's current text, so the material comes from the
        ' dialog, not from CurrentRingData.strMaterial.
        rRing.Material = GetMaterial()

        rRing.Create(objDropParent)

    End Sub

    ''' <summary>
    ''' Follows the CreateRing pattern: delete the edited shape, copy the placement from
    ''' ShapeOrigin, divide metric sizes by dblMetricConversion, and create the pin under
    ''' objDropParent.
    ''' </summary>
    Public Sub CreatePin()
        Dim rPin As New Pin
        Dim intUnits As Integer

        'If we're editing delete the fastener
        If blnEditingFastener Then DeleteShape(objEditFastener)

        intUnits = GetCurrentUnits()

        Select Case intUnits
            Case UNITS_ENGLISH : rPin.Metric = False
            Case UNITS_METRIC : rPin.Metric = True
        End Select

        rPin.PosX = ShapeOrigin.dblXPos
        rPin.PosY = ShapeOrigin.dblYPos
        rPin.PosZ = ShapeOrigin.dblZpos
        rPin.RotX = ShapeOrigin.dblXRot
        rPin.RotY = ShapeOrigin.dblYRot
        rPin.RotZ = ShapeOrigin.dblZRot
        rPin.RotAngle = ShapeOrigin.dblRotAngle

        rPin.PinType = CurrentPinData.lngPinType
        Select Case intUnits
            Case UNITS_ENGLISH
                rPin.NominalSize = CurrentPinData.dblNominalSize
                rPin.Length = CurrentPinData.dblLength
            Case UNITS_METRIC
                rPin.NominalSize = CurrentPinData.dblNominalSize / dblMetricConversion
                rPin.Length = CurrentPinData.dblLength / dblMetricConversion
        End Select

        rPin.Material = GetMaterial()

        rPin.Create(objDropParent)

    End Sub

    ''' <summary>
    ''' Unlike the ring and the pin, the washer keeps the unique ID of the shape it replaces. The ID
    ''' is read before DeleteShape and written onto the new shape. When nothing is being edited,
    ''' dblCurrentVariableID stays 0, and that value is what gets stored.
    ''' </summary>
    Public Sub CreateWasher()
        Dim rWasher As New Washer
        Dim dblCurrentVariableID As Double
        Dim intUnits As Short

        'If we're editing delete the fastener
        If blnEditingFastener Then
            ' The ID must be read before DeleteShape removes the shape it is stored on.
            dblCurrentVariableID = GetVariable(objEditFastener, VAR_UNIQUE_ID)
            DeleteShape(objEditFastener)
        End If

        intUnits = GetCurrentUnits()

        Select Case intUnits
            Case UNITS_ENGLISH : rWasher.Metric = False
            Case UNITS_METRIC : rWasher.Metric = True
        End Select

        rWasher.PosX = ShapeOrigin.dblXPos
        rWasher.PosY = ShapeOrigin.dblYPos
        rWasher.PosZ = ShapeOrigin.dblZpos
        rWasher.RotX = ShapeOrigin.dblXRot
        rWasher.RotY = ShapeOrigin.dblYRot
        rWasher.RotZ = ShapeOrigin.dblZRot
        rWasher.RotAngle = ShapeOrigin.dblRotAngle

        rWasher.WasherType = CurrentWasherData.lngWasherType
        rWasher.WasherSize = CurrentWasherData.lngWasherSize
        Select Case intUnits
            Case UNITS_ENGLISH
                rWasher.NominalSize = CurrentWasherData.dblNominalSize
            Case UNITS_METRIC
                rWasher.NominalSize = CurrentWasherData.dblNominalSize / dblMetricConversion
        End Select
        rWasher.Material = GetMaterial()

        ' Create returns the new shape, which StoreVariable then tags with the ID. Str gives the
        ' number's text with a leading space for values that are not negative.
        StoreVariable(rWasher.Create(objDropParent), VAR_UNIQUE_ID, Str(dblCurrentVariableID))
    End Sub

    ''' <summary>
    ''' When editing, the nut is rebuilt in place. RemoveAllChildShapes empties the existing
    ''' fastener shape and CreateInPart refills it, so the outer shape and its variables stay. A new
    ''' nut is created under objDropParent.
    ''' </summary>
    Public Sub CreateNut()
        Dim rNut As New Nut
        Dim dblCurrentVariableID As Double
        Dim intUnits As Short

        'If we're editing delete the fastener
        If blnEditingFastener Then
            RemoveAllChildShapes(objEditFastener)
        End If

        intUnits = GetCurrentUnits()

        rNut.PosX = ShapeOrigin.dblXPos
        rNut.PosY = ShapeOrigin.dblYPos
        rNut.PosZ = ShapeOrigin.dblZpos
        rNut.RotX = ShapeOrigin.dblXRot
        rNut.RotY = ShapeOrigin.dblYRot
        rNut.RotZ = ShapeOrigin.dblZRot
        rNut.RotAngle = ShapeOrigin.dblRotAngle

        Select Case intUnits
            Case UNITS_ENGLISH : rNut.Metric = False
            Case UNITS_METRIC : rNut.Metric = True
        End Select

        ' The thread count is stored as threads per inch in both unit systems, because
        ' SaveFormData converts a metric pitch. It is therefore passed without the metric division
        ' used for sizes.
        rNut.ThreadsPerInch = CurrentNutData.dblThreadsPerInch

        Select Case intUnits
            Case UNITS_ENGLISH
                rNut.NominalSize = CurrentNutData.dblNominalSize
            Case UNITS_METRIC
                rNut.NominalSize = CurrentNutData.dblNominalSize / dblMetricConversion
        End Select

        rNut.NutType = CurrentNutData.lngNutType
        rNut.NutSize = CurrentNutData.lngNutSize
        rNut.Material = GetMaterial()
        ' In the transfer flags, bit 1 is the thread option and bit 2 the callout option, as
        ' SaveFormData packs them.
        rNut.TransferToDrawingFlags = CurrentNutData.lDwgTransferFlags
        rNut.ThreadCallout = CurrentNutData.szCallout

        If blnEditingFastener Then
            Call rNut.CreateInPart(objEditFastener, dblCurrentVariableID, True)
        Else
            rNut.Create(objDropParent, dblCurrentVariableID)
        End If

    End Sub

    ''' <summary>
    ''' Uses the same edit pattern as CreateNut: the edited shape's children are removed and
    ''' CreateInPart rebuilds the screw inside it. A new screw is created under objDropParent.
    ''' </summary>
    Public Sub CreateScrew()
        Dim rScrew As New Screw
        Dim intUnits As Short

        'If we're editing delete the fastener children
        If blnEditingFastener Then
            RemoveAllChildShapes(objEditFastener)
        End If


        intUnits = GetCurrentUnits()

        rScrew.PosX = ShapeOrigin.dblXPos
        rScrew.PosY = ShapeOrigin.dblYPos
        rScrew.PosZ = ShapeOrigin.dblZpos
        rScrew.RotX = ShapeOrigin.dblXRot
        rScrew.RotY = ShapeOrigin.dblYRot
        rScrew.RotZ = ShapeOrigin.dblZRot
        rScrew.RotAngle = ShapeOrigin.dblRotAngle

        ' These types come from the radio groups through SaveFormData. The point type is the list
        ' index plus 1 (see GetScrewPointType).
        rScrew.BodyType = CurrentScrewData.lngBodyType
        rScrew.HeadType = CurrentScrewData.lngHeadType
        rScrew.CrossRecess = CurrentScrewData.lngRecessType
        rScrew.Point = CurrentScrewData.lngPointType

        Select Case intUnits
            Case UNITS_ENGLISH : rScrew.Metric = False
            Case UNITS_METRIC : rScrew.Metric = True
        End Select

        Select Case intUnits
            Case UNITS_ENGLISH
                rScrew.BodyDiameter = CurrentScrewData.dblBodyDiameter
            Case UNITS_METRIC
                rScrew.BodyDiameter = CurrentScrewData.dblBodyDiameter / dblMetricConversion
        End Select

        Select Case intUnits
            Case UNITS_ENGLISH
                rScrew.NominalSize = CurrentScrewData.dblNominalSize
            Case UNITS_METRIC
                rScrew.NominalSize = CurrentScrewData.dblNominalSize / dblMetricConversion
        End Select

        ' Threads per inch is not divided, because SaveFormData has already turned a metric pitch
        ' into threads per inch.
        rScrew.ThreadsPerInch = CurrentScrewData.dblThreadsPerInch

        Select Case intUnits
            Case UNITS_ENGLISH
                rScrew.Length = CurrentScrewData.dblLength
            Case UNITS_METRIC
                rScrew.Length = CurrentScrewData.dblLength / dblMetricConversion
        End Select

        rScrew.TransferToDrawingFlags = CurrentScrewData.lDwgTransferFlags
        rScrew.ThreadCallout = CurrentScrewData.szCallout
        rScrew.Material = GetMaterial()

        Select Case intUnits
            Case UNITS_ENGLISH
                ' SetUnits puts 0 here as the default override thread length in both unit systems.
                rScrew.OverrideThreadLength = CurrentScrewData.dblOverrideThreadLength
            Case UNITS_METRIC
                rScrew.OverrideThreadLength = CurrentScrewData.dblOverrideThreadLength / dblMetricConversion
        End Select

        If blnEditingFastener Then
            rScrew.CreateInPart(objEditFastener, True)
        Else
            rScrew.Create(objDropParent)
        End If

    End Sub

    ''' <summary>
    ''' Handles two paths. For a new bolt, each property is copied from CurrentBoltData and Create
    ''' places the bolt under objDropParent. When editing, the nut, then the washer, then the bolt
    ''' are each compared with OriginalBoltData, and each part is rebuilt, added, removed or moved
    ''' to match the new settings.
    ''' </summary>
    Public Sub CreateBolt()
        Dim rBolt As New Bolt
        Dim rNut As New Nut
        Dim rWasher As New Washer
        Dim objBolt As Object
        Dim dblUniqueID As Double
        Dim objWasher As Object
        Dim objNut As Object
        Dim objParent As Object
        Dim dblOffset As Double
        Dim intUnits As Short
        Dim TypeData As typGetFastenerData
        Dim tPosition As typShapeOrientation
        Dim s As New SceneUtils
        Dim u As New UnitUtils
        Dim dblNutVariableID As Double
        Dim objBoltPart As Object
        Dim dblOriginalLength As Double
        Dim dblCurrentLength As Double

        objBoltPart = Nothing

        intUnits = GetCurrentUnits()

        'Create the fastener
        If blnEditingFastener Then

            'Did the nut change

            If blnNutExists Then

                ' A change in the nut type, thread count, nominal size or material rebuilds the
                ' nut or removes it. A length change alone does not rebuild the nut; the length
                ' check below moves it instead.
                If Not OriginalBoltData.lngNut = CurrentBoltData.lngNut Or Not OriginalBoltData.dblThreadsPerInch = CurrentBoltData.dblThreadsPerInch Or Not OriginalBoltData.dblNominalSize = CurrentBoltData.dblNominalSize Or Not OriginalBoltData.strMaterial = CurrentBoltData.strMaterial Then

                    'Get the original ID
                    dblUniqueID = GetVariable(objEditNut, VAR_UNIQUE_ID)

                    'Delete all the children of the original nut, but only delete the nut
                    'if the user chose not to have a nut
                    If CurrentBoltData.lngNut = Fastener.NutTypes.NoNut Then
                        DeleteShape(objEditNut)
                    Else
                        RemoveAllChildShapes(objEditNut)
                    End If

                    'Re-create the nut (unless the user chose "no nut")
                    If CurrentBoltData.lngNut <> Fastener.NutTypes.NoNut Then
                        'purposefully left out a SetParams call here, because we'll do that later
                        'when we redimension the fastener.
                        AssignShapePosition(tNutPosition, rNut)

                        Select Case intUnits
                            Case UNITS_ENGLISH : rNut.Metric = False
                            Case UNITS_METRIC : rNut.Metric = True
                        End Select

                        rNut.ThreadsPerInch = CurrentBoltData.dblThreadsPerInch

                        Select Case intUnits
                            Case UNITS_ENGLISH
                                rNut.NominalSize = CurrentBoltData.dblNominalSize
                            Case UNITS_METRIC
                                rNut.NominalSize = CurrentBoltData.dblNominalSize / dblMetricConversion
                        End Select

                        rNut.NutType = CurrentBoltData.lngNut
                        ' A nut added through the bolt tab gets the standard nut size. The nut
                        ' tab's size choice is not used here.
                        rNut.NutSize = Fastener.NutSizes.Standard
                        rNut.Material = GetMaterial()
                        ' CreateInPart refills the emptied objEditNut, so the nut keeps its outer
                        ' shape and its ID variable.
                        Call rNut.CreateInPart(objEditNut, dblNutVariableID, True)
                    End If

                End If

                'Move the existing nut

                'The position of the fastener did not change but the
                'length did and we have a nut
                If Not CurrentBoltData.dblLength = OriginalBoltData.dblLength And Not CurrentBoltData.lngNut = Fastener.NutTypes.NoNut Then
                    ' The two lengths are compared on the metric scale: an English length is
                    ' multiplied by dblMetricConversion, and a metric one is used as it is. The
                    ' difference is divided by 10, and the nut is shifted along Z by that amount.
                    ' For example, a metric bolt going from 50 to 70 gives an offset of (70 - 50)
                    ' / 10 = 2.
                    If OriginalBoltData.bMetric Then
                        dblOriginalLength = OriginalBoltData.dblLength
                    Else
                        dblOriginalLength = OriginalBoltData.dblLength * dblMetricConversion
                    End If

                    If CurrentBoltData.bMetric Then
                        dblCurrentLength = CurrentBoltData.dblLength
                    Else
                        dblCurrentLength = CurrentBoltData.dblLength * dblMetricConversion
                    End If

                    dblOffset = (dblCurrentLength - dblOriginalLength) / 10

                    Call objEditNut.Shift(0, 0, dblOffset)
                End If

            Else                  'No nut exists

                'No nut exists but one is requested
                If CurrentBoltData.lngNut <> Fastener.NutTypes.NoNut Then

                    ' The new nut goes under objDropParent. GetFastener looks up the fastener part
                    ' using the parent's unique ID, and the nut-type variable is stored on that
                    ' part's shape when one is found.
                    objParent = objDropParent
                    dblUniqueID = GetVariable(objParent, VAR_UNIQUE_ID)
                    TypeData = GetFastener(objParent, dblUniqueID, 0)

                    If TypeData.blnShapeFound Then objBoltPart = TypeData.objShape

                    'set nut params
                    Select Case intUnits
                        Case UNITS_ENGLISH : rNut.Metric = False
                        Case UNITS_METRIC : rNut.Metric = True
                    End Select
                    AssignShapePosition(tNutPosition, rNut)

                    Select Case intUnits
                        Case UNITS_ENGLISH
                            ' The nut is moved down along Z by the bolt length, converted from
                            ' inches or millimetres to the page's preferred units. For a 4 inch
                            ' bolt on a page that already uses inches, the offset is 4.
                            dblOffset = u.ConvertUnits(objPage, CurrentBoltData.dblLength, UnitUtils.ICUnit.Inches, UnitUtils.ICUnit.UIPreferredUnits)
                        Case UNITS_METRIC
                            dblOffset = u.ConvertUnits(objPage, CurrentBoltData.dblLength, UnitUtils.ICUnit.Millimeters, UnitUtils.ICUnit.UIPreferredUnits)
                    End Select
                    rNut.PosZ = rNut.PosZ - dblOffset

                    rNut.ThreadsPerInch = CurrentBoltData.dblThreadsPerInch

                    Select Case intUnits
                        Case UNITS_ENGLISH
                            rNut.NominalSize = CurrentBoltData.dblNominalSize
                        Case UNITS_METRIC
                            rNut.NominalSize = CurrentBoltData.dblNominalSize / dblMetricConversion
                    End Select
                    rNut.NutType = CurrentBoltData.lngNut
                    rNut.NutSize = Fastener.NutSizes.Standard
                    ' PositionAtTop is set before Create so that the nut is built with that
                    ' option.
                    rNut.PositionAtTop = True
                    rNut.Material = GetMaterial()
                    rNut.ThreadCallout = CurrentBoltData.szCallout
                    rNut.TransferToDrawingFlags = CurrentBoltData.lDwgTransferFlags
                    objNut = rNut.Create(objParent, dblNutVariableID)
                    ' PI radians is a half turn. The cast turns the plain value 2 into the interop
                    ' enum type that Rotate expects.
                    objNut.Rotate(CType(2, IronCADCOMInterop.EyePositionAndAnchorComponentVariables), PI)              'Nut part is offset
                    ' Variable key 3 holds the nut type, on the fastener part and also on the
                    ' parent when a part was found. The new nut gets the ID under
                    ' VAR_UNIQUE_ID.
                    StoreVariable(objBoltPart, 3, Str(CurrentBoltData.lngNut))
                    If TypeData.blnShapeFound Then StoreVariable(objParent, 3, Str(CurrentBoltData.lngNut))
                    StoreVariable(objNut, VAR_UNIQUE_ID, Str(dblUniqueID))
                End If

            End If

            'Handle the washer

            If blnWasherExists Then

                ' The washer is rebuilt when its type, the nominal size or the material changes;
                ' the thread count does not affect it. Unlike the nut, the old washer is deleted
                ' outright and a new one is created under objDropParent.
                If Not OriginalBoltData.lngWasher = CurrentBoltData.lngWasher Or Not OriginalBoltData.dblNominalSize = CurrentBoltData.dblNominalSize Or Not OriginalBoltData.strMaterial = CurrentBoltData.strMaterial Then

                    'Get the original ID
                    dblUniqueID = GetVariable(objEditWasher, VAR_UNIQUE_ID)

                    'Delete the original washer
                    DeleteShape(objEditWasher)

                    'Re-create the washer (unless the user chose "no washer")
                    If CurrentBoltData.lngWasher <> Fastener.WasherTypes.NoWasher Then
                        ' The rebuilt washer is placed at tWasherPosition and, like the bolt-tab
                        ' nut, gets a fixed size (Regular).
                        AssignShapePosition(tWasherPosition, rWasher)

                        Select Case intUnits
                            Case UNITS_ENGLISH : rWasher.Metric = False
                            Case UNITS_METRIC : rWasher.Metric = True
                        End Select

                        rWasher.WasherType = CurrentBoltData.lngWasher
                        rWasher.WasherSize = Fastener.WasherSizes.Regular

                        Select Case intUnits
                            Case UNITS_ENGLISH
                                rWasher.NominalSize = CurrentBoltData.dblNominalSize
                            Case UNITS_METRIC
                                rWasher.NominalSize = CurrentBoltData.dblNominalSize / dblMetricConversion
                        End Select

                        rWasher.Material = GetMaterial()
                        objWasher = rWasher.Create(objDropParent)
                        ' objEditWasher now refers to the new washer, so the length shift below
                        ' moves the new shape.
                        objEditWasher = objWasher

                        StoreVariable(objWasher, VAR_UNIQUE_ID, Str(dblUniqueID))
                    End If
                End If

                'Move existing washer

                'The length changed
                If Not CurrentBoltData.dblLength = OriginalBoltData.dblLength Then
                    ' The washer uses the same length rule as the nut: both lengths on the metric
                    ' scale, the difference divided by 10, then a shift along Z.
                    If OriginalBoltData.bMetric Then
                        dblOriginalLength = OriginalBoltData.dblLength
                    Else
                        dblOriginalLength = OriginalBoltData.dblLength * dblMetricConversion
                    End If

                    If CurrentBoltData.bMetric Then
                        dblCurrentLength = CurrentBoltData.dblLength
                    Else
                        dblCurrentLength = CurrentBoltData.dblLength * dblMetricConversion
                    End If

                    dblOffset = (dblCurrentLength - dblOriginalLength) / 10
                    Call objEditWasher.Shift(0, 0, dblOffset)
                End If

            Else              'No washer exists

                'No washer exists but one is requested
                If CurrentBoltData.lngWasher <> Fastener.WasherTypes.NoWasher Then

                    objParent = objDropParent
                    dblUniqueID = GetVariable(objParent, VAR_UNIQUE_ID)
                    TypeData = GetFastener(objParent, dblUniqueID, 0)

                    If TypeData.blnShapeFound Then objBoltPart = TypeData.objShape

                    'set washer params
                    AssignShapePosition(tNutPosition, rWasher)

                    ' The washer offset is the bolt length, reduced by the nominal size when a nut
                    ' exists; each term is converted to page units separately. For example, an
                    ' English length of 4 with a nominal size of 0.25 and a nut gives 4 - 0.25 =
                    ' 3.75.
                    Select Case intUnits
                        Case UNITS_ENGLISH
                            dblOffset = u.ConvertUnits(objPage, CurrentBoltData.dblLength, UnitUtils.ICUnit.Inches, UnitUtils.ICUnit.UIPreferredUnits)
                            If blnNutExists Then  'subtract the nut thickness
                                dblOffset -= u.ConvertUnits(objPage, CurrentBoltData.dblNominalSize, UnitUtils.ICUnit.Inches, UnitUtils.ICUnit.UIPreferredUnits)
                            End If
                        Case UNITS_METRIC
                            dblOffset = u.ConvertUnits(objPage, CurrentBoltData.dblLength, UnitUtils.ICUnit.Millimeters, UnitUtils.ICUnit.UIPreferredUnits)
                            If blnNutExists Then  'subtract the nut thickness
                                dblOffset -= u.ConvertUnits(objPage, CurrentBoltData.dblNominalSize, UnitUtils.ICUnit.Millimeters, UnitUtils.ICUnit.UIPreferredUnits)
                            End If
                    End Select

                    rWasher.PosZ = rWasher.PosZ - dblOffset

                    'set washer params
                    Select Case intUnits
                        Case UNITS_ENGLISH : rWasher.Metric = False
                        Case UNITS_METRIC : rWasher.Metric = True
                    End Select

                    rWasher.WasherType = CurrentBoltData.lngWasher
                    rWasher.WasherSize = Fastener.WasherSizes.Regular

                    Select Case intUnits
                        Case UNITS_ENGLISH
                            rWasher.NominalSize = CurrentBoltData.dblNominalSize
                        Case UNITS_METRIC
                            rWasher.NominalSize = CurrentBoltData.dblNominalSize / dblMetricConversion
                    End Select

                    rWasher.PositionAtTop = True                  'Needed to put the nut above the washer
                    rWasher.Material = GetMaterial()
                    objWasher = rWasher.Create(objDropParent)
                    objWasher.Rotate(CType(2, IronCADCOMInterop.EyePositionAndAnchorComponentVariables), PI)                       'washer part is offset

                    ' Variable key 4 takes the washer type, the same way key 3 takes the nut type
                    ' in the nut branch.
                    StoreVariable(objBoltPart, 4, Str(CurrentBoltData.lngWasher))
                    If TypeData.blnShapeFound Then StoreVariable(objParent, 4, Str(CurrentBoltData.lngWasher))
                    StoreVariable(objWasher, VAR_UNIQUE_ID, Str(dblUniqueID))
                End If

            End If

            'Handle the bolt

            If Not OriginalBoltData.blnStandard = CurrentBoltData.blnStandard Or Not OriginalBoltData.dblBodyDiameter = CurrentBoltData.dblBodyDiameter Or Not OriginalBoltData.dblLength = CurrentBoltData.dblLength Or Not OriginalBoltData.dblNominalSize = CurrentBoltData.dblNominalSize Or Not OriginalBoltData.dblThreadsPerInch = CurrentBoltData.dblThreadsPerInch Or Not OriginalBoltData.dblOverrideThreadLength = CurrentBoltData.dblOverrideThreadLength Or Not OriginalBoltData.lngBodyType = CurrentBoltData.lngBodyType Or Not OriginalBoltData.lngHeadType = CurrentBoltData.lngHeadType Or Not OriginalBoltData.strMaterial = CurrentBoltData.strMaterial Or Not OriginalBoltData.szCallout = CurrentBoltData.szCallout Or Not OriginalBoltData.lDwgTransferFlags = CurrentBoltData.lDwgTransferFlags Then

                'Get the original variable ID
                dblUniqueID = GetVariable(objEditBolt, VAR_UNIQUE_ID)

                'Delete all the children of the original bolt
                RemoveAllChildShapes(objEditBolt)

                'Set bolt params
                AssignShapePosition(tPosition, rBolt)
                ' The bolt is rebuilt when any of the eleven compared properties differs from
                ' OriginalBoltData; the nut and washer types are not among them. Its ID is read,
                ' its children are removed, CreateInPart refills the same objEditBolt, and the ID
                ' is written back afterwards.
                rBolt.BodyType = CurrentBoltData.lngBodyType
                rBolt.HeadType = CurrentBoltData.lngHeadType

                Select Case intUnits
                    Case UNITS_ENGLISH : rBolt.Metric = False
                    Case UNITS_METRIC : rBolt.Metric = True
                End Select

                Select Case intUnits
                    Case UNITS_ENGLISH
                        rBolt.BodyDiameter = CurrentBoltData.dblBodyDiameter
                    Case UNITS_METRIC
                        rBolt.BodyDiameter = CurrentBoltData.dblBodyDiameter / dblMetricConversion
                End Select

                ' Heavy is the inverse of blnStandard. SaveFormData sets blnStandard from the
                ' weight list: index 0 means standard, and any other index means heavy.
                If CurrentBoltData.blnStandard = False Then
                    rBolt.Heavy = True
                Else
                    rBolt.Heavy = False
                End If

                Select Case intUnits
                    Case UNITS_ENGLISH
                        rBolt.NominalSize = CurrentBoltData.dblNominalSize
                    Case UNITS_METRIC
                        rBolt.NominalSize = CurrentBoltData.dblNominalSize / dblMetricConversion
                End Select

                rBolt.ThreadsPerInch = CurrentBoltData.dblThreadsPerInch

                Select Case intUnits
                    Case UNITS_ENGLISH
                        rBolt.Length = CurrentBoltData.dblLength
                    Case UNITS_METRIC
                        rBolt.Length = CurrentBoltData.dblLength / dblMetricConversion
                End Select

                ' The bolt also receives the nut and washer types, although their shapes were
                ' handled separately above.
                rBolt.Nut = CurrentBoltData.lngNut
                rBolt.Washer = CurrentBoltData.lngWasher
                rBolt.Material = GetMaterial()

                Select Case intUnits
                    Case UNITS_ENGLISH
                        rBolt.OverrideThreadLength = CurrentBoltData.dblOverrideThreadLength
                    Case UNITS_METRIC
                        rBolt.OverrideThreadLength = CurrentBoltData.dblOverrideThreadLength / dblMetricConversion
                End Select

                rBolt.TransferToDrawingFlags = CurrentBoltData.lDwgTransferFlags
                rBolt.ThreadCallout = CurrentBoltData.szCallout
                objBolt = objEditBolt
                rBolt.CreateInPart(objBolt, True)

                'Save the data to the parent if the there is a nut to make
                'or if we're deleting the nut (and automatically the washer)
                If blnNutExists Or blnWasherExists Then
                    ' When a nut or washer existed before the edit, the bolt's data is also saved
                    ' on the bolt shape's parent, which SceneUtils.GetShapeParent finds.
                    objParent = s.GetShapeParent(objBolt)
                    rBolt.SaveBoltData(objParent, True)
                End If

                ' The ID read before RemoveAllChildShapes is written back onto the rebuilt bolt.
                StoreVariable(objBolt, VAR_UNIQUE_ID, Str(dblUniqueID))

            End If
        Else
            'set bolt params
            AssignShapePosition(ShapeOrigin, rBolt)
            ' A new bolt takes its placement from ShapeOrigin. The settings below match the
            ' rebuild branch one for one, so a property added to one branch must be added to the
            ' other for new and edited bolts to match.
            rBolt.BodyType = CurrentBoltData.lngBodyType
            rBolt.HeadType = CurrentBoltData.lngHeadType
            Select Case intUnits
                Case UNITS_ENGLISH : rBolt.Metric = False
                Case UNITS_METRIC : rBolt.Metric = True
            End Select
            Select Case intUnits
                Case UNITS_ENGLISH
                    rBolt.BodyDiameter = CurrentBoltData.dblBodyDiameter
                Case UNITS_METRIC
                    rBolt.BodyDiameter = CurrentBoltData.dblBodyDiameter / dblMetricConversion
            End Select
            If CurrentBoltData.blnStandard = False Then
                rBolt.Heavy = True
            Else
                rBolt.Heavy = False
            End If
            Select Case intUnits
                Case UNITS_ENGLISH
                    rBolt.NominalSize = CurrentBoltData.dblNominalSize
                Case UNITS_METRIC
                    rBolt.NominalSize = CurrentBoltData.dblNominalSize / dblMetricConversion
            End Select
            rBolt.ThreadsPerInch = CurrentBoltData.dblThreadsPerInch
            Select Case intUnits
                Case UNITS_ENGLISH
                    rBolt.Length = CurrentBoltData.dblLength
                Case UNITS_METRIC
                    rBolt.Length = CurrentBoltData.dblLength / dblMetricConversion
            End Select
            Select Case intUnits
                Case UNITS_ENGLISH
                    rBolt.OverrideThreadLength = CurrentBoltData.dblOverrideThreadLength
                Case UNITS_METRIC
                    rBolt.OverrideThreadLength = CurrentBoltData.dblOverrideThreadLength / dblMetricConversion
            End Select
            rBolt.Nut = CurrentBoltData.lngNut
            rBolt.Washer = CurrentBoltData.lngWasher
            rBolt.Material = GetMaterial()
            rBolt.TransferToDrawingFlags = CurrentBoltData.lDwgTransferFlags
            rBolt.ThreadCallout = CurrentBoltData.szCallout
            rBolt.Create(objDropParent)
        End If

        rBolt = Nothing

    End Sub

    ''' <summary>
    ''' Runs on a tab change. It does nothing while validation is in progress or while a fastener is
    ''' being edited. Otherwise it saves the tab being left before loading the new one, because
    ''' SaveFormData empties lists that LoadFormData refills.
    ''' </summary>
    Public Sub SetFormData(ByVal lngFromIndex As Integer, ByVal lngToIndex As Integer)

        'If we're changing tabs then save the form
        If Not bInValidation Then
            If Not blnEditingFastener Then
                SaveFormData(lngFromIndex)
                LoadFormData(lngToIndex)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies one tab's controls into its Current*Data structure and moves the tab's drop-down
    ''' lists into the module arrays. A metric thread value in the dialog is a pitch and is stored
    ''' as threads per inch: stored = dblMetricConversion / pitch. With a conversion factor C, a
    ''' pitch of 1.25 is stored as C / 1.25.
    ''' </summary>
    Public Sub SaveFormData(ByVal lngFormIndex As Integer)
        Dim lDwgTransferFlags As Integer
        Dim dblThreadCount As Double
        Dim blnSelected As Boolean
        Dim objItemTemp As Object
        objItemTemp = Nothing

        If blnItemSelected Then
            blnSelected = True
            objItemTemp = objItem
        End If

        Select Case lngFormIndex

            Case 0      'Bolt
                CurrentBoltData.dblNominalSize = g_pDlgInstance.GetFieldValue(FIELD_BOLT_NSIZE)
                Select Case GetCurrentUnits()
                    Case UNITS_ENGLISH : dblThreadCount = g_pDlgInstance.GetFieldValue(FIELD_BOLT_THREADS)
                    ' LoadFormData divides dblMetricConversion by this stored value again when
                    ' bMetric is True, which gives back the pitch.
                    Case UNITS_METRIC : dblThreadCount = dblMetricConversion / g_pDlgInstance.GetFieldValue(FIELD_BOLT_THREADS)
                End Select

                CurrentBoltData.dblThreadsPerInch = dblThreadCount
                CurrentBoltData.dblLength = g_pDlgInstance.GetFieldValue(FIELD_BOLT_LENGTH)
                CurrentBoltData.dblBodyDiameter = g_pDlgInstance.GetFieldValue(FIELD_BOLT_BDIAMETER)
                CurrentBoltData.lngHeadType = GetBoltHeadType()
                CurrentBoltData.lngBodyType = GetBoltBodyType()
                CurrentBoltData.lngNut = GetBoltNut()
                CurrentBoltData.lngWasher = GetBoltWasher()

                ' SelectedIndex -1 (no selection) also counts as not standard.
                If g_pDlgInstance.cboBParamWeight.SelectedIndex = 0 Then
                    CurrentBoltData.blnStandard = True
                Else
                    CurrentBoltData.blnStandard = False
                End If
                CurrentBoltData.strMaterial = GetMaterial()
                CurrentBoltData.dblOverrideThreadLength = g_pDlgInstance.GetFieldValue(FIELD_BOLT_THREAD_LENGTH)

                ' These calls copy each list into the English or metric array for the current
                ' units and then empty the box, keeping its text. LoadFormData refills the boxes
                ' when the tab is shown again.
                SaveNominalSizes(g_pDlgInstance.cboBParamNSize, GetCurrentUnits)
                SaveThreadsPerInch(g_pDlgInstance.cboBParamThreads, GetCurrentUnits)
                SaveLengths(g_pDlgInstance.cboBParamLength, GetCurrentUnits)

                ' The flags are packed as bit 2 for the callout and bit 1 for the thread, so with
                ' both boxes checked the value is 3. CheckState is used as a number, so
                ' Indeterminate counts as set, the same as Checked.
                lDwgTransferFlags = 0
                If g_pDlgInstance.chkBTransferCallout.CheckState Then lDwgTransferFlags = lDwgTransferFlags Or 2
                If g_pDlgInstance.chkBTransferThread.CheckState Then lDwgTransferFlags = lDwgTransferFlags Or 1
                CurrentBoltData.lDwgTransferFlags = lDwgTransferFlags
                CurrentBoltData.szCallout = g_pDlgInstance.cboBCallout.Text
                ' bMetric records the units the values were saved in. LoadFormData uses it to
                ' decide whether threads per inch must be turned back into a pitch.
                CurrentBoltData.bMetric = GetIsMetric
            Case 1      'Screw
                CurrentScrewData.dblNominalSize = g_pDlgInstance.GetFieldValue(FIELD_SCREW_NSIZE)
                Select Case GetCurrentUnits()
                    Case UNITS_ENGLISH : dblThreadCount = g_pDlgInstance.GetFieldValue(FIELD_SCREW_THREADS)
                    Case UNITS_METRIC : dblThreadCount = dblMetricConversion / g_pDlgInstance.GetFieldValue(FIELD_SCREW_THREADS)
                End Select

                CurrentScrewData.dblThreadsPerInch = dblThreadCount
                CurrentScrewData.dblLength = g_pDlgInstance.GetFieldValue(FIELD_SCREW_LENGTH)
                CurrentScrewData.dblBodyDiameter = g_pDlgInstance.GetFieldValue(FIELD_SCREW_BDIAMETER)
                CurrentScrewData.lngBodyType = GetScrewBodyType()
                CurrentScrewData.lngHeadType = GetScrewHeadType()
                CurrentScrewData.lngPointType = GetScrewPointType()
                CurrentScrewData.lngRecessType = GetScrewCrossRecess()
                CurrentScrewData.strMaterial = GetMaterial()

                CurrentScrewData.dblOverrideThreadLength = g_pDlgInstance.GetFieldValue(FIELD_SCREW_THREAD_LENGTH)

                SaveNominalSizes(g_pDlgInstance.cboSParamNSize, GetCurrentUnits)
                SaveThreadsPerInch(g_pDlgInstance.cboSParamThreads, GetCurrentUnits)
                SaveLengths(g_pDlgInstance.cboSParamLength, GetCurrentUnits)

                lDwgTransferFlags = 0
                If g_pDlgInstance.chkSTransferCallout.CheckState Then lDwgTransferFlags = lDwgTransferFlags Or 2
                If g_pDlgInstance.chkSTransferThread.CheckState Then lDwgTransferFlags = lDwgTransferFlags Or 1
                CurrentScrewData.lDwgTransferFlags = lDwgTransferFlags
                CurrentScrewData.szCallout = g_pDlgInstance.cboSCallout.Text
                CurrentScrewData.bMetric = GetIsMetric
            Case 2      'Nut
                ' The nut uses the same conversion as the bolt: a metric pitch is stored as
                ' dblMetricConversion / pitch.
                Select Case GetCurrentUnits()
                    Case UNITS_ENGLISH : dblThreadCount = g_pDlgInstance.GetFieldValue(FIELD_NUT_THREADS)
                    Case UNITS_METRIC : dblThreadCount = dblMetricConversion / g_pDlgInstance.GetFieldValue(FIELD_NUT_THREADS)
                End Select

                CurrentNutData.dblNominalSize = g_pDlgInstance.GetFieldValue(FIELD_NUT_NSIZE)
                CurrentNutData.dblThreadsPerInch = dblThreadCount
                CurrentNutData.strMaterial = GetMaterial()
                SaveNominalSizes(g_pDlgInstance.cboNSizeNSize, GetCurrentUnits)
                SaveThreadsPerInch(g_pDlgInstance.cboNSizeThreads, GetCurrentUnits)
                CurrentNutData.lngNutSize = GetNutSize()
                CurrentNutData.lngNutType = GetNutType()

                lDwgTransferFlags = 0
                If g_pDlgInstance.chkNTransferCallout.CheckState Then lDwgTransferFlags = lDwgTransferFlags Or 2
                If g_pDlgInstance.chkNTransferThread.CheckState Then lDwgTransferFlags = lDwgTransferFlags Or 1
                CurrentNutData.lDwgTransferFlags = lDwgTransferFlags
                CurrentNutData.szCallout = g_pDlgInstance.cboNCallout.Text
                CurrentNutData.bMetric = GetIsMetric
            Case 3      'Washer
                ' A washer has no thread list and no length list, so only its nominal size list is
                ' saved.
                CurrentWasherData.dblNominalSize = g_pDlgInstance.GetFieldValue(FIELD_WASHER_NSIZE)
                CurrentWasherData.lngWasherSize = GetWasherSize()
                CurrentWasherData.lngWasherType = GetWasherType()
                CurrentWasherData.strMaterial = GetMaterial()

                SaveNominalSizes(g_pDlgInstance.cboWSizeNSize, GetCurrentUnits)
                CurrentWasherData.bMetric = GetIsMetric
            Case 4      'Pin
                ' A pin saves its nominal size list and its length list, but has no thread list.
                CurrentPinData.dblNominalSize = g_pDlgInstance.GetFieldValue(FIELD_PIN_NSIZE)
                CurrentPinData.dblLength = g_pDlgInstance.GetFieldValue(FIELD_PIN_LENGTH)
                CurrentPinData.lngPinType = GetPinType()
                CurrentPinData.strMaterial = GetMaterial()

                SaveNominalSizes(g_pDlgInstance.cboPSizeNSize, GetCurrentUnits)
                SaveLengths(g_pDlgInstance.cboPSizeLength, GetCurrentUnits)
                CurrentPinData.bMetric = GetIsMetric
            Case 5      'Ring
                ' The ring diameters are saved but no list is saved. LoadFormData still reloads
                ' both ring boxes from the nominal size arrays.
                CurrentRingData.dblShaftDiameter = g_pDlgInstance.GetFieldValue(FIELD_RING_SHAFT_DIAMETER)
                CurrentRingData.dblHousingDiameter = g_pDlgInstance.GetFieldValue(FIELD_RING_HOUSE_DIAMETER)
                CurrentRingData.lngRingType = GetRingType()
                CurrentRingData.strMaterial = GetMaterial()
                CurrentRingData.bMetric = GetIsMetric
        End Select

        'Don't call any setting this routine and lose the item selected
        'object (most likely because of a 'Range check failure'
        If blnSelected Then
            blnItemSelected = True
            objItem = objItemTemp
        Else
            blnItemSelected = False
        End If
    End Sub

    ''' <summary>
    ''' Does the reverse of SaveFormData for one tab: refills that tab's lists for the current
    ''' units, then writes the saved values into the fields and sets the radio buttons, lists and
    ''' check boxes. For the bolt, screw and nut, a thread count saved in metric is turned back into
    ''' a pitch with dblMetricConversion / threads per inch, the inverse of the save step.
    ''' </summary>
    Public Sub LoadFormData(ByVal lngFormIndex As Integer)
        Dim dblThreadCount As Double
        Dim blnSelected As Boolean
        Dim objItemTemp As Object
        Dim intUnits As Short

        objItemTemp = Nothing

        If blnItemSelected Then
            blnSelected = True
            objItemTemp = objItem
        End If

        intUnits = GetCurrentUnits()

        Select Case lngFormIndex
            Case 0      'Bolt

                ' The lists are refilled before the values are written, because loading a list
                ' sets its field to the list's first item.
                LoadNominalSizes(g_pDlgInstance.cboBParamNSize, intUnits)
                LoadThreadsPerInch(g_pDlgInstance.cboBParamThreads, intUnits)
                LoadLengths(g_pDlgInstance.cboBParamLength, intUnits)

                If CurrentBoltData.bMetric Then
                    dblThreadCount = dblMetricConversion / CurrentBoltData.dblThreadsPerInch
                Else
                    dblThreadCount = CurrentBoltData.dblThreadsPerInch
                End If

                ' bUserSetThreadPerInch is True only while the saved values are written, and it
                ' goes back to False at the end of this case.
                bUserSetThreadPerInch = True

                g_pDlgInstance.SetFieldValue(FIELD_BOLT_THREADS, dblThreadCount)
                g_pDlgInstance.SetFieldValue(FIELD_BOLT_NSIZE, CurrentBoltData.dblNominalSize)
                g_pDlgInstance.SetFieldValue(FIELD_BOLT_LENGTH, CurrentBoltData.dblLength)
                g_pDlgInstance.SetFieldValue(FIELD_BOLT_BDIAMETER, CurrentBoltData.dblBodyDiameter)
                g_pDlgInstance.SetFieldValue(FIELD_BOLT_THREAD_LENGTH, CurrentBoltData.dblOverrideThreadLength)

                SetBoltHeadType(CurrentBoltData.lngHeadType)
                SetBoltBodyType(CurrentBoltData.lngBodyType)
                SetBoltNut(CurrentBoltData.lngNut)
                SetBoltWasher(CurrentBoltData.lngWasher)

                If CurrentBoltData.blnStandard Then
                    g_pDlgInstance.cboBParamWeight.SelectedIndex = 0
                Else
                    g_pDlgInstance.cboBParamWeight.SelectedIndex = 1
                End If

                ' With a standard body, this copies the nominal size over the body diameter just
                ' written. The saved body diameter therefore shows only for shoulder and reduced
                ' bodies.
                UpdateNominalSize(0)

                If (CurrentBoltData.lDwgTransferFlags And 2) Then       'Transfer the call out of the bolt
                    ' SetControlValue enables or disables the callout label and list together with
                    ' the check box. The thread check box has no dependents, so it is set
                    ' directly.
                    SetControlValue(g_pDlgInstance.chkBTransferCallout, CheckState.Checked, g_pDlgInstance.lblBCallout, g_pDlgInstance.cboBCallout)
                Else
                    SetControlValue(g_pDlgInstance.chkBTransferCallout, CheckState.Unchecked, g_pDlgInstance.lblBCallout, g_pDlgInstance.cboBCallout)
                End If

                If (CurrentBoltData.lDwgTransferFlags And 1) Then
                    g_pDlgInstance.chkBTransferThread.CheckState = CheckState.Checked
                Else
                    g_pDlgInstance.chkBTransferThread.CheckState = CheckState.Unchecked
                End If

                ' The saved callout is selected if the list holds it; otherwise the list keeps its
                ' current selection.
                FindAndSetDesignation(g_pDlgInstance.cboBCallout, CurrentBoltData.szCallout)
                bUserSetThreadPerInch = False

            Case 1      'Screw
                LoadNominalSizes(g_pDlgInstance.cboSParamNSize, intUnits)
                LoadThreadsPerInch(g_pDlgInstance.cboSParamThreads, intUnits)
                LoadLengths(g_pDlgInstance.cboSParamLength, intUnits)

                ' As for the bolt, a metric thread count saved as threads per inch is shown as a pitch.
                If CurrentScrewData.bMetric Then
                    ' The screw is converted the same way: a metric thread count saved as threads
                    ' per inch is shown as the pitch dblMetricConversion / threads per inch.
                    dblThreadCount = dblMetricConversion / CurrentScrewData.dblThreadsPerInch
                Else
                    dblThreadCount = CurrentScrewData.dblThreadsPerInch
                End If

                bUserSetThreadPerInch = True

                g_pDlgInstance.SetFieldValue(FIELD_SCREW_THREADS, dblThreadCount)
                g_pDlgInstance.SetFieldValue(FIELD_SCREW_NSIZE, CurrentScrewData.dblNominalSize)
                g_pDlgInstance.SetFieldValue(FIELD_SCREW_LENGTH, CurrentScrewData.dblLength)
                g_pDlgInstance.SetFieldValue(FIELD_SCREW_THREAD_LENGTH, CurrentScrewData.dblOverrideThreadLength)

                SetScrewHead(CurrentScrewData.lngHeadType)
                SetScrewBodyType(CurrentScrewData.lngBodyType)
                SetScrewCrossRecess(CurrentScrewData.lngRecessType)
                SetScrewPointType(CurrentScrewData.lngPointType)

                ' For the screw, the body diameter is written after UpdateNominalSize, so the
                ' saved body diameter wins over the copied nominal size, unlike the bolt tab
                ' above.
                UpdateNominalSize(1)
                g_pDlgInstance.SetFieldValue(FIELD_SCREW_BDIAMETER, CurrentScrewData.dblBodyDiameter)

                If (CurrentScrewData.lDwgTransferFlags And 2) Then       'Transfer the call out
                    SetControlValue(g_pDlgInstance.chkSTransferCallout, CheckState.Checked, g_pDlgInstance.lblSCallout, g_pDlgInstance.cboSCallout)
                Else
                    SetControlValue(g_pDlgInstance.chkSTransferCallout, CheckState.Unchecked, g_pDlgInstance.lblSCallout, g_pDlgInstance.cboSCallout)
                End If

                If (CurrentScrewData.lDwgTransferFlags And 1) Then       'Transfer the thread
                    g_pDlgInstance.chkSTransferThread.CheckState = CheckState.Checked
                Else
                    g_pDlgInstance.chkSTransferThread.CheckState = CheckState.Unchecked
                End If

                FindAndSetDesignation(g_pDlgInstance.cboSCallout, CurrentScrewData.szCallout)
                bUserSetThreadPerInch = False

            Case 2      'Nut
                LoadNominalSizes(g_pDlgInstance.cboNSizeNSize, intUnits)
                LoadThreadsPerInch(g_pDlgInstance.cboNSizeThreads, intUnits)

                ' The nut tab has no length list and no body diameter, so only the thread and
                ' nominal size fields are restored.
                If CurrentNutData.bMetric Then
                    dblThreadCount = dblMetricConversion / CurrentNutData.dblThreadsPerInch
                Else
                    dblThreadCount = CurrentNutData.dblThreadsPerInch
                End If

                bUserSetThreadPerInch = True

                g_pDlgInstance.SetFieldValue(FIELD_NUT_THREADS, dblThreadCount)
                g_pDlgInstance.SetFieldValue(FIELD_NUT_NSIZE, CurrentNutData.dblNominalSize)

                SetNutType(CurrentNutData.lngNutType)
                SetNutSize(CurrentNutData.lngNutSize)

                If (CurrentNutData.lDwgTransferFlags And 2) Then       'Transfer the call out
                    SetControlValue(g_pDlgInstance.chkNTransferCallout, CheckState.Checked, g_pDlgInstance.lblNCallout, g_pDlgInstance.cboNCallout)
                Else
                    SetControlValue(g_pDlgInstance.chkNTransferCallout, CheckState.Unchecked, g_pDlgInstance.lblNCallout, g_pDlgInstance.cboNCallout)
                End If

                If (CurrentNutData.lDwgTransferFlags And 1) Then       'Transfer the thread
                    g_pDlgInstance.chkNTransferThread.CheckState = CheckState.Checked
                Else
                    g_pDlgInstance.chkNTransferThread.CheckState = CheckState.Unchecked
                End If

                FindAndSetDesignation(g_pDlgInstance.cboNCallout, CurrentNutData.szCallout)
                bUserSetThreadPerInch = False

            Case 3      'Washer
                ' The washer tab has no callout or transfer options, so only the size list, the
                ' size value and the two radio groups are restored.
                LoadNominalSizes(g_pDlgInstance.cboWSizeNSize, intUnits)
                g_pDlgInstance.SetFieldValue(FIELD_WASHER_NSIZE, CurrentWasherData.dblNominalSize)
                SetWasherSize(CurrentWasherData.lngWasherSize)
                SetWasherType(CurrentWasherData.lngWasherType)

            Case 4      'Pin
                ' The pin type is set before the lists are loaded. The size and length values are
                ' written after both lists, because loading a list replaces its field value.
                SetPinType(CurrentPinData.lngPinType)

                LoadLengths(g_pDlgInstance.cboPSizeLength, intUnits)
                LoadNominalSizes(g_pDlgInstance.cboPSizeNSize, intUnits)

                g_pDlgInstance.SetFieldValue(FIELD_PIN_NSIZE, CurrentPinData.dblNominalSize)
                g_pDlgInstance.SetFieldValue(FIELD_PIN_LENGTH, CurrentPinData.dblLength)

            Case 5      'Ring
                ' Both ring boxes are filled from the nominal size arrays, because the housing and
                ' shaft diameters have no arrays of their own.
                LoadNominalSizes(g_pDlgInstance.cboRSizeHousingDiameter, intUnits)
                LoadNominalSizes(g_pDlgInstance.cboRSizeShaftDiameter, intUnits)

                SetRingType(CurrentRingData.lngRingType)
                g_pDlgInstance.SetFieldValue(FIELD_RING_SHAFT_DIAMETER, CurrentRingData.dblShaftDiameter)
                g_pDlgInstance.SetFieldValue(FIELD_RING_HOUSE_DIAMETER, CurrentRingData.dblHousingDiameter)

        End Select

        'Don't call any setting this routine and lose the item selected
        'object (most likely because of a 'Range check failure'
        If blnSelected Then
            blnItemSelected = True
            objItem = objItemTemp
        Else
            blnItemSelected = False
        End If


    End Sub

    ''' <summary>
    ''' Switches the dialog between English and metric units. It relabels the three thread fields,
    ''' swaps the current tab's size, length and thread lists to the new units, resets the size
    ''' defaults of all six fastener types, checks the matching radio button, and tags the thread
    ''' fields with "t" or "p" through RedefineFieldVariableName. The old lists are saved first
    ''' unless either initializing flag is set.
    ''' </summary>
    Public Sub SetUnits(ByVal intUnit As Short, ByVal bFormInitializing As Boolean)
        Dim objNomSizeBox As System.Windows.Forms.ComboBox
        Dim objLengthBox As System.Windows.Forms.ComboBox
        Dim objThreadsBox As System.Windows.Forms.ComboBox
        Dim UnitsID As String

        ' inUse is True only while this routine checks a unit radio button, so a call made during
        ' that change returns at once.
        Static inUse As Boolean

        objNomSizeBox = Nothing
        objLengthBox = Nothing
        objThreadsBox = Nothing

        If inUse Then Exit Sub

        ' The boxes are chosen by the selected tab. Tabs with no length box or thread box leave
        ' those variables as Nothing.
        Select Case g_pDlgInstance.SelectedTab
            Case 0 : objNomSizeBox = g_pDlgInstance.cboBParamNSize
            Case 1 : objNomSizeBox = g_pDlgInstance.cboSParamNSize
            Case 2 : objNomSizeBox = g_pDlgInstance.cboNSizeNSize
            Case 3 : objNomSizeBox = g_pDlgInstance.cboWSizeNSize
            Case 4 : objNomSizeBox = g_pDlgInstance.cboPSizeNSize
            ' The ring tab uses its shaft diameter box as its size list.
            Case 5 : objNomSizeBox = g_pDlgInstance.cboRSizeShaftDiameter
        End Select

        Select Case g_pDlgInstance.SelectedTab
            Case 0 : objLengthBox = g_pDlgInstance.cboBParamLength
            Case 1 : objLengthBox = g_pDlgInstance.cboSParamLength
            Case 4 : objLengthBox = g_pDlgInstance.cboPSizeLength
        End Select

        Select Case g_pDlgInstance.SelectedTab
            Case 0 : objThreadsBox = g_pDlgInstance.cboBParamThreads
            Case 1 : objThreadsBox = g_pDlgInstance.cboSParamThreads
            Case 2 : objThreadsBox = g_pDlgInstance.cboNSizeThreads
        End Select

        UnitsID = String.Empty
        Select Case intUnit
            Case UNITS_ENGLISH
                g_pDlgInstance.lblBParamThreads.Text = My.Resources.IDS_DG_LBL_THREADS_PER_INCH
                g_pDlgInstance.lblSParamThreads.Text = My.Resources.IDS_DG_LBL_THREADS_PER_INCH
                g_pDlgInstance.lblNSizeThreads.Text = My.Resources.IDS_DG_LBL_THREADS_PER_INCH
                UnitsID = "t"
                ' Lists are swapped only when the caller's bFormInitializing is False. The old
                ' list is saved only when the module's blnFormInitializing is also False.
                If Not bFormInitializing Then
                    If Not blnFormInitializing Then
                        ' The list being replaced holds metric values, so it is saved into the
                        ' metric arrays before the English list is loaded.
                        SaveNominalSizes(objNomSizeBox, UNITS_METRIC)
                    End If
                    LoadNominalSizes(objNomSizeBox, UNITS_ENGLISH)

                    ' The length box exists on the bolt (0), screw (1) and pin (4) tabs; on the
                    ' other tabs objLengthBox is Nothing.
                    If (g_pDlgInstance.SelectedTab = 0) Or g_pDlgInstance.ctlTabs.SelectedIndex = 1 Or g_pDlgInstance.ctlTabs.SelectedIndex = 4 Then
                        If Not blnFormInitializing Then SaveLengths(objLengthBox, UNITS_METRIC)
                        LoadLengths(objLengthBox, UNITS_ENGLISH)
                    End If

                    ' The thread box exists on the bolt (0), screw (1) and nut (2) tabs.
                    If (g_pDlgInstance.SelectedTab = 0) Or g_pDlgInstance.ctlTabs.SelectedIndex = 2 Or g_pDlgInstance.ctlTabs.SelectedIndex = 1 Then
                        If blnFormInitializing = False Then SaveThreadsPerInch(objThreadsBox, UNITS_METRIC)
                        LoadThreadsPerInch(objThreadsBox, UNITS_ENGLISH)
                    End If

                End If          'if not bFormInitializing

                ' Switching to English overwrites the saved sizes with English defaults, such as a
                ' bolt nominal size of 0.25, 20 threads per inch and a length of 4. Values entered
                ' before the switch are therefore not carried over.
                CurrentBoltData.dblNominalSize = 0.25
                CurrentBoltData.dblThreadsPerInch = 20
                CurrentBoltData.dblLength = 4
                CurrentBoltData.dblBodyDiameter = 0.25
                CurrentBoltData.dblOverrideThreadLength = 0

                CurrentScrewData.dblNominalSize = 0.25
                CurrentScrewData.dblThreadsPerInch = 20
                CurrentScrewData.dblLength = 4
                CurrentScrewData.dblBodyDiameter = 0.25
                CurrentScrewData.dblOverrideThreadLength = 0

                CurrentNutData.dblNominalSize = 0.25
                CurrentNutData.dblThreadsPerInch = 20

                CurrentWasherData.dblNominalSize = 0.25

                CurrentPinData.dblLength = 1
                CurrentPinData.dblNominalSize = 0.25

                CurrentRingData.dblShaftDiameter = 0.25
                CurrentRingData.dblHousingDiameter = 0.3


                'set the radio button


                If g_pDlgInstance.optEnglish.Checked = False Then
                    inUse = True
                    g_pDlgInstance.optEnglish.Checked = True
                    inUse = False
                End If
            Case UNITS_METRIC
                ' In metric mode, the thread fields are labelled as pitch and hold pitch values.
                g_pDlgInstance.lblBParamThreads.Text = My.Resources.IDS_DG_LBL_PITCH
                g_pDlgInstance.lblSParamThreads.Text = My.Resources.IDS_DG_LBL_PITCH
                g_pDlgInstance.lblNSizeThreads.Text = My.Resources.IDS_DG_LBL_PITCH
                UnitsID = "p"
                If Not bFormInitializing Then
                    If Not blnFormInitializing Then
                        SaveNominalSizes(objNomSizeBox, UNITS_ENGLISH)
                    End If
                    LoadNominalSizes(objNomSizeBox, UNITS_METRIC)

                    If (g_pDlgInstance.SelectedTab = 0) Or g_pDlgInstance.ctlTabs.SelectedIndex = 1 Or g_pDlgInstance.ctlTabs.SelectedIndex = 4 Then
                        If Not blnFormInitializing Then SaveLengths(objLengthBox, UNITS_ENGLISH)
                        LoadLengths(objLengthBox, UNITS_METRIC)
                    End If

                    If (g_pDlgInstance.SelectedTab = 0) Or g_pDlgInstance.ctlTabs.SelectedIndex = 2 Or g_pDlgInstance.ctlTabs.SelectedIndex = 1 Then
                        If Not blnFormInitializing Then SaveThreadsPerInch(objThreadsBox, UNITS_ENGLISH)
                        LoadThreadsPerInch(objThreadsBox, UNITS_METRIC)
                    End If

                End If          'if not bFormInitializing

                ' The metric defaults are nominal sizes of 1.6, a thread value of 0.8, a bolt and
                ' screw length of 50, and a pin length of 10.
                CurrentBoltData.dblNominalSize = 1.6
                CurrentBoltData.dblThreadsPerInch = 0.8
                CurrentBoltData.dblLength = 50
                CurrentBoltData.dblBodyDiameter = 1.6
                CurrentBoltData.dblOverrideThreadLength = 0

                CurrentScrewData.dblNominalSize = 1.6
                CurrentScrewData.dblThreadsPerInch = 0.8
                CurrentScrewData.dblLength = 50
                CurrentScrewData.dblBodyDiameter = 1.6
                CurrentScrewData.dblOverrideThreadLength = 0

                CurrentNutData.dblNominalSize = 1.6
                CurrentNutData.dblThreadsPerInch = 0.8

                CurrentWasherData.dblNominalSize = 1.6

                CurrentPinData.dblLength = 10
                CurrentPinData.dblNominalSize = 1.6

                CurrentRingData.dblShaftDiameter = 1.6
                CurrentRingData.dblHousingDiameter = 0.3

                'set the radio button
                If g_pDlgInstance.optMetric.Checked = False Then
                    inUse = True
                    g_pDlgInstance.optMetric.Checked = True
                    inUse = False
                End If
        End Select

        ' The thread defaults just set are figures as shown, not threads per inch saved from a
        ' pitch. Edits set the flags from the part after this call.
        If Not bFormInitializing Then
            CurrentBoltData.bMetric = False
            CurrentScrewData.bMetric = False
            CurrentNutData.bMetric = False
        End If

        ' Lengths, body diameters and override thread lengths are written for both the bolt and
        ' the screw, whichever tab is shown. Nominal size and thread fields are not written here.
        g_pDlgInstance.SetFieldValue(FIELD_BOLT_LENGTH, CurrentBoltData.dblLength)
        g_pDlgInstance.SetFieldValue(FIELD_BOLT_BDIAMETER, CurrentBoltData.dblBodyDiameter)
        g_pDlgInstance.SetFieldValue(FIELD_BOLT_THREAD_LENGTH, CurrentBoltData.dblOverrideThreadLength)

        g_pDlgInstance.SetFieldValue(FIELD_SCREW_LENGTH, CurrentScrewData.dblLength)
        g_pDlgInstance.SetFieldValue(FIELD_SCREW_BDIAMETER, CurrentScrewData.dblBodyDiameter)
        g_pDlgInstance.SetFieldValue(FIELD_SCREW_THREAD_LENGTH, CurrentScrewData.dblOverrideThreadLength)


        'set this in the dictionary
        g_pDlgInstance.RedefineFieldVariableName(FIELD_BOLT_THREADS, UnitsID)
        ' The three thread fields get the same tag, "t" in English mode and "p" in metric mode.
        g_pDlgInstance.RedefineFieldVariableName(FIELD_SCREW_THREADS, UnitsID)
        g_pDlgInstance.RedefineFieldVariableName(FIELD_NUT_THREADS, UnitsID)

        ' After the switch, the bolt or screw tab copies the new nominal size into a standard body
        ' diameter.
        If g_pDlgInstance.SelectedTab = 0 Then
            UpdateNominalSize(0)
        ElseIf g_pDlgInstance.SelectedTab = 1 Then
            UpdateNominalSize(1)
        End If

    End Sub

    ''' <summary>
    ''' A standard body has no editable diameter: its box and label are disabled and the field gets
    ''' FF_CONSTANT. Shoulder and reduced bodies enable the field and relabel it. An unknown type
    ''' enables the field but checks no radio button and leaves the label text as it was.
    ''' </summary>
    Public Sub SetBoltBodyType(ByVal lngType As Integer)
        If lngType = Fastener.BoltBodyTypes.Standard Then
            g_pDlgInstance.cboBParamBodyDiameter.Enabled = False
            g_pDlgInstance.AddFieldFlag(FIELD_BOLT_BDIAMETER, EFieldFlags.FF_CONSTANT)
            g_pDlgInstance.lblBParamBodyDiameter.Enabled = False
            g_pDlgInstance.lblBParamBodyDiameter.Text = My.Resources.IDS_DG_LBL_BODY_DIAMETER

        Else
            g_pDlgInstance.cboBParamBodyDiameter.Enabled = True
            g_pDlgInstance.RemoveFieldFlag(FIELD_BOLT_BDIAMETER, EFieldFlags.FF_CONSTANT)
            g_pDlgInstance.lblBParamBodyDiameter.Enabled = True
        End If

        Select Case lngType
            Case Fastener.BoltBodyTypes.Standard
                g_pDlgInstance.optBBodyStandard.Checked = True

            Case Fastener.BoltBodyTypes.Shoulder
                g_pDlgInstance.optBBodyShoulder.Checked = True
                g_pDlgInstance.lblBParamBodyDiameter.Text = My.Resources.IDS_DG_LBL_SHOULDER_DIAMETER

            Case Fastener.BoltBodyTypes.Reduced
                g_pDlgInstance.optBBodyReduced.Checked = True
                g_pDlgInstance.lblBParamBodyDiameter.Text = My.Resources.IDS_DG_LBL_REDUCED_DIAMETER

        End Select
    End Sub

    ''' <summary>
    ''' Reduced is tested before shoulder. With neither checked, Standard is returned.
    ''' </summary>
    Public Function GetBoltBodyType() As Integer
        If g_pDlgInstance.optBBodyReduced.Checked Then
            GetBoltBodyType = Fastener.BoltBodyTypes.Reduced
        ElseIf g_pDlgInstance.optBBodyShoulder.Checked Then
            GetBoltBodyType = Fastener.BoltBodyTypes.Shoulder
        Else
            GetBoltBodyType = Fastener.BoltBodyTypes.Standard
        End If
    End Function

    ''' <summary>
    ''' Values outside the eight listed head types leave the radio buttons as they are. Flat selects
    ''' the countersunk button.
    ''' </summary>
    Public Sub SetBoltHeadType(ByVal lngType As Integer)
        Select Case lngType

            Case Fastener.HeadTypes.Hex
                g_pDlgInstance.optBHeadHex.Checked = True

            Case Fastener.HeadTypes.HexStructural
                g_pDlgInstance.optBHeadHexStruct.Checked = True

            Case Fastener.HeadTypes.Square
                g_pDlgInstance.optBHeadSquare.Checked = True

            Case Fastener.HeadTypes.THead
                g_pDlgInstance.optBHeadTHead.Checked = True

            Case Fastener.HeadTypes.Rounded
                g_pDlgInstance.optBHeadRound.Checked = True

            Case Fastener.HeadTypes.RoundedSquare
                g_pDlgInstance.optBHeadRoundSquare.Checked = True

            Case Fastener.HeadTypes.Flat
                g_pDlgInstance.optBHeadCounterSunk.Checked = True

            Case Fastener.HeadTypes.RoundFin
                g_pDlgInstance.optBHeadRoundFin.Checked = True

        End Select
    End Sub

    ''' <summary>
    ''' The radio buttons are tested in a fixed order, and the first checked one decides. With none
    ''' checked, the function returns 0, the Integer default.
    ''' </summary>
    Public Function GetBoltHeadType() As Integer
        If g_pDlgInstance.optBHeadHex.Checked Then
            GetBoltHeadType = Fastener.HeadTypes.Hex
        ElseIf g_pDlgInstance.optBHeadHexStruct.Checked Then
            GetBoltHeadType = Fastener.HeadTypes.HexStructural
        ElseIf g_pDlgInstance.optBHeadSquare.Checked Then
            GetBoltHeadType = Fastener.HeadTypes.Square
        ElseIf g_pDlgInstance.optBHeadTHead.Checked Then
            GetBoltHeadType = Fastener.HeadTypes.THead
        ElseIf g_pDlgInstance.optBHeadRound.Checked Then
            GetBoltHeadType = Fastener.HeadTypes.Rounded
        ElseIf g_pDlgInstance.optBHeadRoundSquare.Checked Then
            GetBoltHeadType = Fastener.HeadTypes.RoundedSquare
        ElseIf g_pDlgInstance.optBHeadCounterSunk.Checked Then
            GetBoltHeadType = Fastener.HeadTypes.Flat
        ElseIf g_pDlgInstance.optBHeadRoundFin.Checked Then
            GetBoltHeadType = Fastener.HeadTypes.RoundFin
        End If
    End Function

    ''' <summary>
    ''' An unchecked box or no selection (-1) gives NoNut.
    ''' </summary>
    Public Function GetBoltNut() As Integer
        ' The list index is read only when the box is Checked, so an Indeterminate box also gives
        ' NoNut.
        If g_pDlgInstance.chkBParamAddNut.CheckState = CheckState.Checked Then
            Select Case g_pDlgInstance.cboBParamAddNut.SelectedIndex
                Case INDEX_BN_STANDARD
                    GetBoltNut = Fastener.NutTypes.Standard
                Case INDEX_BN_WASHER_FACE
                    GetBoltNut = Fastener.NutTypes.WasherFace
                Case INDEX_BN_INSERT_LOCKING
                    GetBoltNut = Fastener.NutTypes.InsertLocking
                Case INDEX_BN_SELF_LOCKING
                    GetBoltNut = Fastener.NutTypes.SelfLocking
                Case INDEX_BN_SQUARE
                    GetBoltNut = Fastener.NutTypes.Square
                Case INDEX_BN_SLOTTED_CASTLE
                    GetBoltNut = Fastener.NutTypes.SlottedCastle
                Case INDEX_BN_DOME
                    GetBoltNut = Fastener.NutTypes.Dome
                Case INDEX_BN_WING
                    GetBoltNut = Fastener.NutTypes.Wing
                Case Else
                    GetBoltNut = Fastener.NutTypes.NoNut
            End Select
        Else
            GetBoltNut = Fastener.NutTypes.NoNut
        End If
    End Function

    ''' <summary>
    ''' Keeps the check box, the list's enabled state and the list index in step with one value. A
    ''' value outside the listed nut types checks the box but leaves the list index unchanged.
    ''' </summary>
    Public Sub SetBoltNut(ByVal lngNut As Integer)
        If lngNut <> Fastener.NutTypes.NoNut Then
            g_pDlgInstance.chkBParamAddNut.CheckState = CheckState.Checked
            g_pDlgInstance.cboBParamAddNut.Enabled = True
        Else
            g_pDlgInstance.chkBParamAddNut.CheckState = CheckState.Unchecked
            g_pDlgInstance.cboBParamAddNut.Enabled = False
        End If

        Select Case lngNut
            Case Fastener.NutTypes.Standard
                g_pDlgInstance.cboBParamAddNut.SelectedIndex = INDEX_BN_STANDARD
            Case Fastener.NutTypes.WasherFace
                g_pDlgInstance.cboBParamAddNut.SelectedIndex = INDEX_BN_WASHER_FACE
            Case Fastener.NutTypes.InsertLocking
                g_pDlgInstance.cboBParamAddNut.SelectedIndex = INDEX_BN_INSERT_LOCKING
            Case Fastener.NutTypes.SelfLocking
                g_pDlgInstance.cboBParamAddNut.SelectedIndex = INDEX_BN_SELF_LOCKING
            Case Fastener.NutTypes.Square
                g_pDlgInstance.cboBParamAddNut.SelectedIndex = INDEX_BN_SQUARE
            Case Fastener.NutTypes.SlottedCastle
                g_pDlgInstance.cboBParamAddNut.SelectedIndex = INDEX_BN_SLOTTED_CASTLE
            Case Fastener.NutTypes.Dome
                g_pDlgInstance.cboBParamAddNut.SelectedIndex = INDEX_BN_DOME
            Case Fastener.NutTypes.Wing
                g_pDlgInstance.cboBParamAddNut.SelectedIndex = INDEX_BN_WING
            Case Fastener.NutTypes.NoNut
                g_pDlgInstance.cboBParamAddNut.SelectedIndex = -1
        End Select
    End Sub

    ''' <summary>
    ''' An unchecked box or no selection gives NoWasher.
    ''' </summary>
    Public Function GetBoltWasher() As Integer
        ' As with the nut, only a Checked box reads the list index, so Indeterminate gives
        ' NoWasher.
        If g_pDlgInstance.chkBParamAddWasher.CheckState = CheckState.Checked Then
            Select Case g_pDlgInstance.cboBParamAddWasher.SelectedIndex
                Case INDEX_BW_PLAIN
                    GetBoltWasher = Fastener.WasherTypes.Plain
                Case INDEX_BW_CHAMFERED
                    GetBoltWasher = Fastener.WasherTypes.Chamfered
                Case INDEX_BW_SINGLE_COIL
                    GetBoltWasher = Fastener.WasherTypes.SingleCoil
                Case INDEX_BW_DOUBLE_COIL
                    GetBoltWasher = Fastener.WasherTypes.DoubleCoil
                Case INDEX_BW_ROUND_TAPER
                    GetBoltWasher = Fastener.WasherTypes.RoundTaper
                Case INDEX_BW_EXTERNAL_TEETH
                    GetBoltWasher = Fastener.WasherTypes.ExternalTeeth
                Case INDEX_BW_INTERNAL_TEETH
                    GetBoltWasher = Fastener.WasherTypes.InternalTeeth
                Case INDEX_BW_CRINKLE
                    GetBoltWasher = Fastener.WasherTypes.Crinkle
                Case INDEX_BW_SQUARE
                    GetBoltWasher = Fastener.WasherTypes.Square
                Case Else
                    GetBoltWasher = Fastener.WasherTypes.NoWasher
            End Select
        Else
            GetBoltWasher = Fastener.WasherTypes.NoWasher
        End If
    End Function

    ''' <summary>
    ''' Works like SetBoltNut but for the washer check box and list.
    ''' </summary>
    Public Sub SetBoltWasher(ByVal lngWasher As Integer)
        If lngWasher <> Fastener.WasherTypes.NoWasher Then
            g_pDlgInstance.chkBParamAddWasher.CheckState = CheckState.Checked
            g_pDlgInstance.cboBParamAddWasher.Enabled = True
        Else
            g_pDlgInstance.chkBParamAddWasher.CheckState = CheckState.Unchecked
            g_pDlgInstance.cboBParamAddWasher.Enabled = False
        End If

        Select Case lngWasher
            Case Fastener.WasherTypes.Plain
                g_pDlgInstance.cboBParamAddWasher.SelectedIndex = INDEX_BW_PLAIN
            Case Fastener.WasherTypes.Chamfered
                g_pDlgInstance.cboBParamAddWasher.SelectedIndex = INDEX_BW_CHAMFERED
            Case Fastener.WasherTypes.SingleCoil
                g_pDlgInstance.cboBParamAddWasher.SelectedIndex = INDEX_BW_SINGLE_COIL
            Case Fastener.WasherTypes.DoubleCoil
                g_pDlgInstance.cboBParamAddWasher.SelectedIndex = INDEX_BW_DOUBLE_COIL
            Case Fastener.WasherTypes.RoundTaper
                g_pDlgInstance.cboBParamAddWasher.SelectedIndex = INDEX_BW_ROUND_TAPER
            Case Fastener.WasherTypes.ExternalTeeth
                g_pDlgInstance.cboBParamAddWasher.SelectedIndex = INDEX_BW_EXTERNAL_TEETH
            Case Fastener.WasherTypes.InternalTeeth
                g_pDlgInstance.cboBParamAddWasher.SelectedIndex = INDEX_BW_INTERNAL_TEETH
            Case Fastener.WasherTypes.Crinkle
                g_pDlgInstance.cboBParamAddWasher.SelectedIndex = INDEX_BW_CRINKLE
            Case Fastener.WasherTypes.Square
                g_pDlgInstance.cboBParamAddWasher.SelectedIndex = INDEX_BW_SQUARE
            Case Fastener.WasherTypes.NoWasher
                g_pDlgInstance.cboBParamAddWasher.SelectedIndex = -1
                g_pDlgInstance.cboBParamAddWasher.Enabled = False
        End Select
    End Sub


    ''' <summary>
    ''' Selects the nut tab's radio button for a nut type; values outside the eight listed types
    ''' change nothing. The bolt tab shows the same types through cboBParamAddNut instead.
    ''' </summary>
    Public Sub SetNutType(ByVal lngType As Integer)
        Select Case lngType
            Case Fastener.NutTypes.Standard
                g_pDlgInstance.optNTypesStandard.Checked = True

            Case Fastener.NutTypes.WasherFace
                g_pDlgInstance.optNTypesWasherFace.Checked = True

            Case Fastener.NutTypes.InsertLocking
                g_pDlgInstance.optNTypesInsertLocking.Checked = True

            Case Fastener.NutTypes.SelfLocking
                g_pDlgInstance.optNTypesSelfLocking.Checked = True

            Case Fastener.NutTypes.Square
                g_pDlgInstance.optNTypesSquare.Checked = True

            Case Fastener.NutTypes.SlottedCastle
                g_pDlgInstance.optNTypesCastle.Checked = True

            Case Fastener.NutTypes.Dome
                g_pDlgInstance.optNTypesDome.Checked = True

            Case Fastener.NutTypes.Wing
                g_pDlgInstance.optNTypesWing.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' The first checked radio button decides; with none checked the result is 0.
    ''' </summary>
    Public Function GetNutType() As Integer
        If g_pDlgInstance.optNTypesStandard.Checked Then
            GetNutType = Fastener.NutTypes.Standard
        ElseIf g_pDlgInstance.optNTypesWasherFace.Checked Then
            GetNutType = Fastener.NutTypes.WasherFace
        ElseIf g_pDlgInstance.optNTypesInsertLocking.Checked Then
            GetNutType = Fastener.NutTypes.InsertLocking
        ElseIf g_pDlgInstance.optNTypesSelfLocking.Checked Then
            GetNutType = Fastener.NutTypes.SelfLocking
        ElseIf g_pDlgInstance.optNTypesSquare.Checked Then
            GetNutType = Fastener.NutTypes.Square
        ElseIf g_pDlgInstance.optNTypesCastle.Checked Then
            GetNutType = Fastener.NutTypes.SlottedCastle
        ElseIf g_pDlgInstance.optNTypesDome.Checked Then
            GetNutType = Fastener.NutTypes.Dome
        ElseIf g_pDlgInstance.optNTypesWing.Checked Then
            GetNutType = Fastener.NutTypes.Wing
        End If
    End Function

    ''' <summary>
    ''' Heavy is tested first, then jam, then standard; with none checked the result is 0.
    ''' </summary>
    Public Function GetNutSize() As Integer
        If g_pDlgInstance.optNSizeHeavy.Checked Then
            GetNutSize = Fastener.NutSizes.Heavy
        ElseIf g_pDlgInstance.optNSizeJam.Checked Then
            GetNutSize = Fastener.NutSizes.Jam
        ElseIf g_pDlgInstance.optNSizeStandard.Checked Then
            GetNutSize = Fastener.NutSizes.Standard
        End If
    End Function


    ''' <summary>
    ''' lngIndex holds a Fastener.WasherTypes value, which this maps to the washer tab's radio
    ''' button. Unlisted values change nothing.
    ''' </summary>
    Public Sub SetWasherType(ByVal lngIndex As Integer)
        Select Case lngIndex
            Case Fastener.WasherTypes.Plain
                g_pDlgInstance.optWTypesPlain.Checked = True

            Case Fastener.WasherTypes.Chamfered
                g_pDlgInstance.optWTypesChamfered.Checked = True

            Case Fastener.WasherTypes.SingleCoil
                g_pDlgInstance.optWTypesSingleCoil.Checked = True

            Case Fastener.WasherTypes.DoubleCoil
                g_pDlgInstance.optWTypesDoubleCoil.Checked = True

            Case Fastener.WasherTypes.RoundTaper
                g_pDlgInstance.optWTypesRoundTaper.Checked = True

            Case Fastener.WasherTypes.ExternalTeeth
                g_pDlgInstance.optWTypesETeeth.Checked = True

            Case Fastener.WasherTypes.InternalTeeth
                g_pDlgInstance.optWTypesITeeth.Checked = True

            Case Fastener.WasherTypes.Crinkle
                g_pDlgInstance.optWTypesCrinkle.Checked = True

            Case Fastener.WasherTypes.Square
                g_pDlgInstance.optWTypesSquare.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' The first checked radio button decides, in the order listed; with none checked the result is
    ''' 0.
    ''' </summary>
    Public Function GetWasherType() As Integer
        If g_pDlgInstance.optWTypesPlain.Checked Then
            GetWasherType = Fastener.WasherTypes.Plain
        ElseIf g_pDlgInstance.optWTypesChamfered.Checked Then
            GetWasherType = Fastener.WasherTypes.Chamfered
        ElseIf g_pDlgInstance.optWTypesSingleCoil.Checked Then
            GetWasherType = Fastener.WasherTypes.SingleCoil
        ElseIf g_pDlgInstance.optWTypesDoubleCoil.Checked Then
            GetWasherType = Fastener.WasherTypes.DoubleCoil
        ElseIf g_pDlgInstance.optWTypesRoundTaper.Checked Then
            GetWasherType = Fastener.WasherTypes.RoundTaper
        ElseIf g_pDlgInstance.optWTypesETeeth.Checked Then
            GetWasherType = Fastener.WasherTypes.ExternalTeeth
        ElseIf g_pDlgInstance.optWTypesITeeth.Checked Then
            GetWasherType = Fastener.WasherTypes.InternalTeeth
        ElseIf g_pDlgInstance.optWTypesCrinkle.Checked Then
            GetWasherType = Fastener.WasherTypes.Crinkle
        ElseIf g_pDlgInstance.optWTypesSquare.Checked Then
            GetWasherType = Fastener.WasherTypes.Square
        End If
    End Function


    ''' <summary>
    ''' There are five pin types; SpringType is read from optPTypesSpring. With none checked the
    ''' result is 0.
    ''' </summary>
    Public Function GetPinType() As Integer
        If g_pDlgInstance.optPTypesParallel.Checked Then
            GetPinType = Fastener.PinTypes.Parallel
        ElseIf g_pDlgInstance.optPTypesCotter.Checked Then
            GetPinType = Fastener.PinTypes.Cotter
        ElseIf g_pDlgInstance.optPTypesTaper.Checked Then
            GetPinType = Fastener.PinTypes.Taper
        ElseIf g_pDlgInstance.optPTypesSpring.Checked Then
            GetPinType = Fastener.PinTypes.SpringType
        ElseIf g_pDlgInstance.optPTypesGrooved.Checked Then
            GetPinType = Fastener.PinTypes.Grooved
        End If
    End Function
    ''' <summary>
    ''' Values outside the five pin types leave the radio buttons unchanged.
    ''' </summary>
    Public Sub SetPinType(ByVal lngType As Integer)
        Select Case lngType
            Case Fastener.PinTypes.Parallel
                g_pDlgInstance.optPTypesParallel.Checked = True
            Case Fastener.PinTypes.Cotter
                g_pDlgInstance.optPTypesCotter.Checked = True
            Case Fastener.PinTypes.Taper
                g_pDlgInstance.optPTypesTaper.Checked = True
            Case Fastener.PinTypes.SpringType
                g_pDlgInstance.optPTypesSpring.Checked = True
            Case Fastener.PinTypes.Grooved
                g_pDlgInstance.optPTypesGrooved.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' ISL and ESL are tested last. With no ring radio checked, the result is 0.
    ''' </summary>
    Public Function GetRingType() As Integer
        If g_pDlgInstance.optRTypesExternal.Checked Then
            GetRingType = Fastener.RingTypes.External
        ElseIf g_pDlgInstance.optRTypesLugExternal.Checked Then
            GetRingType = Fastener.RingTypes.LugExternal
        ElseIf g_pDlgInstance.optRTypesInternal.Checked Then
            GetRingType = Fastener.RingTypes.Internal
        ElseIf g_pDlgInstance.optRTypesERing.Checked Then
            GetRingType = Fastener.RingTypes.ERing
        ElseIf g_pDlgInstance.optRTypesISL.Checked Then
            GetRingType = Fastener.RingTypes.ISL
        ElseIf g_pDlgInstance.optRTypesESL.Checked Then
            GetRingType = Fastener.RingTypes.ESL
        End If
    End Function

    Public Sub SetRingType(ByVal lngType As Integer)
        Select Case lngType
            Case Fastener.RingTypes.External : g_pDlgInstance.optRTypesExternal.Checked = True
            Case Fastener.RingTypes.LugExternal : g_pDlgInstance.optRTypesLugExternal.Checked = True
            Case Fastener.RingTypes.Internal : g_pDlgInstance.optRTypesInternal.Checked = True
            Case Fastener.RingTypes.ERing : g_pDlgInstance.optRTypesERing.Checked = True
            Case Fastener.RingTypes.ISL : g_pDlgInstance.optRTypesISL.Checked = True
            Case Fastener.RingTypes.ESL : g_pDlgInstance.optRTypesESL.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' Selects the heavy, jam or standard nut size radio button; other values change nothing.
    ''' </summary>
    Public Sub SetNutSize(ByVal lngSize As Integer)
        Select Case lngSize
            Case Fastener.NutSizes.Heavy
                g_pDlgInstance.optNSizeHeavy.Checked = True

            Case Fastener.NutSizes.Jam
                g_pDlgInstance.optNSizeJam.Checked = True

            Case Fastener.NutSizes.Standard
                g_pDlgInstance.optNSizeStandard.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' Narrow is tested first, then regular, then wide; with none checked the result is 0.
    ''' </summary>
    Public Function GetWasherSize() As Integer
        If g_pDlgInstance.optWSizeNarrow.Checked Then
            GetWasherSize = Fastener.WasherSizes.Narrow
        ElseIf g_pDlgInstance.optWSizeRegular.Checked Then
            GetWasherSize = Fastener.WasherSizes.Regular
        ElseIf g_pDlgInstance.optWSizeWide.Checked Then
            GetWasherSize = Fastener.WasherSizes.Wide
        End If
    End Function

    Public Sub SetWasherSize(ByVal lngSize As Integer)
        Select Case lngSize
            Case Fastener.WasherSizes.Narrow
                g_pDlgInstance.optWSizeNarrow.Checked = True
            Case Fastener.WasherSizes.Regular
                g_pDlgInstance.optWSizeRegular.Checked = True
            Case Fastener.WasherSizes.Wide
                g_pDlgInstance.optWSizeWide.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' Thirteen head types map to radio buttons, and Flat selects the countersunk button. Other
    ''' values change nothing.
    ''' </summary>
    Public Sub SetScrewHead(ByVal lngType As Integer)
        Select Case lngType
            Case Fastener.HeadTypes.Hex
                g_pDlgInstance.optSHeadHex.Checked = True
            Case Fastener.HeadTypes.Washer
                g_pDlgInstance.optSHeadWasher.Checked = True
            Case Fastener.HeadTypes.Flange
                g_pDlgInstance.optSHeadFlange.Checked = True
            Case Fastener.HeadTypes.Cheese
                g_pDlgInstance.optSHeadCheese.Checked = True
            Case Fastener.HeadTypes.Fillister
                g_pDlgInstance.optSHeadFillister.Checked = True
            Case Fastener.HeadTypes.Pan
                g_pDlgInstance.optSHeadPan.Checked = True
            Case Fastener.HeadTypes.Rounded
                g_pDlgInstance.optSHeadRound.Checked = True
            Case Fastener.HeadTypes.Socket
                g_pDlgInstance.optSHeadSocket.Checked = True
            Case Fastener.HeadTypes.Flat
                g_pDlgInstance.optSHeadCountersunk.Checked = True
            Case Fastener.HeadTypes.Oval
                g_pDlgInstance.optSHeadOval.Checked = True
            Case Fastener.HeadTypes.Thumb
                g_pDlgInstance.optSHeadThumb.Checked = True
            Case Fastener.HeadTypes.Wing
                g_pDlgInstance.optSHeadWing.Checked = True
            Case Fastener.HeadTypes.None
                g_pDlgInstance.optSHeadNone.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' The tests run in the same order as the cases in SetScrewHead, and the countersunk button
    ''' reports Flat.
    ''' </summary>
    Public Function GetScrewHeadType() As Integer
        If g_pDlgInstance.optSHeadHex.Checked Then
            GetScrewHeadType = Fastener.HeadTypes.Hex
        ElseIf g_pDlgInstance.optSHeadWasher.Checked Then
            GetScrewHeadType = Fastener.HeadTypes.Washer
        ElseIf g_pDlgInstance.optSHeadFlange.Checked Then
            GetScrewHeadType = Fastener.HeadTypes.Flange
        ElseIf g_pDlgInstance.optSHeadCheese.Checked Then
            GetScrewHeadType = Fastener.HeadTypes.Cheese
        ElseIf g_pDlgInstance.optSHeadFillister.Checked Then
            GetScrewHeadType = Fastener.HeadTypes.Fillister
        ElseIf g_pDlgInstance.optSHeadPan.Checked Then
            GetScrewHeadType = Fastener.HeadTypes.Pan
        ElseIf g_pDlgInstance.optSHeadRound.Checked Then
            GetScrewHeadType = Fastener.HeadTypes.Rounded
        ElseIf g_pDlgInstance.optSHeadSocket.Checked Then
            GetScrewHeadType = Fastener.HeadTypes.Socket
        ElseIf g_pDlgInstance.optSHeadCountersunk.Checked Then
            GetScrewHeadType = Fastener.HeadTypes.Flat
        ElseIf g_pDlgInstance.optSHeadOval.Checked Then
            GetScrewHeadType = Fastener.HeadTypes.Oval
        ElseIf g_pDlgInstance.optSHeadThumb.Checked Then
            GetScrewHeadType = Fastener.HeadTypes.Thumb
        ElseIf g_pDlgInstance.optSHeadWing.Checked Then
            GetScrewHeadType = Fastener.HeadTypes.Wing
        ElseIf g_pDlgInstance.optSHeadNone.Checked Then
            GetScrewHeadType = Fastener.HeadTypes.None
        End If

    End Function

    ''' <summary>
    ''' After the radio button is set, ClickScrewBodyType applies the matching enable and
    ''' FF_CONSTANT rules. That step runs even for a value that matches no radio button.
    ''' </summary>
    Public Sub SetScrewBodyType(ByVal lngType As Integer)
        Select Case lngType
            Case Fastener.ScrewBodyTypes.Standard
                g_pDlgInstance.optSBodyStandard.Checked = True
            Case Fastener.ScrewBodyTypes.Shoulder
                g_pDlgInstance.optSBodyShoulder.Checked = True
            Case Fastener.ScrewBodyTypes.Reduced
                g_pDlgInstance.optSBodyReduced.Checked = True
            Case Fastener.ScrewBodyTypes.NoBody
                g_pDlgInstance.optSBodyNoBody.Checked = True
        End Select
        ClickScrewBodyType(lngType)
    End Sub

    Public Function GetScrewBodyType() As Integer
        If g_pDlgInstance.optSBodyStandard.Checked Then
            GetScrewBodyType = Fastener.ScrewBodyTypes.Standard
        ElseIf g_pDlgInstance.optSBodyShoulder.Checked Then
            GetScrewBodyType = Fastener.ScrewBodyTypes.Shoulder
        ElseIf g_pDlgInstance.optSBodyReduced.Checked Then
            GetScrewBodyType = Fastener.ScrewBodyTypes.Reduced
        ElseIf g_pDlgInstance.optSBodyNoBody.Checked Then
            GetScrewBodyType = Fastener.ScrewBodyTypes.NoBody
        End If
    End Function

    ''' <summary>
    ''' Point types are stored one higher than the list index: type 1 selects item 0, and type 3
    ''' selects item 2. The argument is ByRef but is not changed.
    ''' </summary>
    Public Sub SetScrewPointType(ByRef lngType As Integer)
        g_pDlgInstance.cboSParamPointTypes.SelectedIndex = lngType - 1
    End Sub

    ''' <summary>
    ''' This is the inverse of SetScrewPointType; with no selection (-1), it returns 0.
    ''' </summary>
    Public Function GetScrewPointType() As Integer
        Return g_pDlgInstance.cboSParamPointTypes.SelectedIndex + 1
    End Function

    ''' <summary>
    ''' Socket selects optSCrossHex. Values outside the six recess types change nothing.
    ''' </summary>
    Public Sub SetScrewCrossRecess(ByRef lngType As Integer)
        Select Case lngType
            Case Fastener.CrossRecesses.Slot
                g_pDlgInstance.optSCrossSlot.Checked = True
            Case Fastener.CrossRecesses.Type1A
                g_pDlgInstance.optSCrossType1A.Checked = True
            Case Fastener.CrossRecesses.Type3
                g_pDlgInstance.optSCrossType3.Checked = True
            Case Fastener.CrossRecesses.Socket
                g_pDlgInstance.optSCrossHex.Checked = True
            Case Fastener.CrossRecesses.Type2
                g_pDlgInstance.optSCrossType2.Checked = True
            Case Fastener.CrossRecesses.Type1
                g_pDlgInstance.optSCrossType1.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' The first checked radio button decides; with none checked the result is 0.
    ''' </summary>
    Public Function GetScrewCrossRecess() As Integer
        If g_pDlgInstance.optSCrossSlot.Checked Then
            GetScrewCrossRecess = Fastener.CrossRecesses.Slot
        ElseIf g_pDlgInstance.optSCrossType1A.Checked Then
            GetScrewCrossRecess = Fastener.CrossRecesses.Type1A
        ElseIf g_pDlgInstance.optSCrossType3.Checked Then
            GetScrewCrossRecess = Fastener.CrossRecesses.Type3
        ElseIf g_pDlgInstance.optSCrossHex.Checked Then
            GetScrewCrossRecess = Fastener.CrossRecesses.Socket
        ElseIf g_pDlgInstance.optSCrossType2.Checked Then
            GetScrewCrossRecess = Fastener.CrossRecesses.Type2
        ElseIf g_pDlgInstance.optSCrossType1.Checked Then
            GetScrewCrossRecess = Fastener.CrossRecesses.Type1
        End If
    End Function

    ''' <summary>
    ''' A value of 1 selects the first nut and enables the list. Any other value is used directly as
    ''' the list index, so 0 selects the first item while disabling the list.
    ''' </summary>
    Public Sub ClickBoltAddNut(ByVal intValue As Object)
        If CInt(intValue) = 1 Then
            g_pDlgInstance.cboBParamAddNut.SelectedIndex = 0
            g_pDlgInstance.cboBParamAddNut.Enabled = True
        Else
            g_pDlgInstance.cboBParamAddNut.SelectedIndex = intValue
            g_pDlgInstance.cboBParamAddNut.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The washer list follows the same rule: 1 selects the first item and enables the list, and
    ''' any other value becomes the index of a disabled list.
    ''' </summary>
    Public Sub ClickBoltAddWasher(ByVal intValue As Object)
        If CInt(intValue) = 1 Then
            g_pDlgInstance.cboBParamAddWasher.SelectedIndex = 0
            g_pDlgInstance.cboBParamAddWasher.Enabled = True
        Else
            g_pDlgInstance.cboBParamAddWasher.SelectedIndex = intValue
            g_pDlgInstance.cboBParamAddWasher.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Fills a box from the English or metric nominal size array. The arrays are 1-based, so
    ''' element 0 is not loaded, and an array whose upper bound is 0 gives an empty box. After
    ''' sorting, the field is set to the smallest value, which is the first item.
    ''' </summary>
    Public Sub LoadNominalSizes(ByVal objBox As System.Windows.Forms.ComboBox, ByVal intUnits As Short)
        Dim i As Integer
        Dim j As Integer

        objBox.Enabled = False
        objBox.Items.Clear()
        Select Case intUnits
            Case UNITS_ENGLISH
                For i = 1 To UBound(dblNominalSizesEnglish)
                    objBox.Items.Add(dblNominalSizesEnglish(i))
                Next
            Case UNITS_METRIC
                For i = 1 To UBound(dblNominalSizesMetric)
                    objBox.Items.Add(dblNominalSizesMetric(i))
                Next
        End Select

        ' The box is disabled while it is filled, and SortBox disables and re-enables it again
        ' during the sort.
        objBox.Enabled = True
        SortBox(objBox)
        If objBox.Items.Count > 0 Then g_pDlgInstance.SetBoxValue(objBox, CDbl(objBox.Items(0)))

        ' GetUserIDFromField maps the box back to its field ID. When that field's expression
        ' passes IsNumeric, the field is set to the first item again.
        j = g_pDlgInstance.GetUserIDFromField(objBox)
        If IsNumeric(g_pDlgInstance.GetFieldExpression(j)) = True Then
            g_pDlgInstance.SetBoxValue(objBox, objBox.Items.Item(0))
        End If
    End Sub

    ''' <summary>
    ''' Uses the same pattern as LoadNominalSizes for the thread list: threads per inch in English
    ''' mode and pitches in metric mode, sorted in ascending order, with the first item selected.
    ''' </summary>
    Public Sub LoadThreadsPerInch(ByVal objBox As System.Windows.Forms.ComboBox, ByVal intUnits As Short)
        Dim i As Integer
        Dim j As Integer

        objBox.Enabled = False
        objBox.Items.Clear()
        Select Case intUnits
            'load up english units
            Case UNITS_ENGLISH
                'load up combobox with english units
                For i = 1 To UBound(dblThreadsPerInch)
                    objBox.Items.Add(dblThreadsPerInch(i))
                Next

                'load up metric units
            Case UNITS_METRIC
                'load up combobox with metric units
                For i = 1 To UBound(dblPitch)
                    objBox.Items.Add(dblPitch(i))
                Next
        End Select

        objBox.Enabled = True
        SortBox(objBox)
        objBox.SelectedIndex = 0
        j = g_pDlgInstance.GetUserIDFromField(objBox)

        If IsNumeric(g_pDlgInstance.GetFieldExpression(j)) = True Then
            g_pDlgInstance.SetBoxValue(objBox, objBox.Items.Item(0))
        End If
    End Sub

    ''' <summary>
    ''' Loads lengths the same way, from dblLengthsEnglish or dblLengthsMetric, sorts them in
    ''' ascending order and selects the first item.
    ''' </summary>
    Public Sub LoadLengths(ByVal objBox As System.Windows.Forms.ComboBox, ByVal intUnits As Short)
        Dim i As Integer
        Dim j As Integer

        'Time to load length dialog combobox
        objBox.Enabled = False
        objBox.Items.Clear()
        Select Case intUnits
            Case UNITS_ENGLISH
                'load up combobox with english units
                For i = 1 To UBound(dblLengthsEnglish)
                    objBox.Items.Add(dblLengthsEnglish(i))
                Next
            Case UNITS_METRIC
                'load up combobox with metric units
                For i = 1 To UBound(dblLengthsMetric)
                    objBox.Items.Add(dblLengthsMetric(i))
                Next
        End Select
        objBox.Enabled = True
        SortBox(objBox)
        objBox.SelectedIndex = 0

        j = g_pDlgInstance.GetUserIDFromField(objBox)

        If IsNumeric(g_pDlgInstance.GetFieldExpression(j)) = True Then
            g_pDlgInstance.SetBoxValue(objBox, objBox.Items.Item(0))
        End If

    End Sub

    ''' <summary>
    ''' Appends material names from element 1 upwards; the box is not cleared first.
    ''' </summary>
    Public Sub LoadMaterials(ByVal objBox As System.Windows.Forms.ComboBox)
        Dim i As Integer

        'load the material names
        For i = 1 To UBound(strMaterials)
            objBox.Items.Add(strMaterials(i))
        Next i
    End Sub

    ''' <summary>
    ''' Copies the box's items into the English or metric array named by intUnits, resizing it so
    ''' that elements 1 to Count hold the items in box order. It then empties the box but keeps its
    ''' text. An empty box leaves both the arrays and the box untouched.
    ''' </summary>
    Public Sub SaveNominalSizes(ByVal objBox As System.Windows.Forms.ComboBox, ByVal intUnits As Short)
        Dim i As Integer
        Dim strCurrentSize As String

        i = objBox.Items.Count

        If i = 0 Then Exit Sub

        'save the number of nominal sizes
        Select Case intUnits
            Case UNITS_ENGLISH
                ReDim dblNominalSizesEnglish(i)
                ' The For bound is evaluated once, before i is reassigned, so For i = 1 To i runs
                ' Count times. For example, 5 items give ReDim (5), and elements 1 to 5 are filled
                ' from items 0 to 4.
                For i = 1 To i
                    dblNominalSizesEnglish(i) = objBox.Items(i - 1)
                Next
            Case UNITS_METRIC
                ReDim dblNominalSizesMetric(i)
                For i = 1 To i
                    dblNominalSizesMetric(i) = objBox.Items(i - 1)
                Next
        End Select

        ' Clearing Items can change the box's text, so the text is saved and put back.
        strCurrentSize = objBox.Text
        objBox.Items.Clear()
        objBox.Text = strCurrentSize
    End Sub


    ''' <summary>
    ''' Works like SaveNominalSizes, but for threads per inch or pitches. The box is cleared and its
    ''' text restored even when it had no items.
    ''' </summary>
    Public Sub SaveThreadsPerInch(ByVal objBox As System.Windows.Forms.ComboBox, ByVal intUnits As Short)
        Dim i As Integer
        Dim strCurrentSize As String

        i = objBox.Items.Count

        'save the threads per inch
        If i <> 0 Then

            Select Case intUnits
                'save english units
                Case UNITS_ENGLISH
                    ReDim dblThreadsPerInch(i)
                    For i = 1 To i
                        dblThreadsPerInch(i) = objBox.Items(i - 1)
                    Next

                    'save metric units
                Case UNITS_METRIC
                    ReDim dblPitch(i)
                    For i = 1 To i
                        dblPitch(i) = objBox.Items(i - 1)
                    Next

            End Select
        End If

        strCurrentSize = objBox.Text
        objBox.Items.Clear()
        objBox.Text = strCurrentSize

    End Sub

    ''' <summary>
    ''' With UNITS_ENGLISH, the items are copied into dblLengthsEnglish at elements 1 to Count.
    ''' Whenever the box had items, it is then cleared with its text kept; an empty box is left as
    ''' it is.
    ''' </summary>
    Public Sub SaveLengths(ByVal objBox As System.Windows.Forms.ComboBox, ByVal intUnits As Short)
        Dim i As Integer
        Dim strValue As String

        i = objBox.Items.Count

        If i <> 0 Then
            Select Case intUnits

                Case UNITS_ENGLISH
                    'resize the array
                    ReDim dblLengthsEnglish(i)

                    'save combobox items to array
                    For i = 1 To i
                        dblLengthsEnglish(i) = objBox.Items(i - 1)
                    Next
            End Select

            'restore the combobox value
            strValue = objBox.Text
            objBox.Items.Clear()
            objBox.Text = strValue

        End If
    End Sub

    ''' <summary>
    ''' Sorts the box into ascending numeric order with a bubble sort. The items are copied into a
    ''' 1-based Double array, the box is cleared, intLength - 1 passes swap neighbours that are out
    ''' of order, and the sorted values are added back. For example, 0.5, 0.25 and 0.375 come back
    ''' as 0.25, 0.375 and 0.5. Because the sort is by value, not text, 10 comes after 8.
    ''' </summary>
    Public Sub SortBox(ByVal objBox As System.Windows.Forms.ComboBox)
        Dim dblList() As Double
        Dim dblData As Double
        Dim intLength As Integer
        Dim i As Integer
        Dim j As Integer

        intLength = objBox.Items.Count
        ReDim dblList(intLength)

        objBox.Enabled = False
        'Load array
        For i = 1 To intLength
            ' Each item is converted to Double here, so the box must hold numbers.
            dblList(i) = objBox.Items(i - 1)
        Next

        'Delete items from combo box
        objBox.Items.Clear()

        'Sort array
        For j = 1 To intLength - 1
            For i = 1 To intLength - 1           'sort the array
                If dblList(i) > dblList(i + 1) Then
                    dblData = dblList(i)
                    dblList(i) = dblList(i + 1)
                    dblList(i + 1) = dblData
                End If
            Next
        Next

        'Reload combobox
        For i = 1 To intLength
            objBox.Items.Add(dblList(i))
        Next

        objBox.Enabled = True

    End Sub

    ''' <summary>
    ''' For the bolt (0) or screw (1), when the standard body radio is checked, copies the nominal
    ''' size field into the body diameter field. For other body types or other fastener numbers,
    ''' nothing is written.
    ''' </summary>
    Public Sub UpdateNominalSize(ByVal lngFastener As Integer)
        Dim lngBodyField As Integer
        Dim lngNomField As Integer
        Dim blnSize As Boolean
        Dim blnBodyStd As Boolean

        Select Case lngFastener
            Case 0 : lngBodyField = FIELD_BOLT_BDIAMETER : lngNomField = FIELD_BOLT_NSIZE
            Case 1 : lngBodyField = FIELD_SCREW_BDIAMETER : lngNomField = FIELD_SCREW_NSIZE
        End Select

        Select Case lngFastener
            Case 0
                blnBodyStd = g_pDlgInstance.optBBodyStandard.Checked
                If blnBodyStd Then
                    blnSize = True
                Else
                    blnSize = False
                End If
            Case 1
                blnBodyStd = g_pDlgInstance.optSBodyStandard.Checked
                If blnBodyStd Then
                    blnSize = True
                Else
                    blnSize = False
                End If
        End Select

        If blnSize Then
            If blnBodyStd Then
                g_pDlgInstance.SetFieldValue(lngBodyField, g_pDlgInstance.GetFieldValue(lngNomField))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes to the first status bar item only when the dialog is visible; Refresh repaints it at
    ''' once.
    ''' </summary>
    Public Sub SetDisplayText(ByVal strText As String)
        If g_pDlgInstance.Visible Then
            g_pDlgInstance.StatusBar.Items(0).Text = strText
            g_pDlgInstance.StatusBar.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' True only when the metric radio is checked. With neither unit radio checked, GetCurrentUnits
    ''' returns 0 and this is False.
    ''' </summary>
    Function GetIsMetric() As Boolean
        GetIsMetric = (UNITS_METRIC = GetCurrentUnits())
    End Function

    ''' <summary>
    ''' Returns 0 when neither unit radio is checked, a value that matches neither UNITS_ENGLISH nor
    ''' UNITS_METRIC.
    ''' </summary>
    Function GetCurrentUnits() As Short

        If g_pDlgInstance.optEnglish.Checked Then
            GetCurrentUnits = UNITS_ENGLISH
        ElseIf g_pDlgInstance.optMetric.Checked Then
            GetCurrentUnits = UNITS_METRIC
        End If
    End Function

    ''' <summary>
    ''' The material is read from the box's text, so a typed name that is not in the list is
    ''' returned as typed.
    ''' </summary>
    Function GetMaterial() As String
        GetMaterial = g_pDlgInstance.cboMaterial.Text
    End Function

    ''' <summary>
    ''' Selects a material by case-insensitive name. If the name is absent, it is appended as given
    ''' and selected at the index equal to the old count; for example, with 5 items a new name goes
    ''' to index 5.
    ''' </summary>
    Public Sub SetMaterial(ByVal strMaterialName As String)
        Dim strMaterial As String
        Dim i As Integer
        Dim iStartIndex As Integer
        Dim blnFound As Boolean

        strMaterial = LCase(strMaterialName)
        blnFound = False

        iStartIndex = g_pDlgInstance.cboMaterial.Items.Count
        For i = 1 To iStartIndex
            If LCase(g_pDlgInstance.cboMaterial.Items(i - 1).ToString) = strMaterial Then
                g_pDlgInstance.cboMaterial.SelectedIndex = i - 1
                blnFound = True
                Exit For
            End If
        Next

        If Not blnFound Then
            g_pDlgInstance.cboMaterial.Items.Add(strMaterialName)
            g_pDlgInstance.cboMaterial.SelectedIndex = iStartIndex
        End If
    End Sub

    ''' <summary>
    ''' Thumb heads and wing heads disable every cross-recess option. All
    ''' other heads enable them.
    ''' </summary>
    Public Sub ClickScrewHead(ByVal lngIndex As Integer)
        If (lngIndex = Fastener.HeadTypes.Wing Or lngIndex = Fastener.HeadTypes.Thumb) Then
            DisableCrossRecesses()
        Else
            EnableCrossRecesses()
        End If
    End Sub

    ''' <summary>
    ''' Enables the cross-recess frame and its six radio buttons; DisableCrossRecesses disables the
    ''' same seven controls.
    ''' </summary>
    Public Sub EnableCrossRecesses()
        g_pDlgInstance.fraSCrossRecesses.Enabled = True
        g_pDlgInstance.optSCrossHex.Enabled = True
        g_pDlgInstance.optSCrossSlot.Enabled = True
        g_pDlgInstance.optSCrossType1.Enabled = True
        g_pDlgInstance.optSCrossType1A.Enabled = True
        g_pDlgInstance.optSCrossType2.Enabled = True
        g_pDlgInstance.optSCrossType3.Enabled = True
    End Sub

    Public Sub DisableCrossRecesses()
        g_pDlgInstance.fraSCrossRecesses.Enabled = False
        g_pDlgInstance.optSCrossHex.Enabled = False
        g_pDlgInstance.optSCrossSlot.Enabled = False
        g_pDlgInstance.optSCrossType1.Enabled = False
        g_pDlgInstance.optSCrossType1A.Enabled = False
        g_pDlgInstance.optSCrossType2.Enabled = False
        g_pDlgInstance.optSCrossType3.Enabled = False
    End Sub


    ''' <summary>
    ''' Sets which screw size fields are editable for each body type. NoBody holds both the body
    ''' diameter and the override thread length constant (FF_CONSTANT) and disables them. Reduced
    ''' and Shoulder free both and relabel the body diameter. Standard removes FF_CONSTANT from the
    ''' body diameter but disables its box and label, and holds the override thread length constant.
    ''' Each case ends with UpdateNominalSize(1).
    ''' </summary>
    Public Sub ClickScrewBodyType(ByVal lngIndex As Integer)
        Select Case lngIndex
            Case Fastener.ScrewBodyTypes.NoBody
                g_pDlgInstance.cboSBDiamBodyDiameter.Enabled = False
                g_pDlgInstance.AddFieldFlag(FIELD_SCREW_BDIAMETER, EFieldFlags.FF_CONSTANT)
                g_pDlgInstance.AddFieldFlag(FIELD_SCREW_THREAD_LENGTH, EFieldFlags.FF_CONSTANT)
                g_pDlgInstance.lblSParamBodyDiameter.Text = My.Resources.IDS_DG_OPT_NO_BODY
                g_pDlgInstance.lblSParamBodyDiameter.Enabled = False
                g_pDlgInstance.cboSBDiamBodyDiameter.Enabled = False
                g_pDlgInstance.lblSParamOverrideThreadLength.Enabled = False
                g_pDlgInstance.txtSOverrideThreadLength.Enabled = False
                UpdateNominalSize(1)
            Case Fastener.ScrewBodyTypes.Reduced
                g_pDlgInstance.cboSBDiamBodyDiameter.Enabled = True
                g_pDlgInstance.RemoveFieldFlag(FIELD_SCREW_BDIAMETER, EFieldFlags.FF_CONSTANT)
                g_pDlgInstance.RemoveFieldFlag(FIELD_SCREW_THREAD_LENGTH, EFieldFlags.FF_CONSTANT)
                g_pDlgInstance.lblSParamBodyDiameter.Text = My.Resources.IDS_DG_LBL_REDUCED_DIAMETER
                g_pDlgInstance.lblSParamBodyDiameter.Enabled = True
                g_pDlgInstance.cboSBDiamBodyDiameter.Enabled = True
                g_pDlgInstance.lblSParamOverrideThreadLength.Enabled = True
                g_pDlgInstance.txtSOverrideThreadLength.Enabled = True
                UpdateNominalSize(1)
            Case Fastener.ScrewBodyTypes.Shoulder
                g_pDlgInstance.cboSBDiamBodyDiameter.Enabled = True
                g_pDlgInstance.RemoveFieldFlag(FIELD_SCREW_BDIAMETER, EFieldFlags.FF_CONSTANT)
                g_pDlgInstance.RemoveFieldFlag(FIELD_SCREW_THREAD_LENGTH, EFieldFlags.FF_CONSTANT)
                g_pDlgInstance.lblSParamBodyDiameter.Text = My.Resources.IDS_DG_LBL_SHOULDER_DIAMETER
                g_pDlgInstance.lblSParamBodyDiameter.Enabled = True
                g_pDlgInstance.cboSBDiamBodyDiameter.Enabled = True
                g_pDlgInstance.lblSParamOverrideThreadLength.Enabled = True
                g_pDlgInstance.txtSOverrideThreadLength.Enabled = True
                UpdateNominalSize(1)
            Case Fastener.ScrewBodyTypes.Standard
                g_pDlgInstance.cboSBDiamBodyDiameter.Enabled = True
                g_pDlgInstance.RemoveFieldFlag(FIELD_SCREW_BDIAMETER, EFieldFlags.FF_CONSTANT)
                g_pDlgInstance.AddFieldFlag(FIELD_SCREW_THREAD_LENGTH, EFieldFlags.FF_CONSTANT)
                g_pDlgInstance.lblSParamBodyDiameter.Text = My.Resources.IDS_DG_LBL_BODY_DIAMETER
                g_pDlgInstance.lblSParamBodyDiameter.Enabled = False
                g_pDlgInstance.cboSBDiamBodyDiameter.Enabled = False
                g_pDlgInstance.lblSParamOverrideThreadLength.Enabled = False
                g_pDlgInstance.txtSOverrideThreadLength.Enabled = False
                UpdateNominalSize(1)
        End Select
    End Sub

    ''' <summary>
    ''' ISL enables the housing diameter and holds the shaft diameter constant with FF_CONSTANT. The
    ''' five other listed types do the reverse. A type not listed changes nothing.
    ''' </summary>
    Public Sub ClickRingType(ByVal lngIndex As Integer)
        Select Case lngIndex
            Case Fastener.RingTypes.External, Fastener.RingTypes.LugExternal, Fastener.RingTypes.Internal, Fastener.RingTypes.ERing, Fastener.RingTypes.ESL
                g_pDlgInstance.lblRSizeHousingDiameter.Enabled = False
                g_pDlgInstance.lblRSizeShaftDiameter.Enabled = True
                g_pDlgInstance.cboRSizeHousingDiameter.Enabled = False
                g_pDlgInstance.AddFieldFlag(FIELD_RING_HOUSE_DIAMETER, EFieldFlags.FF_CONSTANT)
                g_pDlgInstance.cboRSizeShaftDiameter.Enabled = True
                g_pDlgInstance.RemoveFieldFlag(FIELD_RING_SHAFT_DIAMETER, EFieldFlags.FF_CONSTANT)
            Case Fastener.RingTypes.ISL
                g_pDlgInstance.lblRSizeHousingDiameter.Enabled = True
                g_pDlgInstance.lblRSizeShaftDiameter.Enabled = False
                g_pDlgInstance.cboRSizeHousingDiameter.Enabled = True
                g_pDlgInstance.RemoveFieldFlag(FIELD_RING_HOUSE_DIAMETER, EFieldFlags.FF_CONSTANT)
                g_pDlgInstance.cboRSizeShaftDiameter.Enabled = False
                g_pDlgInstance.AddFieldFlag(FIELD_RING_SHAFT_DIAMETER, EFieldFlags.FF_CONSTANT)
        End Select
    End Sub

    ''' <summary>
    ''' Adds the box's value to the module list for the current units when it is new, then reloads
    ''' the box, which sorts it again. Duplicates are found by comparing the numbers' text forms.
    ''' The entered value is put back at the end, because reloading selects the first item; for
    ''' example, a box with 0.25 and 0.5 given 0.375 ends with 0.25, 0.375 and 0.5 and shows 0.375.
    ''' </summary>
    Public Sub AddDimensionValue(ByVal objBox As System.Windows.Forms.ComboBox, ByVal intDimension As Short)
        Dim lngCount As Integer
        Dim dblValue As Double
        Dim blnOK As Boolean
        Dim intUnits As Short
        Dim i As Integer

        dblValue = g_pDlgInstance.GetBoxValue(objBox)
        blnOK = True

        For i = 1 To objBox.Items.Count
            If CStr(CDbl(objBox.Items(i - 1))) = CStr(dblValue) Then
                blnOK = False
                Exit For
            End If
        Next

        If blnOK Then
            'Get the current system of units
            intUnits = GetCurrentUnits()

            Select Case intDimension
                Case FormDimensions.Length

                    Select Case intUnits
                        Case UNITS_ENGLISH
                            ' ReDim Preserve keeps the old elements and adds one slot at the end.
                            ' The position does not matter because the box is sorted on reload.
                            lngCount = UBound(dblLengthsEnglish)
                            'Increase the size of the array by one
                            ReDim Preserve dblLengthsEnglish(lngCount + 1)
                            dblLengthsEnglish(lngCount + 1) = dblValue
                        Case UNITS_METRIC
                            lngCount = UBound(dblLengthsMetric)
                            'Increase the size of the array by one
                            ReDim Preserve dblLengthsMetric(lngCount + 1)
                            dblLengthsMetric(lngCount + 1) = dblValue
                    End Select

                    objBox.Items.Clear()
                    LoadLengths(objBox, intUnits)

                Case FormDimensions.NominalSize
                    Select Case intUnits
                        Case UNITS_ENGLISH
                            lngCount = UBound(dblNominalSizesEnglish)
                            'Increase the size of the array by one
                            ReDim Preserve dblNominalSizesEnglish(lngCount + 1)
                            dblNominalSizesEnglish(lngCount + 1) = dblValue
                        Case UNITS_METRIC
                            lngCount = UBound(dblNominalSizesMetric)
                            'Increase the size of the array by one
                            ReDim Preserve dblNominalSizesMetric(lngCount + 1)
                            dblNominalSizesMetric(lngCount + 1) = dblValue
                    End Select

                    objBox.Items.Clear()
                    LoadNominalSizes(objBox, intUnits)

                Case FormDimensions.ThreadsPerInch
                    Select Case intUnits
                        Case UNITS_ENGLISH
                            lngCount = UBound(dblThreadsPerInch)
                            'Increase the size of the array by one
                            ReDim Preserve dblThreadsPerInch(lngCount + 1)
                            dblThreadsPerInch(lngCount + 1) = dblValue
                        Case UNITS_METRIC
                            lngCount = UBound(dblPitch)
                            'Increase the size of the array by one
                            ReDim Preserve dblPitch(lngCount + 1)
                            dblPitch(lngCount + 1) = dblValue
                    End Select

                    objBox.Items.Clear()
                    LoadThreadsPerInch(objBox, intUnits)
            End Select
        End If

        'Set the value in the combo box
        If objBox IsNot Nothing Then
            ' This step also runs for duplicates, so the box shows the entered value in both
            ' cases.
            g_pDlgInstance.SetBoxValue(objBox, dblValue)
        End If

    End Sub

    ''' <summary>
    ''' Selects the first item that equals Designation after both are trimmed and lower-cased. When
    ''' none matches, it returns False and leaves the selection alone. The Short counter overflows
    ''' if the box holds more than 32767 items.
    ''' </summary>
    Public Function FindAndSetDesignation(ByVal pDesignationBox As System.Windows.Forms.ComboBox, ByVal Designation As String) As Boolean
        Dim i As Short
        Dim bFound As Boolean

        bFound = False

        For i = 1 To pDesignationBox.Items.Count
            If Trim(LCase(pDesignationBox.Items(i - 1))) = Trim(LCase(Designation)) Then
                pDesignationBox.SelectedIndex = i - 1
                bFound = True
                Exit For
            End If
        Next

        FindAndSetDesignation = bFound

    End Function

    ''' <summary>
    ''' After a nominal size is accepted for a bolt, screw or nut, rebuilds that tab's callout list
    ''' from ThreadingStandards for the new diameter and current units. The previous callout is kept
    ''' when it is still offered; otherwise the first designation is chosen, and an empty list
    ''' leaves nothing selected. Other fields return without change.
    ''' </summary>
    Public Sub OnValidationSucceeded(ByVal FieldID As Integer, ByVal Value As Double)
        Dim pDesignationBox As System.Windows.Forms.ComboBox
        Dim oStd As ThreadingStandards
        Dim strPrevCallout As String
        Dim i As Integer

        Select Case FieldID

            Case FIELD_BOLT_NSIZE
                pDesignationBox = g_pDlgInstance.cboBCallout

            Case FIELD_SCREW_NSIZE
                pDesignationBox = g_pDlgInstance.cboSCallout

            Case FIELD_NUT_NSIZE
                pDesignationBox = g_pDlgInstance.cboNCallout

            Case Else
                pDesignationBox = Nothing
        End Select

        If Not pDesignationBox Is Nothing Then
            oStd = New ThreadingStandards
            oStd.MajorDiameter = Value
            If GetCurrentUnits = UNITS_METRIC Then
                oStd.Metric = True
            Else
                oStd.Metric = False
            End If
            oStd.SetDesignations()
            ' The old text is read before Clear, which could otherwise lose it.
            strPrevCallout = pDesignationBox.Text
            pDesignationBox.Items.Clear()
            ' Designations are numbered from 1; a count of 0 leaves the list empty.
            For i = 1 To oStd.Designations
                pDesignationBox.Items.Add(oStd.GetDesignation(i))
            Next
            If Not FindAndSetDesignation(pDesignationBox, strPrevCallout) Then
                If pDesignationBox.Items.Count > 0 Then pDesignationBox.SelectedIndex = 0
            End If

            oStd = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Checks a value, then updates the lists and the dependent fields. Bolt and screw lengths and
    ''' nominal sizes are checked against each other by ValidateLength, and any other field only has
    ''' to be positive. When the value passes, fields that own a list add it there, and bolt or
    ''' screw size and thread changes refresh a standard body diameter. On failure, nothing else
    ''' changes.
    ''' </summary>
    Public Function ValidateInput(ByVal Field As Integer, ByVal Value As Double) As Boolean
        Dim bResult As Boolean
        Dim intDimension As Short

        bResult = True

        Select Case Field

            'Bolt and screw lengths and nominal sizes
            Case FIELD_BOLT_LENGTH, FIELD_SCREW_LENGTH, FIELD_BOLT_NSIZE, FIELD_SCREW_NSIZE
                'Check the input
                bResult = ValidateLength(Field, Value)

            Case Else
                'Check the input
                bResult = ValidatePositiveNumber(Field, Value)

        End Select

        If bResult Then

            ' Nut, washer and pin sizes and the pin length join the lists here even though they
            ' were only checked for being positive.
            Select Case Field
                Case FIELD_SCREW_LENGTH, FIELD_BOLT_LENGTH, FIELD_PIN_LENGTH
                    intDimension = FormDimensions.Length
                Case FIELD_SCREW_NSIZE, FIELD_BOLT_NSIZE, FIELD_NUT_NSIZE, FIELD_WASHER_NSIZE, FIELD_PIN_NSIZE
                    intDimension = FormDimensions.NominalSize
                Case FIELD_BOLT_THREADS, FIELD_SCREW_THREADS, FIELD_NUT_THREADS
                    intDimension = FormDimensions.ThreadsPerInch
                Case Else
                    intDimension = FormDimensions.None
            End Select

            'If the entry was unique then add it to the combo box
            If Not intDimension = FormDimensions.None Then
                ' GetFieldFromUserID gives the combo box for the field ID, and AddDimensionValue
                ' reads the value from that box.
                AddDimensionValue(g_pDlgInstance.GetFieldFromUserID(Field), intDimension)
            End If

            Select Case Field

                'Bolt nominal size and threads
                Case FIELD_BOLT_NSIZE, FIELD_BOLT_THREADS
                    UpdateNominalSize(0)

                Case FIELD_SCREW_NSIZE, FIELD_SCREW_THREADS
                    UpdateNominalSize(1)

            End Select
        End If

        ValidateInput = bResult

    End Function

    ''' <summary>
    ''' Zero fails as well as negative values; the message box is shown before False is returned.
    ''' The Field argument is not used in the check.
    ''' </summary>
    Public Function ValidatePositiveNumber(ByVal Field As Integer, ByVal Value As Double) As Boolean
        Dim bResult As Boolean

        bResult = True

        If Value <= 0# Then
            MessageBox.Show(My.Resources.IDS_MB_VALIDATION_POSITIVE_NUM_1 & Environment.NewLine & My.Resources.IDS_MB_VALIDATION_POSITIVE_NUM_2, My.Resources.IDS_MB_VALIDATION_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
            bResult = False
        End If

        ValidatePositiveNumber = bResult
    End Function

    ''' <summary>
    ''' For a bolt or screw, pairs the new value with the other field's current value: a new length
    ''' is checked against the current nominal size, and a new nominal size against the current
    ''' length. The nominal size must be above 0, and the length must be at least the nominal size,
    ''' so equal values pass. For example, a nominal size of 0.25 with a length of 0.2 fails with
    ''' the length message.
    ''' </summary>
    Public Function ValidateLength(ByVal Field As Integer, ByVal Value As Double) As Boolean
        Dim bResult As Boolean
        Dim dblNominalSize As Double
        Dim dblLength As Double

        bResult = True

        Select Case Field
            Case FIELD_BOLT_LENGTH
                dblNominalSize = g_pDlgInstance.GetFieldValue(FIELD_BOLT_NSIZE)
                dblLength = Value
            Case FIELD_BOLT_NSIZE
                dblNominalSize = Value
                dblLength = g_pDlgInstance.GetFieldValue(FIELD_BOLT_LENGTH)
            Case FIELD_SCREW_LENGTH
                dblNominalSize = g_pDlgInstance.GetFieldValue(FIELD_SCREW_NSIZE)
                dblLength = Value
            Case FIELD_SCREW_NSIZE
                dblNominalSize = Value
                dblLength = g_pDlgInstance.GetFieldValue(FIELD_SCREW_LENGTH)
        End Select

        ' A nominal size that is not positive fails with its own message before the length is
        ' considered. A field not in the cases above leaves both values at 0 and takes this path.
        If dblNominalSize > 0 Then
            If dblLength < dblNominalSize Then

                MessageBox.Show(My.Resources.IDS_MB_VALIDATION_LENGTH_1 & Environment.NewLine & My.Resources.IDS_MB_VALIDATION_LENGTH_2, My.Resources.IDS_MB_VALIDATION_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
                bResult = False
            End If
        Else
            MessageBox.Show(My.Resources.IDS_MB_VALIDATION_NOMINAL_SIZE, My.Resources.IDS_MB_VALIDATION_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
            bResult = False

        End If

        ValidateLength = bResult
    End Function


    ''' <summary>
    ''' When blnEditValid is False, activating the form ends it at once with Cancel.
    ''' </summary>
    Public Sub OnFormActivate()
        If Not blnEditValid Then
            g_pDlgInstance.DialogResult = DialogResult.Cancel
        End If
    End Sub

    ''' <summary>
    ''' The point is relative to the control: 5 pixels past its right edge, level with its top. A
    ''' button 24 wide gives (29, 0).
    ''' </summary>
    Private Function GetPopupPosition(ByVal ctrl As System.Windows.Forms.Control) As System.Drawing.Point
        Dim intX As Integer
        Dim intY As Integer

        intX = ctrl.Width + 5
        intY = 0
        GetPopupPosition = New System.Drawing.Point(intX, intY)
    End Function
End Module
