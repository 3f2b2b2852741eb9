''' <summary>
''' Shared index numbers for controller data. As a Module, its members can be used without
''' qualification anywhere in the namespace, and Friend keeps them inside this assembly.
''' </summary>
Module modGlobalDeclare
    'NC Power ON--------------------------------------------------------------------------------------------------------
    Friend NC_RUN As Short = 0              'T5DRIVER WPS STATUS
    ''' <summary>
    ''' The block numbers are not contiguous. For example, 14 is followed by 16, so a block cannot
    ''' be found by counting up from another one.
    ''' </summary>
    Friend NC_PLC As Short = 2              'PLC 
    Friend NC_RUN_1 As Short = 5              'T5DRIVER WPS STATUS SHARED BY OP01
    Friend NC_COM As Short = 14              'APPLICATION COMMON BLOCK
    Friend NC_LOADER_PANEL As Short = 16              'APPLICATION LOADER PANEL BLOCK
    Friend NC_LOADER_1 As Short = 17              'APPLICATION LOADER BLOCK SHARED BY OP01
    Friend NC_PANEL As Short = 19              'APPLICATION PANEL BLOCK
    Friend NC_PANEL_1 As Short = 20              'APPLICATION PANEL BLOCK SHARED BY OP01
    Friend NC_AL As Short = 22              'APPLICATION LEFT BLOCK
    Friend NC_AR As Short = 23              'APPLICATIONR BLOCK
    Friend NC_MACMAN As Short = 33          'MACMAN LOG BLOCK
    ''' <summary>
    ''' 65536 is one more than the largest unsigned 16-bit value, 65535, so it needs Integer rather
    ''' than Short. For example, a signed 16-bit reading of -1 plus 65536 gives 65535.
    ''' </summary>
    Friend Const WORD_VALUE As Integer = 65536 '2^16
    ''' <summary>
    ''' 2^32 is larger than Integer.MaxValue (2147483647), so this constant has to be Long. For
    ''' example, a signed 32-bit reading of -1 plus 4294967296 gives 4294967295.
    ''' </summary>
    Friend Const LONG_WORD_VALUE As Long = 4294967296 '2^32

    Friend Const NC_RESET_MAJOR_INDEX As Short = 1015
    Friend Const CURRENT_ALARM_MESSAGE_MAJOR_INDEX As Short = 5009

    Friend Const CURRENT_NC_STATUS_MAJOR_INDEX As Short = 19
    Friend Const NC_STATUS_OPERATION_MODE_MAJOR_INDEX As Integer = 1004
    ''' <summary>
    ''' Same number as PROGRAM_RUNNING_STATE_MAJOR_INDEX. The two are separate constants, so
    ''' changing one does not change the other.
    ''' </summary>
    Friend Const NC_STATUS_EXECUTION_MODE_MAJOR_INDEX As Integer = 1901
    Friend Const NC_PANEL_SINGLE_BLOCK_STATE_MAJOR_INDEX As Integer = 1099
    Friend Const NC_PANEL_MACHINE_LOCK_STATE_MAJOR_INDEX As Integer = 1100
    Friend Const NC_PANEL_DRY_RUN_STATE_MAJOR_INDEX As Integer = 1101
    Friend Const NC_SPEC_CODE_MAJOR_INDEX As Integer = 2
    Friend Const NC_B_SPEC_CODE_MAJOR_INDEX As Integer = 1906

    Friend Const MACHINE_CUTTING_TIME As Integer = 5025
    ''' <summary>
    ''' Each hour meter has a count index and a set index, and the set index is always the count
    ''' index plus 1. For example, power-on time is 3158 and 3159, and dressing time is 13026 and
    ''' 13027.
    ''' </summary>
    Friend Const MACHINE_HOUR_METER_POWER_ON_TIME_COUNT_MAJOR_INDEX As Integer = 3158 'Time Counting
    Friend Const MACHINE_HOUR_METER_POWER_ON_TIME_SET_MAJOR_INDEX As Integer = 3159 'Time Setting
    Friend Const MACHINE_HOUR_METER_NC_RUNNING_TIME_COUNT_MAJOR_INDEX As Integer = 3160 'Time Counting
    Friend Const MACHINE_HOUR_METER_NC_RUNNING_TIME_SET_MAJOR_INDEX As Integer = 3161 'Time Setting
    Friend Const MACHINE_HOUR_METER_SPINDLE_REVOLUTION_TIME_COUNT_MAJOR_INDEX As Integer = 3162 'Time Counting
    Friend Const MACHINE_HOUR_METER_SPINDLE_REVOLUTION_TIME_SET_MAJOR_INDEX As Integer = 3163 'Time Setting
    Friend Const MACHINE_HOUR_METER_GRINDING_TIME_COUNT_MAJOR_INDEX As Integer = 3164 'Time Counting
    Friend Const MACHINE_HOUR_METER_GRINDING_TIME_SET_MAJOR_INDEX As Integer = 3165 'Time Setting
    Friend Const MACHINE_HOUR_METER_DRESSING_TIME_COUNT_MAJOR_INDEX As Integer = 13026 'Time Counting
    Friend Const MACHINE_HOUR_METER_DRESSING_TIME_SET_MAJOR_INDEX As Integer = 13027 'Time Setting
    Friend Const MACHINE_IDENTIFICATION As Integer = 5916
    Friend Const MACHINE_OPERATION_UNIT_SYSTEM_DISPLAY As Integer = 1023

    ''' <summary>
    ''' Bit, word and long-word indices differ by a fixed step. Word is bit plus 2000 and long word
    ''' is bit plus 3000, so input is 901, 2901, 3901. The G and U pairs below follow the same rule.
    ''' </summary>
    Friend Const PLC_IO_INPUT_BIT_MAJOR_INDEX As Integer = 901
    Friend Const PLC_IO_OUTPUT_BIT_MAJOR_INDEX As Integer = 902
    Friend Const PLC_IO_INPUT_WORD_MAJOR_INDEX As Integer = 2901
    Friend Const PLC_IO_OUTPUT_WORD_MAJOR_INDEX As Integer = 2902
    Friend Const PLC_IO_INPUT_LONG_WORD_MAJOR_INDEX As Integer = 3901
    Friend Const PLC_IO_OUTPUT_LONG_WORD_MAJOR_INDEX As Integer = 3902
    Friend Const PLC_G_BIT_MAJOR_INDEX As Integer = 903
    Friend Const PLC_U_BIT_MAJOR_INDEX As Integer = 904
    Friend Const PLC_G_WORD_MAJOR_INDEX As Integer = 2903
    Friend Const PLC_U_WORD_MAJOR_INDEX As Integer = 2904
    Friend Const PLC_G_LONG_WORD_MAJOR_INDEX As Integer = 3903
    Friend Const PLC_U_LONG_WORD_MAJOR_INDEX As Integer = 3904

    Friend Const LOADER_REGISTER_DATA_MAJOR_INDEX As Integer = 3049
    Friend Const LOADER_REFERENCE_POINT_DATA_MAJOR_INDEX As Integer = 3050
    ''' <summary>
    ''' 5013 is also MACMAN_ALARM_HISTORY_MESSAGE_MAJOR_INDEX. A major number alone does not tell
    ''' these groups apart.
    ''' </summary>
    Friend Const LOADER_AXIS_NAME_MAJOR_INDEX As Integer = 5013

    Friend Const PROGRAM_EXECUTE_SEQUENCE_NUMBER_MAJOR_INDEX As Integer = 5002
    Friend Const PROGRAM_CURRENT_BLOCK_NUMBER_MAJOR_INDEX As Integer = 3052
    ''' <summary>
    ''' Same value, 1901, as NC_STATUS_EXECUTION_MODE_MAJOR_INDEX.
    ''' </summary>
    Friend Const PROGRAM_RUNNING_STATE_MAJOR_INDEX As Integer = 1901
    ''' <summary>
    ''' Same value, 5916, as MACHINE_IDENTIFICATION, so a search by number finds both.
    ''' </summary>
    Friend Const PROGRAM_ACTIVE_INDEX_PROGRAM_MAJOR_INDEX As Integer = 5916
    Friend Const PROGRAM_CYCLE_SELECT_ACTIVE_PART_PROGRAM_FILE_NAME_MAJOR_INDEX As Integer = 5917
    Friend Const PROGRAM_CYCLE_SELECT_ACTIVE_PART_PROGRAM_NAME_MAJOR_INDEX As Integer = 5918
    Friend Const PROGRAM_ACTIVE_PART_PROGRAM_FILE_NAME_MAJOR_INDEX As Integer = 5004
    Friend Const PROGRAM_ACTIVE_PART_PROGRAM_NAME_MAJOR_INDEX As Integer = 5001
    Friend Const PROGRAM_CYCLE_SELECTION_MAJOR_INDEX As Integer = 2930
    Friend Const PROGRAM_ACTIVE_SCHEDULE_PROGRAM_FILE_NAME_MAJOR_INDEX As Integer = 5006

    Friend Const PROGRAM_GET_M_CODES_LINE_1_MAJOR_INDEX As Integer = 6008
    Friend Const PROGRAM_GET_M_CODES_LINE_2_MAJOR_INDEX As Integer = 6015
    Friend Const PROGRAM_GET_M_CODES_LINE_3_MAJOR_INDEX As Integer = 6016
    ''' <summary>
    ''' These three constants name one item by major, subscript and minor index. The major number,
    ''' 903, equals PLC_G_BIT_MAJOR_INDEX.
    ''' </summary>
    Friend Const PROGRAM_GET_CYCLE_COMPLETE_MAJOR_INDEX As Integer = 903
    Friend Const PROGRAM_GET_CYCLE_COMPLETE_SUBSCRIPT_INDEX As Integer = 5
    Friend Const PROGRAM_GET_CYCLE_COMPLETE_MINOR_INDEX As Integer = 8
    Friend Const PROGRAM_GET_EXECUTE_BLOCK_MAJOR_INDEX As Integer = 5010

    Friend Const SPINDLE_RATE_OVERRIDE_MAJOR_INDEX As Integer = 2943
    Friend Const SPINDLE_ACTUAL_SPEED_RATE_MAJOR_INDEX As Integer = 2006
    Friend Const SPINDLE_SURFACE_SPEED_RATE_MAJOR_INDEX As Integer = 3053
    Friend Const SPINDLE_COMMAND_SPEED_RATE_MAJOR_INDEX As Integer = 2940
    Friend Const SPINDLE_COMMAND_SPEED_RATE_SETUP_MAJOR_INDEX As Integer = 2939

    Friend Const WHEEL_RATE_OVERRIDE_MAJOR_INDEX As Integer = 2942
    Friend Const WHEEL_COMMAND_SPINDLE_RATE_MAJOR_INDEX As Integer = 2941
    Friend Const WHEEL_LOAD_MEASUREMENT_MAJOR_INDEX As Integer = 13018
    Friend Const WHEEL_DATA_NUMBER_MAJOR_INDEX As Integer = 1986
    Friend Const WHEEL_REFERENCE_POSITION_MAJOR_INDEX As Integer = 1987
    Friend Const WHEEL_CURRENT_DIAMOND_TOOL_NUMBER_MAJOR_INDEX As Integer = 1981
    Friend Const WHEEL_EFFECT_LOAD_MAJOR_INDEX As Integer = 13019
    Friend Const WHEEL_GAP_LOAD_MAJOR_INDEX As Integer = 13020
    Friend Const WHEEL_OL_LOAD_MAJOR_INDEX As Integer = 13021
    Friend Const WHEEL_PPC_LOAD_MAJOR_INDEX As Integer = 13022
    Friend Const WHEEL_DIAMOND_TOOL_NUMBER_MAJOR_INDEX As Integer = 1988
    Friend Const WHEEL_ACTUAL_SPEED_RATE_MAJOR_INDEX As Integer = 2924
    Friend Const WHEEL_CURRENT_SURFACE_SPEED_RATE_MAJOR_INDEX As Integer = 13025
    Friend Const WHEEL_ACTUAL_POSITION_WHEEL_COORDINATE_MAJOR_INDEX As Integer = 13028
    Friend Const WHEEL_SURFACE_SPEED_RATE_SETUP_MAJOR_INDEX As Integer = 13144

    ''' <summary>
    ''' The wheel data indices from 13055 to 13075 are consecutive, one per shape value. The
    ''' initial, change and forecast values continue from 13076 to 13086.
    ''' </summary>
    Friend Const WHEEL_MAX_WHEEL_DATA_MAJOR_INDEX As Integer = 2928
    Friend Const WHEEL_TYPE_MAJOR_INDEX As Integer = 2927
    Friend Const WHEEL_SHAPE_MAJOR_INDEX As Integer = 13054
    Friend Const WHEEL_DATA_X_OFFSET_MAJOR_INDEX As Integer = 13055
    Friend Const WHEEL_DATA_Z_OFFSET_MAJOR_INDEX As Integer = 13056
    Friend Const WHEEL_DATA_OUTSIDE_DIAMETER_MAJOR_INDEX As Integer = 13057
    Friend Const WHEEL_DATA_INSIDE_DIAMETER_MAJOR_INDEX As Integer = 13058
    Friend Const WHEEL_DATA_WIDTH_LEFT_MAJOR_INDEX As Integer = 13059
    Friend Const WHEEL_DATA_WIDTH_RIGHT_MAJOR_INDEX As Integer = 13060
    Friend Const WHEEL_DATA_WIDTH_SIDE_FACE_MAJOR_INDEX As Integer = 13061
    Friend Const WHEEL_DATA_WIDTH_PERIPHERY_MAJOR_INDEX As Integer = 13062
    Friend Const WHEEL_DATA_LENGTH_SIDE_FACE_MAJOR_INDEX As Integer = 13063
    Friend Const WHEEL_DATA_LENGTH_PERIPHERY_MAJOR_INDEX As Integer = 13064
    Friend Const WHEEL_DATA_RADIUS_LEFT_MAJOR_INDEX As Integer = 13065
    Friend Const WHEEL_DATA_RADIUS_RIGHT_MAJOR_INDEX As Integer = 13066
    Friend Const WHEEL_DATA_TAPER_LENGTH_LEFT_MAJOR_INDEX As Integer = 13067
    Friend Const WHEEL_DATA_TAPER_LENGTH_RIGHT_MAJOR_INDEX As Integer = 13068
    Friend Const WHEEL_DATA_TAPER_ANGLE_LEFT_MAJOR_INDEX As Integer = 13069
    Friend Const WHEEL_DATA_TAPER_ANGLE_RIGHT_MAJOR_INDEX As Integer = 13070
    Friend Const WHEEL_DATA_TAPER_ANGLE_SIDE_FACE_MAJOR_INDEX As Integer = 13071
    Friend Const WHEEL_DATA_TAPER_ANGLE_PERIPHERY_MAJOR_INDEX As Integer = 13072
    Friend Const WHEEL_DATA_SLOPE_ANGLE_LEFT_MAJOR_INDEX As Integer = 13073
    Friend Const WHEEL_DATA_SLOPE_ANGLE_RIGHT_MAJOR_INDEX As Integer = 13074
    Friend Const WHEEL_DATA_TILT_ANGLE_MAJOR_INDEX As Integer = 13075
    ''' <summary>
    ''' 13148 breaks the numeric order of this group. The next line, 13076, follows 13075, so the
    ''' next line's number cannot be assumed to be one more.
    ''' </summary>
    Friend Const WHEEL_DATA_MAX_OPERATING_SPEED_MAJOR_INDEX As Integer = 13148
    Friend Const WHEEL_DATA_OUTSIDE_DIAMETER_INITIAL_MAJOR_INDEX As Integer = 13076
    Friend Const WHEEL_DATA_WIDTH_LEFT_INITIAL_MAJOR_INDEX As Integer = 13077
    Friend Const WHEEL_DATA_WIDTH_RIGHT_INITIAL_MAJOR_INDEX As Integer = 13078
    Friend Const WHEEL_DATA_WIDTH_SIDE_FACE_INITIAL_MAJOR_INDEX As Integer = 13079
    Friend Const WHEEL_DATA_WIDTH_PERIPHERY_INITIAL_MAJOR_INDEX As Integer = 13080
    Friend Const WHEEL_DATA_OUTSIDE_DIAMETER_CHANGE_MAJOR_INDEX As Integer = 13081
    Friend Const WHEEL_DATA_WIDTH_LEFT_CHANGE_MAJOR_INDEX As Integer = 13082
    Friend Const WHEEL_DATA_WIDTH_RIGHT_CHANGE_MAJOR_INDEX As Integer = 13083
    Friend Const WHEEL_DATA_OUTSIDE_DIAMETER_FORECAST_MAJOR_INDEX As Integer = 13084
    Friend Const WHEEL_DATA_WIDTH_LEFT_FORECAST_MAJOR_INDEX As Integer = 13085
    Friend Const WHEEL_DATA_WIDTH_RIGHT_FORECAST_MAJOR_INDEX As Integer = 13086

    Friend Const AXIS_COMMAND_FEED_RATE_MAJOR_INDEX As Integer = 3218
    Friend Const AXIS_ACTUAL_FEED_RATE_MAJOR_INDEX As Integer = 3007
    Friend Const AXIS_ACTUAL_PATH_FEED_RATE_MAJOR_INDEX As Integer = 3115
    Friend Const AXIS_FEED_RATE_OVERRIDE_MAJOR_INDEX As Integer = 2944
    Friend Const AXIS_FEED_RATE_TYPE_MAJOR_INDEX As Integer = 5022
    Friend Const AXIS_POSITION_PROGRAM_COORDINATE_MAJOR_INDEX As Integer = 3002
    Friend Const AXIS_POSITION_MACHINE_COORDINATE_MAJOR_INDEX As Integer = 3004
    Friend Const AXIS_DISTANT_TO_TARGET_POSITION_MAJOR_INDEX As Integer = 3008
    Friend Const AXIS_TARGET_POSITION_MAJOR_INDEX As Integer = 3009
    Friend Const AXIS_LOAD_MAJOR_INDEX As Integer = 2948
    Friend Const AXIS_COORDINATE_MAJOR_INDEX As Integer = 1992

    Friend Const WORKPIECE_ZERO_OFFSET_MAJOR_INDEX As Integer = 3010
    Friend Const WORKPIECE_ZERO_SHIFT_MAJOR_INDEX As Integer = 3011
    Friend Const WORKPIECE_COUNTER_COUNT_MAJOR_INDEX As Integer = 3156
    Friend Const WORKPIECE_COUNTER_SET_MAJOR_INDEX As Integer = 3157
    Friend Const WORKPIECE_MASTER_WORK_MAJOR_INDEX As Integer = 13146
    Friend Const WORKPIECE_COMPENSATION_MEASURE_MAJOR_INDEX As Integer = 13017
    Friend Const WORKPIECE_LOCATOR_NEGATIVE_SIDE_END_FACE_MAJOR_INDEX As Integer = 13014
    Friend Const WORKPIECE_LOCATOR_POSITIVE_SIDE_END_FACE_MAJOR_INDEX As Integer = 13015

    Friend Const TOOL_DATA_TOOL_OFFSET_MAJOR_INDEX As Integer = 13088
    Friend Const TOOL_DATA_NOSE_R_COMP_MAJOR_INDEX As Integer = 13089
    Friend Const TOOL_DATA_CURRENT_T_COMMAND_MAJOR_INDEX As Integer = 5003

    Friend Const COMMON_VARIABLE_VALUE_MAJOR_INDEX As Integer = 4001
    ''' <summary>
    ''' Major 2 is also NC_SPEC_CODE_MAJOR_INDEX. The subscript and minor values below belong with
    ''' this major number.
    ''' </summary>
    Friend Const COMMON_VARIABLE_1000_SETS_MAJOR_INDEX As Integer = 2
    Friend Const COMMON_VARIABLE_1000_SETS_SUBSRIPT_INDEX As Integer = 10
    Friend Const COMMON_VARIABLE_1000_SETS_MINOR_INDEX As Integer = 7

    ''' <summary>
    ''' These are Short constants, so any new value must stay within -32768 to 32767.
    ''' </summary>
    Friend Const MACMAN_OPERATING_REPORT_MAX_RECORD_MAJOR_INDEX As Short = 2092
    ''' <summary>
    ''' The three date indices are consecutive: today 5054, previous 5055, period 5056.
    ''' </summary>
    Friend Const MACMAN_OPERATING_REPORT_DATE_TODAY_MAJOR_INDEX As Short = 5054
    Friend Const MACMAN_OPERATING_REPORT_DATE_PREVIOUS_MAJOR_INDEX As Short = 5055
    Friend Const MACMAN_OPERATING_REPORT_DATE_PERIOD_MAJOR_INDEX As Short = 5056
    ''' <summary>
    ''' The today values 3001 to 3012 overlap the axis and workpiece indices. For example, 3002 is
    ''' also AXIS_POSITION_PROGRAM_COORDINATE_MAJOR_INDEX, and 3010 is also
    ''' WORKPIECE_ZERO_OFFSET_MAJOR_INDEX.
    ''' </summary>
    Friend Const MACMAN_OPERATING_REPORT_RUNNING_TIME_TODAY_MAJOR_INDEX As Short = 3001
    Friend Const MACMAN_OPERATING_REPORT_RUNNING_TIME_PREVIOUS_MAJOR_INDEX As Short = 3014
    Friend Const MACMAN_OPERATING_REPORT_RUNNING_TIME_PERIOD_MAJOR_INDEX As Short = 3027
    Friend Const MACMAN_OPERATING_REPORT_OPERATING_TIME_TODAY_MAJOR_INDEX As Short = 3002
    Friend Const MACMAN_OPERATING_REPORT_OPERATING_TIME_PREVIOUS_MAJOR_INDEX As Short = 3015
    Friend Const MACMAN_OPERATING_REPORT_OPERATING_TIME_PERIOD_MAJOR_INDEX As Short = 3028
    Friend Const MACMAN_OPERATING_REPORT_CUTTING_TIME_TODAY_MAJOR_INDEX As Short = 3003
    Friend Const MACMAN_OPERATING_REPORT_CUTTING_TIME_PREVIOUS_MAJOR_INDEX As Short = 3016
    Friend Const MACMAN_OPERATING_REPORT_CUTTING_TIME_PERIOD_MAJOR_INDEX As Short = 3029
    Friend Const MACMAN_OPERATING_REPORT_NOT_OPERATING_TODAY_MAJOR_INDEX As Short = 3004
    Friend Const MACMAN_OPERATING_REPORT_NOT_OPERATING_PREVIOUS_MAJOR_INDEX As Short = 3017
    Friend Const MACMAN_OPERATING_REPORT_NOT_OPERATING_PERIOD_MAJOR_INDEX As Short = 3030
    Friend Const MACMAN_OPERATING_REPORT_IN_PROCESS_SETUP_TODAY_MAJOR_INDEX As Short = 3005
    Friend Const MACMAN_OPERATING_REPORT_IN_PROCESS_SETUP_PREVIOUS_MAJOR_INDEX As Short = 3018
    Friend Const MACMAN_OPERATING_REPORT_IN_PROCESS_SETUP_PERIOD_MAJOR_INDEX As Short = 3031
    Friend Const MACMAN_OPERATING_REPORT_NO_OPERATOR_TODAY_MAJOR_INDEX As Short = 3006
    Friend Const MACMAN_OPERATING_REPORT_NO_OPERATOR_PREVIOUS_MAJOR_INDEX As Short = 3019
    Friend Const MACMAN_OPERATING_REPORT_NO_OPERATOR_PERIOD_MAJOR_INDEX As Short = 3032
    Friend Const MACMAN_OPERATING_REPORT_PART_WAITING_TODAY_MAJOR_INDEX As Short = 3007
    Friend Const MACMAN_OPERATING_REPORT_PART_WAITING_PREVIOUS_MAJOR_INDEX As Short = 3020
    Friend Const MACMAN_OPERATING_REPORT_PART_WAITING_PERIOD_MAJOR_INDEX As Short = 3033
    Friend Const MACMAN_OPERATING_REPORT_MAINTENANCE_TODAY_MAJOR_INDEX As Short = 3008
    Friend Const MACMAN_OPERATING_REPORT_MAINTENANCE_PREVIOUS_MAJOR_INDEX As Short = 3021
    Friend Const MACMAN_OPERATING_REPORT_MAINTENANCE_PERIOD_MAJOR_INDEX As Short = 3034
    Friend Const MACMAN_OPERATING_REPORT_OTHER_TODAY_MAJOR_INDEX As Short = 3009
    Friend Const MACMAN_OPERATING_REPORT_OTHER_PREVIOUS_MAJOR_INDEX As Short = 3022
    Friend Const MACMAN_OPERATING_REPORT_OTHER_PERIOD_MAJOR_INDEX As Short = 3035
    Friend Const MACMAN_OPERATING_REPORT_SPINDLE_RUN_TODAY_MAJOR_INDEX As Short = 3010
    Friend Const MACMAN_OPERATING_REPORT_SPINDLE_RUN_PREVIOUS_MAJOR_INDEX As Short = 3023
    Friend Const MACMAN_OPERATING_REPORT_SPINDLE_RUN_PERIOD_MAJOR_INDEX As Short = 3036
    Friend Const MACMAN_OPERATING_REPORT_EXTERNAL_INPUT_TODAY_MAJOR_INDEX As Short = 3011
    Friend Const MACMAN_OPERATING_REPORT_EXTERNAL_INPUT_PREVIOUS_MAJOR_INDEX As Short = 3024
    Friend Const MACMAN_OPERATING_REPORT_EXTERNAL_INPUT_PERIOD_MAJOR_INDEX As Short = 3037
    Friend Const MACMAN_OPERATING_REPORT_ALARM_ON_TODAY_MAJOR_INDEX As Short = 3012
    Friend Const MACMAN_OPERATING_REPORT_ALARM_ON_PREVIOUS_MAJOR_INDEX As Short = 3025
    Friend Const MACMAN_OPERATING_REPORT_ALARM_ON_PERIOD_MAJOR_INDEX As Short = 3038

    ''' <summary>
    ''' The max-record indices for these history and report groups all lie in the range 2092 to
    ''' 2099.
    ''' </summary>
    Friend Const MACMAN_OPERATION_HISTORY_MAX_RECORD_MAJOR_INDEX As Short = 2095
    Friend Const MACMAN_OPERATION_HISTORY_DATE_MAJOR_INDEX As Short = 5065
    Friend Const MACMAN_OPERATION_HISTORY_TIME_MAJOR_INDEX As Short = 5066
    Friend Const MACMAN_OPERATION_HISTORY_DATA_MAJOR_INDEX As Short = 5067

    ''' <summary>
    ''' The alarm history date and time indices, 5063 and 5064, directly follow the machining report
    ''' start indices, which end at 5062.
    ''' </summary>
    Friend Const MACMAN_ALARM_HISTORY_MAX_RECORD_MAJOR_INDEX As Short = 2094
    Friend Const MACMAN_ALARM_HISTORY_DATE_MAJOR_INDEX As Short = 5063
    Friend Const MACMAN_ALARM_HISTORY_TIME_MAJOR_INDEX As Short = 5064
    Friend Const MACMAN_ALARM_HISTORY_NUMBER_MAJOR_INDEX As Short = 5011
    Friend Const MACMAN_ALARM_HISTORY_OBJECT_MAJOR_INDEX As Short = 3077
    Friend Const MACMAN_ALARM_HISTORY_CODE_MAJOR_INDEX As Short = 5012
    Friend Const MACMAN_ALARM_HISTORY_MESSAGE_MAJOR_INDEX As Short = 5013


    ''' <summary>
    ''' Today, previous and period use fixed steps. Max data goes up by 1 (2097, 2098, 2099) and
    ''' number of work by 6 (2042, 2048, 2054). The time indices go up by 12 (3042, 3054, 3066), and
    ''' the name, date and time indices by 2 (5001, 5003, 5005).
    ''' </summary>
    Friend Const MACMAN_MACHINING_REPORT_TODAY_MAX_MACHINING_REPORT_DATA_MAJOR_INDEX As Integer = 2097
    Friend Const MACMAN_MACHINING_REPORT_TODAY_NUMBER_OF_WORK_MAJOR_INDEX As Integer = 2042
    Friend Const MACMAN_MACHINING_REPORT_TODAY_RUNNING_TIME_MAJOR_INDEX As Integer = 3042
    Friend Const MACMAN_MACHINING_REPORT_TODAY_OPERATING_TIME_MAJOR_INDEX As Integer = 3043
    Friend Const MACMAN_MACHINING_REPORT_TODAY_CUTTING_TIME_MAJOR_INDEX As Integer = 3044
    ''' <summary>
    ''' The file-name and program-name indices 5001 to 5006 reuse numbers held by the PROGRAM_
    ''' constants and TOOL_DATA_CURRENT_T_COMMAND_MAJOR_INDEX. For example, 5001 is also
    ''' PROGRAM_ACTIVE_PART_PROGRAM_NAME_MAJOR_INDEX.
    ''' </summary>
    Friend Const MACMAN_MACHINING_REPORT_TODAY_MAIN_PROGRAM_FILE_NAME_MAJOR_INDEX As Integer = 5001
    Friend Const MACMAN_MACHINING_REPORT_TODAY_MAIN_PROGRAM_NAME_MAJOR_INDEX As Integer = 5002
    Friend Const MACMAN_MACHINING_REPORT_TODAY_START_DATE_MAJOR_INDEX As Integer = 5057
    Friend Const MACMAN_MACHINING_REPORT_TODAY_START_TIME_MAJOR_INDEX As Integer = 5058

    Friend Const MACMAN_MACHINING_REPORT_PREVIOUS_MAX_MACHINING_REPORT_DATA_MAJOR_INDEX As Integer = 2098
    Friend Const MACMAN_MACHINING_REPORT_PREVIOUS_NUMBER_OF_WORK_MAJOR_INDEX As Integer = 2048
    Friend Const MACMAN_MACHINING_REPORT_PREVIOUS_RUNNING_TIME_MAJOR_INDEX As Integer = 3054
    Friend Const MACMAN_MACHINING_REPORT_PREVIOUS_OPERATING_TIME_MAJOR_INDEX As Integer = 3055
    Friend Const MACMAN_MACHINING_REPORT_PREVIOUS_CUTTING_TIME_MAJOR_INDEX As Integer = 3056
    Friend Const MACMAN_MACHINING_REPORT_PREVIOUS_MAIN_PROGRAM_FILE_NAME_MAJOR_INDEX As Integer = 5003
    Friend Const MACMAN_MACHINING_REPORT_PREVIOUS_MAIN_PROGRAM_NAME_MAJOR_INDEX As Integer = 5004
    Friend Const MACMAN_MACHINING_REPORT_PREVIOUS_START_DATE_MAJOR_INDEX As Integer = 5059
    Friend Const MACMAN_MACHINING_REPORT_PREVIOUS_START_TIME_MAJOR_INDEX As Integer = 5060

    Friend Const MACMAN_MACHINING_REPORT_PERIOD_MAX_MACHINING_REPORT_DATA_MAJOR_INDEX As Integer = 2099
    Friend Const MACMAN_MACHINING_REPORT_PERIOD_NUMBER_OF_WORK_MAJOR_INDEX As Integer = 2054
    Friend Const MACMAN_MACHINING_REPORT_PERIOD_RUNNING_TIME_MAJOR_INDEX As Integer = 3066
    Friend Const MACMAN_MACHINING_REPORT_PERIOD_OPERATING_TIME_MAJOR_INDEX As Integer = 3067
    Friend Const MACMAN_MACHINING_REPORT_PERIOD_CUTTING_TIME_MAJOR_INDEX As Integer = 3068
    Friend Const MACMAN_MACHINING_REPORT_PERIOD_MAIN_PROGRAM_FILE_NAME_MAJOR_INDEX As Integer = 5005
    Friend Const MACMAN_MACHINING_REPORT_PERIOD_MAIN_PROGRAM_NAME_MAJOR_INDEX As Integer = 5006
    Friend Const MACMAN_MACHINING_REPORT_PERIOD_START_DATE_MAJOR_INDEX As Integer = 5061
    Friend Const MACMAN_MACHINING_REPORT_PERIOD_START_TIME_MAJOR_INDEX As Integer = 5062


    Friend Const MACMAN_OPERATING_HISTORY_MAX_RECORD_MAJOR_INDEX As Short = 2093
    ''' <summary>
    ''' This range, 1006 to 1029, includes 1015 (NC_RESET_MAJOR_INDEX) and 1023
    ''' (MACHINE_OPERATION_UNIT_SYSTEM_DISPLAY), so those numbers appear here under other names.
    ''' </summary>
    Friend Const MACMAN_OPERATING_HISTORY_TODAY_RUNNING_TIME_MAJOR_INDEX As Integer = 1006
    Friend Const MACMAN_OPERATING_HISTORY_TODAY_OPERATING_TIME_MAJOR_INDEX As Integer = 1007
    Friend Const MACMAN_OPERATING_HISTORY_TODAY_CUTTING_TIME_MAJOR_INDEX As Integer = 1008
    Friend Const MACMAN_OPERATING_HISTORY_TODAY_NON_OPERATING_TIME_MAJOR_INDEX As Integer = 1009
    Friend Const MACMAN_OPERATING_HISTORY_TODAY_IN_PROCESS_SETUP_TIME_MAJOR_INDEX As Integer = 1010
    Friend Const MACMAN_OPERATING_HISTORY_TODAY_NO_OPERATOR_TIME_MAJOR_INDEX As Integer = 1011
    Friend Const MACMAN_OPERATING_HISTORY_TODAY_PART_WAITING_TIME_MAJOR_INDEX As Integer = 1012
    Friend Const MACMAN_OPERATING_HISTORY_TODAY_MAINTENANCE_TIME_MAJOR_INDEX As Integer = 1013
    Friend Const MACMAN_OPERATING_HISTORY_TODAY_OTHER_TIME_MAJOR_INDEX As Integer = 1014
    Friend Const MACMAN_OPERATING_HISTORY_TODAY_SPINDLE_RUN_TIME_MAJOR_INDEX As Integer = 1015
    Friend Const MACMAN_OPERATING_HISTORY_TODAY_EXTERNAL_INPUT_TIME_MAJOR_INDEX As Integer = 1016
    Friend Const MACMAN_OPERATING_HISTORY_TODAY_ALARM_ON_TIME_MAJOR_INDEX As Integer = 1017
    Friend Const MACMAN_OPERATING_HISTORY_PREVIOUS_RUNNING_TIME_MAJOR_INDEX As Integer = 1018
    Friend Const MACMAN_OPERATING_HISTORY_PREVIOUS_OPERATING_TIME_MAJOR_INDEX As Integer = 1019
    Friend Const MACMAN_OPERATING_HISTORY_PREVIOUS_CUTTING_TIME_MAJOR_INDEX As Integer = 1020
    Friend Const MACMAN_OPERATING_HISTORY_PREVIOUS_NON_OPERATING_TIME_MAJOR_INDEX As Integer = 1021
    Friend Const MACMAN_OPERATING_HISTORY_PREVIOUS_IN_PROCESS_SETUP_TIME_MAJOR_INDEX As Integer = 1022
    Friend Const MACMAN_OPERATING_HISTORY_PREVIOUS_NO_OPERATOR_TIME_MAJOR_INDEX As Integer = 1023
    Friend Const MACMAN_OPERATING_HISTORY_PREVIOUS_PART_WAITING_TIME_MAJOR_INDEX As Integer = 1024
    Friend Const MACMAN_OPERATING_HISTORY_PREVIOUS_MAINTENANCE_TIME_MAJOR_INDEX As Integer = 1025
    Friend Const MACMAN_OPERATING_HISTORY_PREVIOUS_OTHER_TIME_MAJOR_INDEX As Integer = 1026
    Friend Const MACMAN_OPERATING_HISTORY_PREVIOUS_SPINDLE_RUN_TIME_MAJOR_INDEX As Integer = 1027
    Friend Const MACMAN_OPERATING_HISTORY_PREVIOUS_EXTERNAL_INPUT_TIME_MAJOR_INDEX As Integer = 1028
    Friend Const MACMAN_OPERATING_HISTORY_PREVIOUS_ALARM_ON_TIME_MAJOR_INDEX As Integer = 1029


End Module
