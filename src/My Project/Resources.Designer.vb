Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>The add-in's strings, looked up by name in Resources.resx.</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then resourceMan = New Global.System.Resources.ResourceManager("ZenraRa.Resources", GetType(Resources).Assembly)
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property IDS_COSMETIC_THREADS() As String
            Get
                Return ResourceManager.GetString("IDS_COSMETIC_THREADS", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_CS_TRANSFER_CALLOUT() As String
            Get
                Return ResourceManager.GetString("IDS_CS_TRANSFER_CALLOUT", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_CS_TRANSFER_THREAD() As String
            Get
                Return ResourceManager.GetString("IDS_CS_TRANSFER_THREAD", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_BOLT_OPT_COUNTERSUNK() As String
            Get
                Return ResourceManager.GetString("IDS_DG_BOLT_OPT_COUNTERSUNK", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_BOLT_OPT_HEX() As String
            Get
                Return ResourceManager.GetString("IDS_DG_BOLT_OPT_HEX", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_BOLT_OPT_HEX_STRUCTURE() As String
            Get
                Return ResourceManager.GetString("IDS_DG_BOLT_OPT_HEX_STRUCTURE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_BOLT_OPT_ROUND() As String
            Get
                Return ResourceManager.GetString("IDS_DG_BOLT_OPT_ROUND", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_BOLT_OPT_ROUND_HEAD_FIN_NECK() As String
            Get
                Return ResourceManager.GetString("IDS_DG_BOLT_OPT_ROUND_HEAD_FIN_NECK", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_BOLT_OPT_ROUND_HEAD_SQUARE_NECK() As String
            Get
                Return ResourceManager.GetString("IDS_DG_BOLT_OPT_ROUND_HEAD_SQUARE_NECK", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_BOLT_OPT_SQUARE() As String
            Get
                Return ResourceManager.GetString("IDS_DG_BOLT_OPT_SQUARE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_BOLT_OPT_T_HEAD() As String
            Get
                Return ResourceManager.GetString("IDS_DG_BOLT_OPT_T_HEAD", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_BTN_CANCEL() As String
            Get
                Return ResourceManager.GetString("IDS_DG_BTN_CANCEL", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_BTN_OK() As String
            Get
                Return ResourceManager.GetString("IDS_DG_BTN_OK", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_CBO_MATERIAL_ALUMINUM() As String
            Get
                Return ResourceManager.GetString("IDS_DG_CBO_MATERIAL_ALUMINUM", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_CBO_MATERIAL_BRASS() As String
            Get
                Return ResourceManager.GetString("IDS_DG_CBO_MATERIAL_BRASS", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_CBO_MATERIAL_BRONZE() As String
            Get
                Return ResourceManager.GetString("IDS_DG_CBO_MATERIAL_BRONZE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_CBO_MATERIAL_COPPER() As String
            Get
                Return ResourceManager.GetString("IDS_DG_CBO_MATERIAL_COPPER", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_CBO_MATERIAL_NYLON() As String
            Get
                Return ResourceManager.GetString("IDS_DG_CBO_MATERIAL_NYLON", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_CBO_MATERIAL_STAINLESS_STEEL() As String
            Get
                Return ResourceManager.GetString("IDS_DG_CBO_MATERIAL_STAINLESS_STEEL", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_CBO_POINT_TYPES_CHAMFERED() As String
            Get
                Return ResourceManager.GetString("IDS_DG_CBO_POINT_TYPES_CHAMFERED", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_CBO_POINT_TYPES_CONE() As String
            Get
                Return ResourceManager.GetString("IDS_DG_CBO_POINT_TYPES_CONE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_CBO_POINT_TYPES_FLAT() As String
            Get
                Return ResourceManager.GetString("IDS_DG_CBO_POINT_TYPES_FLAT", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_CBO_POINT_TYPES_ROUND() As String
            Get
                Return ResourceManager.GetString("IDS_DG_CBO_POINT_TYPES_ROUND", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_CBO_POINT_TYPES_SELF_TAPPING() As String
            Get
                Return ResourceManager.GetString("IDS_DG_CBO_POINT_TYPES_SELF_TAPPING", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_CHK_ADD_NUT() As String
            Get
                Return ResourceManager.GetString("IDS_DG_CHK_ADD_NUT", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_CHK_ADD_WASHER() As String
            Get
                Return ResourceManager.GetString("IDS_DG_CHK_ADD_WASHER", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_FRAME_BODY_TYPES() As String
            Get
                Return ResourceManager.GetString("IDS_DG_FRAME_BODY_TYPES", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_FRAME_CROSS_RECESSES() As String
            Get
                Return ResourceManager.GetString("IDS_DG_FRAME_CROSS_RECESSES", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_FRAME_HEAD_TYPES() As String
            Get
                Return ResourceManager.GetString("IDS_DG_FRAME_HEAD_TYPES", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_FRAME_PARAMETERS() As String
            Get
                Return ResourceManager.GetString("IDS_DG_FRAME_PARAMETERS", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_FRAME_SIZE() As String
            Get
                Return ResourceManager.GetString("IDS_DG_FRAME_SIZE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_FRAME_TYPES() As String
            Get
                Return ResourceManager.GetString("IDS_DG_FRAME_TYPES", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_LBL_BODY_DIAMETER() As String
            Get
                Return ResourceManager.GetString("IDS_DG_LBL_BODY_DIAMETER", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_LBL_HOUSING_DIAMETER() As String
            Get
                Return ResourceManager.GetString("IDS_DG_LBL_HOUSING_DIAMETER", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_LBL_LENGTH() As String
            Get
                Return ResourceManager.GetString("IDS_DG_LBL_LENGTH", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_LBL_MATERIAL() As String
            Get
                Return ResourceManager.GetString("IDS_DG_LBL_MATERIAL", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_LBL_NOMINAL_SIZE() As String
            Get
                Return ResourceManager.GetString("IDS_DG_LBL_NOMINAL_SIZE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_LBL_PITCH() As String
            Get
                Return ResourceManager.GetString("IDS_DG_LBL_PITCH", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_LBL_POINT_TYPES() As String
            Get
                Return ResourceManager.GetString("IDS_DG_LBL_POINT_TYPES", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_LBL_REDUCED_DIAMETER() As String
            Get
                Return ResourceManager.GetString("IDS_DG_LBL_REDUCED_DIAMETER", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_LBL_SHAFT_DIAMETER() As String
            Get
                Return ResourceManager.GetString("IDS_DG_LBL_SHAFT_DIAMETER", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_LBL_SHOULDER_DIAMETER() As String
            Get
                Return ResourceManager.GetString("IDS_DG_LBL_SHOULDER_DIAMETER", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_LBL_THREADS_PER_INCH() As String
            Get
                Return ResourceManager.GetString("IDS_DG_LBL_THREADS_PER_INCH", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_MENU_NO_0() As String
            Get
                Return ResourceManager.GetString("IDS_DG_MENU_NO_0", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_MENU_NO_1() As String
            Get
                Return ResourceManager.GetString("IDS_DG_MENU_NO_1", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_MENU_NO_10() As String
            Get
                Return ResourceManager.GetString("IDS_DG_MENU_NO_10", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_MENU_NO_12() As String
            Get
                Return ResourceManager.GetString("IDS_DG_MENU_NO_12", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_MENU_NO_2() As String
            Get
                Return ResourceManager.GetString("IDS_DG_MENU_NO_2", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_MENU_NO_3() As String
            Get
                Return ResourceManager.GetString("IDS_DG_MENU_NO_3", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_MENU_NO_4() As String
            Get
                Return ResourceManager.GetString("IDS_DG_MENU_NO_4", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_MENU_NO_5() As String
            Get
                Return ResourceManager.GetString("IDS_DG_MENU_NO_5", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_MENU_NO_6() As String
            Get
                Return ResourceManager.GetString("IDS_DG_MENU_NO_6", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_MENU_NO_8() As String
            Get
                Return ResourceManager.GetString("IDS_DG_MENU_NO_8", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_NUTS_OPT_DOME() As String
            Get
                Return ResourceManager.GetString("IDS_DG_NUTS_OPT_DOME", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_NUTS_OPT_INSERT_LOCKING() As String
            Get
                Return ResourceManager.GetString("IDS_DG_NUTS_OPT_INSERT_LOCKING", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_NUTS_OPT_SELF_LOCKING() As String
            Get
                Return ResourceManager.GetString("IDS_DG_NUTS_OPT_SELF_LOCKING", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_NUTS_OPT_SLOTTED_CASTLE() As String
            Get
                Return ResourceManager.GetString("IDS_DG_NUTS_OPT_SLOTTED_CASTLE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_NUTS_OPT_SQUARE() As String
            Get
                Return ResourceManager.GetString("IDS_DG_NUTS_OPT_SQUARE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_NUTS_OPT_STANDARD() As String
            Get
                Return ResourceManager.GetString("IDS_DG_NUTS_OPT_STANDARD", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_NUTS_OPT_WASHER_FACE() As String
            Get
                Return ResourceManager.GetString("IDS_DG_NUTS_OPT_WASHER_FACE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_NUTS_OPT_WING() As String
            Get
                Return ResourceManager.GetString("IDS_DG_NUTS_OPT_WING", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_OPT_ENGLISH() As String
            Get
                Return ResourceManager.GetString("IDS_DG_OPT_ENGLISH", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_OPT_HEAVY() As String
            Get
                Return ResourceManager.GetString("IDS_DG_OPT_HEAVY", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_OPT_JAM() As String
            Get
                Return ResourceManager.GetString("IDS_DG_OPT_JAM", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_OPT_METRIC() As String
            Get
                Return ResourceManager.GetString("IDS_DG_OPT_METRIC", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_OPT_NARROW() As String
            Get
                Return ResourceManager.GetString("IDS_DG_OPT_NARROW", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_OPT_NO_BODY() As String
            Get
                Return ResourceManager.GetString("IDS_DG_OPT_NO_BODY", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_OPT_REDUCED() As String
            Get
                Return ResourceManager.GetString("IDS_DG_OPT_REDUCED", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_OPT_REGULAR() As String
            Get
                Return ResourceManager.GetString("IDS_DG_OPT_REGULAR", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_OPT_SHOULDER() As String
            Get
                Return ResourceManager.GetString("IDS_DG_OPT_SHOULDER", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_OPT_STANDARD() As String
            Get
                Return ResourceManager.GetString("IDS_DG_OPT_STANDARD", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_OPT_WIDE() As String
            Get
                Return ResourceManager.GetString("IDS_DG_OPT_WIDE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_PINS_OPT_COTTER() As String
            Get
                Return ResourceManager.GetString("IDS_DG_PINS_OPT_COTTER", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_PINS_OPT_GROOVED() As String
            Get
                Return ResourceManager.GetString("IDS_DG_PINS_OPT_GROOVED", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_PINS_OPT_PARALLEL() As String
            Get
                Return ResourceManager.GetString("IDS_DG_PINS_OPT_PARALLEL", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_PINS_OPT_SPRING_TENSION() As String
            Get
                Return ResourceManager.GetString("IDS_DG_PINS_OPT_SPRING_TENSION", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_PINS_OPT_TAPER() As String
            Get
                Return ResourceManager.GetString("IDS_DG_PINS_OPT_TAPER", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_RINGS_OPT_ERING() As String
            Get
                Return ResourceManager.GetString("IDS_DG_RINGS_OPT_ERING", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_RINGS_OPT_EXTERNAL() As String
            Get
                Return ResourceManager.GetString("IDS_DG_RINGS_OPT_EXTERNAL", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_RINGS_OPT_EXTERNAL_SELF_LOCKING() As String
            Get
                Return ResourceManager.GetString("IDS_DG_RINGS_OPT_EXTERNAL_SELF_LOCKING", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_RINGS_OPT_INTERNAL() As String
            Get
                Return ResourceManager.GetString("IDS_DG_RINGS_OPT_INTERNAL", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_RINGS_OPT_INTERNAL_SELF_LOCKING() As String
            Get
                Return ResourceManager.GetString("IDS_DG_RINGS_OPT_INTERNAL_SELF_LOCKING", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_RINGS_OPT_LUG_EXTERNAL() As String
            Get
                Return ResourceManager.GetString("IDS_DG_RINGS_OPT_LUG_EXTERNAL", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_SCREW_OPT_CHEESE() As String
            Get
                Return ResourceManager.GetString("IDS_DG_SCREW_OPT_CHEESE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_SCREW_OPT_COUNTERSUNK() As String
            Get
                Return ResourceManager.GetString("IDS_DG_SCREW_OPT_COUNTERSUNK", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_SCREW_OPT_COUNTERSUNK_OVAL() As String
            Get
                Return ResourceManager.GetString("IDS_DG_SCREW_OPT_COUNTERSUNK_OVAL", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_SCREW_OPT_CR_HEX() As String
            Get
                Return ResourceManager.GetString("IDS_DG_SCREW_OPT_CR_HEX", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_SCREW_OPT_CR_SLOT() As String
            Get
                Return ResourceManager.GetString("IDS_DG_SCREW_OPT_CR_SLOT", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_SCREW_OPT_CR_TYPE_1() As String
            Get
                Return ResourceManager.GetString("IDS_DG_SCREW_OPT_CR_TYPE_1", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_SCREW_OPT_CR_TYPE_1A() As String
            Get
                Return ResourceManager.GetString("IDS_DG_SCREW_OPT_CR_TYPE_1A", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_SCREW_OPT_CR_TYPE_II() As String
            Get
                Return ResourceManager.GetString("IDS_DG_SCREW_OPT_CR_TYPE_II", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_SCREW_OPT_CR_TYPE_III() As String
            Get
                Return ResourceManager.GetString("IDS_DG_SCREW_OPT_CR_TYPE_III", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_SCREW_OPT_FILLISTER() As String
            Get
                Return ResourceManager.GetString("IDS_DG_SCREW_OPT_FILLISTER", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_SCREW_OPT_HEX() As String
            Get
                Return ResourceManager.GetString("IDS_DG_SCREW_OPT_HEX", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_SCREW_OPT_HEX_FLANGE() As String
            Get
                Return ResourceManager.GetString("IDS_DG_SCREW_OPT_HEX_FLANGE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_SCREW_OPT_HEX_WASHER() As String
            Get
                Return ResourceManager.GetString("IDS_DG_SCREW_OPT_HEX_WASHER", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_SCREW_OPT_NO_HEAD() As String
            Get
                Return ResourceManager.GetString("IDS_DG_SCREW_OPT_NO_HEAD", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_SCREW_OPT_PAN() As String
            Get
                Return ResourceManager.GetString("IDS_DG_SCREW_OPT_PAN", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_SCREW_OPT_ROUND() As String
            Get
                Return ResourceManager.GetString("IDS_DG_SCREW_OPT_ROUND", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_SCREW_OPT_SOCKET() As String
            Get
                Return ResourceManager.GetString("IDS_DG_SCREW_OPT_SOCKET", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_SCREW_OPT_THUMB() As String
            Get
                Return ResourceManager.GetString("IDS_DG_SCREW_OPT_THUMB", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_SCREW_OPT_WING() As String
            Get
                Return ResourceManager.GetString("IDS_DG_SCREW_OPT_WING", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_WASHERS_OPT_CHAMFERED() As String
            Get
                Return ResourceManager.GetString("IDS_DG_WASHERS_OPT_CHAMFERED", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_WASHERS_OPT_CRINKLE() As String
            Get
                Return ResourceManager.GetString("IDS_DG_WASHERS_OPT_CRINKLE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_WASHERS_OPT_DOUBLE_COIL() As String
            Get
                Return ResourceManager.GetString("IDS_DG_WASHERS_OPT_DOUBLE_COIL", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_WASHERS_OPT_EXTERNAL_TEETH() As String
            Get
                Return ResourceManager.GetString("IDS_DG_WASHERS_OPT_EXTERNAL_TEETH", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_WASHERS_OPT_INTERNAL_TEETH() As String
            Get
                Return ResourceManager.GetString("IDS_DG_WASHERS_OPT_INTERNAL_TEETH", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_WASHERS_OPT_PLAIN() As String
            Get
                Return ResourceManager.GetString("IDS_DG_WASHERS_OPT_PLAIN", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_WASHERS_OPT_ROUND_TAPER() As String
            Get
                Return ResourceManager.GetString("IDS_DG_WASHERS_OPT_ROUND_TAPER", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_WASHERS_OPT_SINGLE_COIL() As String
            Get
                Return ResourceManager.GetString("IDS_DG_WASHERS_OPT_SINGLE_COIL", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_DG_WASHERS_OPT_SQUARE() As String
            Get
                Return ResourceManager.GetString("IDS_DG_WASHERS_OPT_SQUARE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_MB_UNIMPLEMENTED_FUNCTIONALITY() As String
            Get
                Return ResourceManager.GetString("IDS_MB_UNIMPLEMENTED_FUNCTIONALITY", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_MB_UNIMPLEMENTED_TITLE() As String
            Get
                Return ResourceManager.GetString("IDS_MB_UNIMPLEMENTED_TITLE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_MB_VALIDATION_CIRC_DEPENDENCY() As String
            Get
                Return ResourceManager.GetString("IDS_MB_VALIDATION_CIRC_DEPENDENCY", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_MB_VALIDATION_DEPENDENT_FIELD() As String
            Get
                Return ResourceManager.GetString("IDS_MB_VALIDATION_DEPENDENT_FIELD", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_MB_VALIDATION_DISABLED_FIELD() As String
            Get
                Return ResourceManager.GetString("IDS_MB_VALIDATION_DISABLED_FIELD", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_MB_VALIDATION_LENGTH_1() As String
            Get
                Return ResourceManager.GetString("IDS_MB_VALIDATION_LENGTH_1", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_MB_VALIDATION_LENGTH_2() As String
            Get
                Return ResourceManager.GetString("IDS_MB_VALIDATION_LENGTH_2", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_MB_VALIDATION_NOMINAL_SIZE() As String
            Get
                Return ResourceManager.GetString("IDS_MB_VALIDATION_NOMINAL_SIZE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_MB_VALIDATION_POSITIVE_NUM_1() As String
            Get
                Return ResourceManager.GetString("IDS_MB_VALIDATION_POSITIVE_NUM_1", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_MB_VALIDATION_POSITIVE_NUM_2() As String
            Get
                Return ResourceManager.GetString("IDS_MB_VALIDATION_POSITIVE_NUM_2", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_MB_VALIDATION_THREAD_LENGTH_SIZE() As String
            Get
                Return ResourceManager.GetString("IDS_MB_VALIDATION_THREAD_LENGTH_SIZE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_MB_VALIDATION_TITLE() As String
            Get
                Return ResourceManager.GetString("IDS_MB_VALIDATION_TITLE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_MB_VALIDATION_UNABLE_TO_EVALUATE() As String
            Get
                Return ResourceManager.GetString("IDS_MB_VALIDATION_UNABLE_TO_EVALUATE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_MB_WARNING_1() As String
            Get
                Return ResourceManager.GetString("IDS_MB_WARNING_1", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_MB_WARNING_2() As String
            Get
                Return ResourceManager.GetString("IDS_MB_WARNING_2", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_MB_WARNING_3() As String
            Get
                Return ResourceManager.GetString("IDS_MB_WARNING_3", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_MB_WARNING_TITLE() As String
            Get
                Return ResourceManager.GetString("IDS_MB_WARNING_TITLE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_MORE() As String
            Get
                Return ResourceManager.GetString("IDS_MORE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_NONE() As String
            Get
                Return ResourceManager.GetString("IDS_NONE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SB_BOLT_ADD_NUT() As String
            Get
                Return ResourceManager.GetString("IDS_SB_BOLT_ADD_NUT", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SB_BOLT_ADD_WASHER() As String
            Get
                Return ResourceManager.GetString("IDS_SB_BOLT_ADD_WASHER", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SB_BOLT_BODY_DIAMETER() As String
            Get
                Return ResourceManager.GetString("IDS_SB_BOLT_BODY_DIAMETER", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SB_BOLT_LENGTH() As String
            Get
                Return ResourceManager.GetString("IDS_SB_BOLT_LENGTH", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SB_BOLT_NOMINAL_SIZE() As String
            Get
                Return ResourceManager.GetString("IDS_SB_BOLT_NOMINAL_SIZE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SB_BOLT_PITCH() As String
            Get
                Return ResourceManager.GetString("IDS_SB_BOLT_PITCH", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SB_BOLT_THREADS_PER_INCH() As String
            Get
                Return ResourceManager.GetString("IDS_SB_BOLT_THREADS_PER_INCH", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SB_CREATING_BOLT_BODY() As String
            Get
                Return ResourceManager.GetString("IDS_SB_CREATING_BOLT_BODY", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SB_CREATING_BOLT_HEAD() As String
            Get
                Return ResourceManager.GetString("IDS_SB_CREATING_BOLT_HEAD", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SB_CREATING_CROSS_RECESS() As String
            Get
                Return ResourceManager.GetString("IDS_SB_CREATING_CROSS_RECESS", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SB_CREATING_NUT() As String
            Get
                Return ResourceManager.GetString("IDS_SB_CREATING_NUT", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SB_CREATING_PIN() As String
            Get
                Return ResourceManager.GetString("IDS_SB_CREATING_PIN", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SB_CREATING_RING() As String
            Get
                Return ResourceManager.GetString("IDS_SB_CREATING_RING", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SB_CREATING_SCREW_BODY() As String
            Get
                Return ResourceManager.GetString("IDS_SB_CREATING_SCREW_BODY", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SB_CREATING_SCREW_HEAD() As String
            Get
                Return ResourceManager.GetString("IDS_SB_CREATING_SCREW_HEAD", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SB_CREATING_WASHER() As String
            Get
                Return ResourceManager.GetString("IDS_SB_CREATING_WASHER", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SB_GENERATING_PARENT_INFO() As String
            Get
                Return ResourceManager.GetString("IDS_SB_GENERATING_PARENT_INFO", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SB_NUT_NOMINAL_SIZE() As String
            Get
                Return ResourceManager.GetString("IDS_SB_NUT_NOMINAL_SIZE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SB_NUT_PITCH() As String
            Get
                Return ResourceManager.GetString("IDS_SB_NUT_PITCH", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SB_NUT_THREADS_PER_INCH() As String
            Get
                Return ResourceManager.GetString("IDS_SB_NUT_THREADS_PER_INCH", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SB_PIN_LENGTH() As String
            Get
                Return ResourceManager.GetString("IDS_SB_PIN_LENGTH", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SB_PIN_NOMINAL_SIZE() As String
            Get
                Return ResourceManager.GetString("IDS_SB_PIN_NOMINAL_SIZE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SB_RING_HOUSING_DIAMETER() As String
            Get
                Return ResourceManager.GetString("IDS_SB_RING_HOUSING_DIAMETER", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SB_RING_SHAFT_DIAMETER() As String
            Get
                Return ResourceManager.GetString("IDS_SB_RING_SHAFT_DIAMETER", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SB_SCREW_BODY_DIAMETER() As String
            Get
                Return ResourceManager.GetString("IDS_SB_SCREW_BODY_DIAMETER", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SB_SCREW_LENGTH() As String
            Get
                Return ResourceManager.GetString("IDS_SB_SCREW_LENGTH", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SB_SCREW_NOMINAL_SIZE() As String
            Get
                Return ResourceManager.GetString("IDS_SB_SCREW_NOMINAL_SIZE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SB_SCREW_OVERRIDE_THREAD_LENGTH() As String
            Get
                Return ResourceManager.GetString("IDS_SB_SCREW_OVERRIDE_THREAD_LENGTH", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SB_SCREW_PITCH() As String
            Get
                Return ResourceManager.GetString("IDS_SB_SCREW_PITCH", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SB_SCREW_POINT_TYPES() As String
            Get
                Return ResourceManager.GetString("IDS_SB_SCREW_POINT_TYPES", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SB_SCREW_THREADS_PER_INCH() As String
            Get
                Return ResourceManager.GetString("IDS_SB_SCREW_THREADS_PER_INCH", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SB_WASHER_NOMINAL_SIZE() As String
            Get
                Return ResourceManager.GetString("IDS_SB_WASHER_NOMINAL_SIZE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_BOLT() As String
            Get
                Return ResourceManager.GetString("IDS_SN_BOLT", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_BOLT_ASSEMBLY() As String
            Get
                Return ResourceManager.GetString("IDS_SN_BOLT_ASSEMBLY", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_BOLT_BODY() As String
            Get
                Return ResourceManager.GetString("IDS_SN_BOLT_BODY", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_BOLT_COUNTERSUNK() As String
            Get
                Return ResourceManager.GetString("IDS_SN_BOLT_COUNTERSUNK", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_BOLT_HEX() As String
            Get
                Return ResourceManager.GetString("IDS_SN_BOLT_HEX", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_BOLT_HEX_STRUCT() As String
            Get
                Return ResourceManager.GetString("IDS_SN_BOLT_HEX_STRUCT", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_BOLT_ROUND() As String
            Get
                Return ResourceManager.GetString("IDS_SN_BOLT_ROUND", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_BOLT_ROUND_FIN() As String
            Get
                Return ResourceManager.GetString("IDS_SN_BOLT_ROUND_FIN", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_BOLT_ROUND_SQUARE() As String
            Get
                Return ResourceManager.GetString("IDS_SN_BOLT_ROUND_SQUARE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_BOLT_SQUARE() As String
            Get
                Return ResourceManager.GetString("IDS_SN_BOLT_SQUARE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_BOLT_THEAD() As String
            Get
                Return ResourceManager.GetString("IDS_SN_BOLT_THEAD", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_NUT() As String
            Get
                Return ResourceManager.GetString("IDS_SN_NUT", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_NUT_DOME() As String
            Get
                Return ResourceManager.GetString("IDS_SN_NUT_DOME", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_NUT_INSERT_LOCKING() As String
            Get
                Return ResourceManager.GetString("IDS_SN_NUT_INSERT_LOCKING", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_NUT_SELF_LOCKING() As String
            Get
                Return ResourceManager.GetString("IDS_SN_NUT_SELF_LOCKING", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_NUT_SLOTTED_CASTLE() As String
            Get
                Return ResourceManager.GetString("IDS_SN_NUT_SLOTTED_CASTLE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_NUT_SQUARE() As String
            Get
                Return ResourceManager.GetString("IDS_SN_NUT_SQUARE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_NUT_STANDARD() As String
            Get
                Return ResourceManager.GetString("IDS_SN_NUT_STANDARD", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_NUT_WASHER_FACE() As String
            Get
                Return ResourceManager.GetString("IDS_SN_NUT_WASHER_FACE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_NUT_WING() As String
            Get
                Return ResourceManager.GetString("IDS_SN_NUT_WING", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_PIN() As String
            Get
                Return ResourceManager.GetString("IDS_SN_PIN", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_PIN_COTTER() As String
            Get
                Return ResourceManager.GetString("IDS_SN_PIN_COTTER", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_PIN_GROOVED() As String
            Get
                Return ResourceManager.GetString("IDS_SN_PIN_GROOVED", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_PIN_PARALLEL() As String
            Get
                Return ResourceManager.GetString("IDS_SN_PIN_PARALLEL", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_PIN_SPRING() As String
            Get
                Return ResourceManager.GetString("IDS_SN_PIN_SPRING", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_PIN_TAPER() As String
            Get
                Return ResourceManager.GetString("IDS_SN_PIN_TAPER", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_RING() As String
            Get
                Return ResourceManager.GetString("IDS_SN_RING", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_RING_ERING() As String
            Get
                Return ResourceManager.GetString("IDS_SN_RING_ERING", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_RING_ESL() As String
            Get
                Return ResourceManager.GetString("IDS_SN_RING_ESL", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_RING_EXTERNAL() As String
            Get
                Return ResourceManager.GetString("IDS_SN_RING_EXTERNAL", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_RING_INTERNAL() As String
            Get
                Return ResourceManager.GetString("IDS_SN_RING_INTERNAL", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_RING_ISL() As String
            Get
                Return ResourceManager.GetString("IDS_SN_RING_ISL", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_RING_LUG_EXTERNAL() As String
            Get
                Return ResourceManager.GetString("IDS_SN_RING_LUG_EXTERNAL", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_SCREW() As String
            Get
                Return ResourceManager.GetString("IDS_SN_SCREW", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_SCREW_BODY() As String
            Get
                Return ResourceManager.GetString("IDS_SN_SCREW_BODY", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_SCREW_CHEESE() As String
            Get
                Return ResourceManager.GetString("IDS_SN_SCREW_CHEESE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_SCREW_COUNTERSUNK() As String
            Get
                Return ResourceManager.GetString("IDS_SN_SCREW_COUNTERSUNK", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_SCREW_FILLISTER() As String
            Get
                Return ResourceManager.GetString("IDS_SN_SCREW_FILLISTER", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_SCREW_HEX() As String
            Get
                Return ResourceManager.GetString("IDS_SN_SCREW_HEX", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_SCREW_HEX_FLANGE() As String
            Get
                Return ResourceManager.GetString("IDS_SN_SCREW_HEX_FLANGE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_SCREW_HEX_WASHER() As String
            Get
                Return ResourceManager.GetString("IDS_SN_SCREW_HEX_WASHER", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_SCREW_NO_HEAD() As String
            Get
                Return ResourceManager.GetString("IDS_SN_SCREW_NO_HEAD", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_SCREW_OVAL() As String
            Get
                Return ResourceManager.GetString("IDS_SN_SCREW_OVAL", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_SCREW_PAN() As String
            Get
                Return ResourceManager.GetString("IDS_SN_SCREW_PAN", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_SCREW_ROUND() As String
            Get
                Return ResourceManager.GetString("IDS_SN_SCREW_ROUND", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_SCREW_SOCKET() As String
            Get
                Return ResourceManager.GetString("IDS_SN_SCREW_SOCKET", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_SCREW_THUMB() As String
            Get
                Return ResourceManager.GetString("IDS_SN_SCREW_THUMB", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_SCREW_WING() As String
            Get
                Return ResourceManager.GetString("IDS_SN_SCREW_WING", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_WASHER() As String
            Get
                Return ResourceManager.GetString("IDS_SN_WASHER", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_WASHER_CHAMFERED() As String
            Get
                Return ResourceManager.GetString("IDS_SN_WASHER_CHAMFERED", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_WASHER_CRINKLE2() As String
            Get
                Return ResourceManager.GetString("IDS_SN_WASHER_CRINKLE2", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_WASHER_DOUBLE_COIL() As String
            Get
                Return ResourceManager.GetString("IDS_SN_WASHER_DOUBLE_COIL", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_WASHER_EXTERNAL_TEETH() As String
            Get
                Return ResourceManager.GetString("IDS_SN_WASHER_EXTERNAL_TEETH", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_WASHER_INTERANL_TEETH() As String
            Get
                Return ResourceManager.GetString("IDS_SN_WASHER_INTERANL_TEETH", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_WASHER_PLAIN() As String
            Get
                Return ResourceManager.GetString("IDS_SN_WASHER_PLAIN", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_WASHER_ROUND_TAPER() As String
            Get
                Return ResourceManager.GetString("IDS_SN_WASHER_ROUND_TAPER", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_WASHER_SINGLE_COIL() As String
            Get
                Return ResourceManager.GetString("IDS_SN_WASHER_SINGLE_COIL", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_SN_WASHER_SQUARE() As String
            Get
                Return ResourceManager.GetString("IDS_SN_WASHER_SQUARE", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_THREAD_CALLOUT() As String
            Get
                Return ResourceManager.GetString("IDS_THREAD_CALLOUT", Culture)
            End Get
        End Property

        Friend ReadOnly Property IDS_THREAD_DESIGNATIONS() As String
            Get
                Return ResourceManager.GetString("IDS_THREAD_DESIGNATIONS", Culture)
            End Get
        End Property

    End Module
End Namespace
