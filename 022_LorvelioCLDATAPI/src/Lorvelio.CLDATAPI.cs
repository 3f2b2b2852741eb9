/*
 * Declares named integer codes for subsystems, tail stock sizes, tools, turrets, tool life,
 * counters and coordinate modes, plus three small structures built from those codes. There are no
 * methods, so the only rules are the numbers themselves. Several enums reuse member names with
 * different values, so a direct cast between them keeps the number and can change the name. Each
 * structure is a value type, so assigning one copies all of its fields.
 */
namespace Lorvelio.CLDATAPI
{
    namespace Enumerations
    {
        /// <summary>
        /// Declaration order is not numeric order, and the NC_ members cover each value from 0 to 14
        /// once; the e-prefixed names are other spellings of four of them. The seven names shared
        /// with ToolSubSystemEnum have the same numbers, so a cast between the two keeps those names.
        /// </summary>
        public enum SubSystemEnum
        {
            NC_PANEL_3 = 12,
            NC_RUN_3 = 11,
            NC_PANEL_2 = 5,
            NC_PANEL_1 = 4,
            NC_PANEL = 3,
            NC_RUN_2 = 2,
            NC_RUN_1 = 1,
            NC_RUN = 0,
            NC_CR = 14,
            NC_CL = 13,
            NC_2AL = 10,
            NC_BR = 9,
            NC_BL = 8,
            NC_AR = 7,
            NC_AL = 6,
            /// <summary>
            /// The four aliases reuse existing values, so the value 6 has three names (NC_AL,
            /// eNC_AL, eLeft). Which name Enum.ToString returns for a value with several names is
            /// not guaranteed.
            /// </summary>
            eNC_AL = NC_AL,
            eNC_AR = NC_AR,
            eNC_2AL = NC_2AL,
            eLeft = NC_AL,
            /// <summary>
            /// -1 lies outside the 0 to 14 block. Cast to ToolSubSystemEnum, it becomes a number
            /// with no name there.
            /// </summary>
            CurrentSubSystem = -1
        }

        /// <summary>
        /// The values run 0 to 3 with no gaps, so default(TailStockDiameterEnum) is Diameter_D.
        /// TailStockLengthEnum below follows the same pattern for 0 to 2.
        /// </summary>
        public enum TailStockDiameterEnum
        {
            Diameter_D3 = 3,
            Diameter_D2 = 2,
            Diameter_D1 = 1,
            Diameter_D = 0
        }

        public enum TailStockLengthEnum
        {
            Length_L2 = 2,
            Length_L1 = 1,
            Length_L = 0
        }

        /// <summary>
        /// No member has the value 0, so default(ToolCuttingPositionEnum) is an unnamed value and
        /// Enum.IsDefined returns false for it. The number in each name equals its value.
        /// </summary>
        public enum ToolCuttingPositionEnum
        {
            CuttingPosition_20 = 20,
            CuttingPosition_19 = 19,
            CuttingPosition_18 = 18,
            CuttingPosition_17 = 17,
            CuttingPosition_16 = 16,
            CuttingPosition_15 = 15,
            CuttingPosition_14 = 14,
            CuttingPosition_13 = 13,
            CuttingPosition_12 = 12,
            CuttingPosition_11 = 11,
            CuttingPosition_10 = 10,
            CuttingPosition_9 = 9,
            CuttingPosition_8 = 8,
            CuttingPosition_7 = 7,
            CuttingPosition_6 = 6,
            CuttingPosition_5 = 5,
            CuttingPosition_4 = 4,
            CuttingPosition_3 = 3,
            CuttingPosition_2 = 2,
            CuttingPosition_1 = 1
        }
        /// <summary>
        /// Base is listed first but holds 1. Values run from Invalid at -1 through Vertical_B at 6
        /// with no gaps.
        /// </summary>
        public enum ToolCuttingPositionTypeEnum
        {
            Base = 1,
            Vertical_B = 6,
            Vertical_A = 5,
            Base_B = 4,
            Base_A = 3,
            Vertical = 2,
            None = 0,
            Invalid = -1
        }

        /// <summary>
        /// Each ToolEdge_NN holds NN, for example ToolEdge_09 = 9, and None takes 0.
        /// </summary>
        public enum ToolEdgeEnum
        {
            ToolEdge_12 = 12,
            ToolEdge_11 = 11,
            ToolEdge_10 = 10,
            ToolEdge_09 = 9,
            ToolEdge_08 = 8,
            ToolEdge_07 = 7,
            ToolEdge_06 = 6,
            ToolEdge_05 = 5,
            ToolEdge_04 = 4,
            ToolEdge_03 = 3,
            ToolEdge_02 = 2,
            ToolEdge_01 = 1,
            None = 0
        }

        public enum ToolGaugeStatusEnum
        {
            /// <summary>
            /// OK is 0, so a zero-initialised status reads as OK. ToolLifeStatusEnum uses the same
            /// two numbers.
            /// </summary>
            NG = 1,
            OK = 0
        }

        public enum ToolIDChipEnum
        {
            NoTool = 2,
            ToolIDWithChip = 1,
            ToolIDWithoutChip = 0
        }

        /// <summary>
        /// PrincipalAxis1 members take 0 to 3 and PrincipalAxis2 members take 4 to 7. Within each
        /// block, the order BaseA, BaseB, VerticalA, VerticalB matches ToolPositionEnum, so the
        /// value equals 4 × (axis − 1) + position. For example, axis 2 with VerticalA (2) gives 4 +
        /// 2 = 6.
        /// </summary>
        public enum ToolIDCuttingPositionEnum
        {
            PrincipalAxis2_VerticalB = 7,
            PrincipalAxis2_VerticalA = 6,
            PrincipalAxis2_BaseB = 5,
            PrincipalAxis2_BaseA = 4,
            PrincipalAxis1_VerticalB = 3,
            PrincipalAxis1_VerticalA = 2,
            PrincipalAxis1_BaseB = 1,
            PrincipalAxis1_BaseA = 0,
            NoSelect = -1
        }

        public enum ToolIDLifeStatusEnum
        {
            NG = 2,
            Expired = 1,
            OK = 0
        }

        public enum ToolIDMultiEdgesAngleToolEnum
        {
            AngleToolWith_12Edges = 1,
            AngleToolWith_8Edges = 0
        }

        /// <summary>
        /// None is 5 rather than 0, so a zero value here means M_Tool. Casting to ToolKindEnum
        /// changes names: L_Tool (1) becomes DummyTool.
        /// </summary>
        public enum ToolIDToolKindEnum
        {
            MultiPoint = 4,
            None = 5,
            DummyTool = 3,
            SensorTool = 2,
            L_Tool = 1,
            M_Tool = 0
        }

        /// <summary>
        /// No member has the value 2. BR_Tool (3) and SL_Tool (5) have different numbers from the
        /// same names in ToolSizeEnum (5 and 1).
        /// </summary>
        public enum ToolIDToolSizeEnum
        {
            Standard = 6,
            SL_Tool = 5,
            B_Tool = 4,
            BR_Tool = 3,
            E_Tool = 1,
            None = 0
        }

        /// <summary>
        /// Values 0 to 4 match ToolKindEnum name for name, so a cast either way keeps the name. The
        /// exception is ToolKindEnum's MagazineDummyPot (5), which has no name here.
        /// </summary>
        public enum ToolKind2Enum
        {
            SensorTool = 4,
            M_Tool = 3,
            L_Tool = 2,
            DummyTool = 1,
            None = 0
        }

        public enum ToolKindEnum
        {
            MagazineDummyPot = 5,
            SensorTool = 4,
            M_Tool = 3,
            L_Tool = 2,
            DummyTool = 1,
            None = 0
        }

        public enum ToolLifeConditionEnum
        {
            Wear = 2,
            CuttingTime = 1,
            Workpiece = 0
        }

        public enum ToolLifeModeEnum
        {
            CountMode = 1,
            TimeMode = 0
        }

        public enum ToolLifeStatusEnum
        {
            NG = 1,
            OK = 0
        }

        public enum ToolListTypeEnum
        {
            AllTools = 2,
            AttachedTool = 1,
            RegisteredTool = 0
        }

        /// <summary>
        /// The values skip 2 through 4, and YI_Axis is 5. X_Axis and Z_Axis have the same numbers
        /// as in ToolWearOffsetAxisIndexEnum.
        /// </summary>
        public enum ToolOffsetAxisIndexEnum
        {
            YI_Axis = 5,
            Z_Axis = 1,
            X_Axis = 0
        }

        public enum ToolPositionEnum
        {
            VerticalB = 3,
            VerticalA = 2,
            BaseB = 1,
            BaseA = 0
        }
        /// <summary>
        /// A, B and C turrets take 1 to 3, the same as TurretModeEnum, but not TurretEnum, where
        /// A_Turret is 0 and C_Turret is 4.
        /// </summary>
        public enum ToolPotLocationEnum
        {
            Ready = 7,
            Return = 6,
            H1_Turret = 5,
            Magazine = 4,
            C_Turret = 3,
            B_Turret = 2,
            A_Turret = 1,
            None = 0
        }

        public enum ToolProccesKindEnum
        {
            /// <summary>
            /// The members cover every value from -1 (Invalid) through 49 once.
            /// </summary>
            Helical_Tap_L = 49,
            Helical_Tap_D = 48,
            L_End_Mill = 47,
            L_Tap = 46,
            Recess_OD_Rev = 45,
            Finish_Face_Rev_D = 44,
            Rough_Face_Rev_D = 43,
            Chamfer_L = 42,
            Chamfer_D = 41,
            M_Mill_Center_L = 40,
            M_Mill_Center_D = 39,
            Face_Mill_L = 38,
            Face_Mill_D = 37,
            M_End_Mill_L = 36,
            M_End_Mill_D = 35,
            Reamer_L = 34,
            Reamer_D = 33,
            M_Tap_L = 32,
            M_Tap_D = 31,
            Boring_L = 30,
            Boring_D = 29,
            M_Drill_L = 28,
            M_Drill_D = 27,
            Recess_ID = 26,
            Recess_OD = 25,
            L_Center_Drill_L = 24,
            L_Drill_Carbide_L = 23,
            L_Drill_HSS_L = 22,
            Groove_Face_L = 21,
            Groove_ID_U = 20,
            Groove_OD_D = 19,
            Thread_Face_U = 18,
            Thread_ID_R = 17,
            Thread_OD_R = 16,
            Thread_Face_D = 15,
            Thread_ID_L = 14,
            Thread_OD_L = 13,
            Finish_Face_U = 12,
            Finish_ID_R = 11,
            Finish_OD_R = 10,
            Finish_Face_D = 9,
            Finish_ID_L = 8,
            Finish_OD_L = 7,
            Rough_Face_U = 6,
            Rough_ID_R = 5,
            Rough_OD_R = 4,
            Rough_Face_D = 3,
            Rough_ID_L = 2,
            Rough_OD_L = 1,
            None = 0,
            Invalid = -1
        }

        /// <summary>
        /// SL_Tool is 1 here but 5 in ToolIDToolSizeEnum, so convert between the two by name, not
        /// by cast.
        /// </summary>
        public enum ToolSizeEnum
        {
            Standard = 6,
            BR_Tool = 5,
            B_Tool = 4,
            E_Tool = 3,
            H_Tool = 2,
            SL_Tool = 1,
            None = 0
        }

        public enum ToolSubSystemEnum
        {
            NC_CR = 14,
            NC_CL = 13,
            NC_2AL = 10,
            NC_BR = 9,
            NC_BL = 8,
            NC_AR = 7,
            NC_AL = 6,
            /// <summary>
            /// The members after enBase have no explicit values, so they count up from 100:
            /// enGeometry 101 through enWear_Metric 108. Inserting or reordering a member shifts
            /// every later number.
            /// </summary>
            enBase = 100,
            enGeometry,
            enWear,
            enMount,
            enControl,
            enGeometry_Inch,
            enGeometry_Metric,
            enWear_Inch,
            enWear_Metric
        }

        public enum ToolTipDirectionEnum
        {
            LeftPosition = 1,
            RightPosition = 0
        }

        public enum ToolTypeEnum
        {
            /// <summary>
            /// The hex literals are ordinary integers. Values form three blocks: 0 to 18 (0x12),
            /// 101 (0x65) to 118 including REAMER at 110, and then SENSOR 201 and DUMMY 301.
            /// </summary>
            DOUBLE = 2,
            DUMMY = 301,
            SENSOR = 201,
            OTHER = 118,
            SIDE_CUTTER = 0x75,
            HELICAL_TAP = 0x74,
            CHAMFER = 0x73,
            FACE_MILL = 0x72,
            R_E_MILL = 0x71,
            BALL_E_MILL = 0x70,
            FLAT_E_MILL = 0x6f,
            REAMER = 110,
            PT_TAP = 0x6d,
            P_TAP = 0x6c,
            B_TAP = 0x6b,
            TAP = 0x6a,
            BACK_BOR = 0x69,
            BORING = 0x68,
            DRILL = 0x67,
            SPOT_DRILL = 0x66,
            CENT_DRILL = 0x65,
            OTHER_IN = 0x12,
            OTHER_OUT = 0x11,
            IN_FACE_GROOVE = 0x10,
            IN_GROOVE = 15,
            FACE_GROOVE_L = 14,
            FACE_GROOVE_I = 0xd,
            GROOVE = 12,
            IN_THREAD = 11,
            THREAD = 10,
            IN_ROUND = 9,
            ROUND = 8,
            INSIDE_MULTIPLE_TOOL = 7,
            MULTIPLE_TOOL = 6,
            IN_DOUBLE = 5,
            IN_SINGLE_B = 4,
            IN_SINGLE_F = 3,
            SINGLE = 1,
            None = 0
        }

        public enum ToolWearOffsetAxisIndexEnum
        {
            Z_Axis = 1,
            X_Axis = 0
        }

        public enum TurretEnum
        {
            /// <summary>
            /// C_Turret is 4 even though it sits among 0 to 3. Value 3 is L_Side_Turret, not the C
            /// turret.
            /// </summary>
            L_Side_Turret = 3,
            R_Side_Turret = 2,
            C_Turret = 4,
            B_Turret = 1,
            A_Turret = 0
        }

        public enum TurretModeEnum
        {
            /// <summary>
            /// NoTurret is 0, so a turret-mode value of zero names no turret, unlike TurretEnum,
            /// where 0 is A_Turret.
            /// </summary>
            NoTurret = 0,
            C_Turret = 3,
            B_Turret = 2,
            A_Turret = 1
        }

        /// <summary>
        /// Stations run 1 to 4 with no zero member, so the default value has no name.
        /// </summary>
        public enum TurretStationEnum
        {
            TurretStationNo4 = 4,
            TurretStationNo3 = 3,
            TurretStationNo2 = 2,
            TurretStationNo1 = 1
        }

        public enum UserParameterVariableLimitEnum
        {
            /// <summary>
            /// Program-coordinate limits take 0 and 1 and machine-coordinate limits take 2 and 3,
            /// with plus before minus in each pair.
            /// </summary>
            MinusVariableLimitInMachineCoordinate = 3,
            PlusVariableLimitInMachineCoordinate = 2,
            MinusVariableLimitInProgramCoordinate = 1,
            PlusVariableLimitInProgramCoordinate = 0
        }

        public enum ValidateLevelEnum
        {
            /// <summary>
            /// All holds 3, between SameOrLower and Higher, so comparing these values numerically
            /// does not follow their listed order.
            /// </summary>
            Lower = 5,
            Higher = 4,
            SameOrLower = 2,
            SameOrHigher = 1,
            Exact = 0,
            All = 3
        }

        public enum WorkTypeEnum
        {
            CenterWork = 1,
            ChuckWork = 0
        }

        public enum WorkpieceCounterEnum
        {
            CounterD = 3,
            CounterC = 2,
            CounterB = 1,
            CounterA = 0,
            /// <summary>
            /// Each e-prefixed alias shares its Counter value, so CounterB and eCOUNTER_B are
            /// equal.
            /// </summary>
            eCOUNTER_A = CounterA,
            eCOUNTER_B = CounterB,
            eCOUNTER_C = CounterC,
            eCOUNTER_D = CounterD
        }

        public enum XAxisCoordinateEnum
        {
            /// <summary>
            /// None is 0, so a zero-initialised field reads as neither Radius nor Diameter.
            /// </summary>
            Radius = 2,
            Diameter = 1,
            None = 0
        }
    }
    namespace Structures
    {
        /// <summary>
        /// Both numbers start at 0 in a default instance, and the struct does not check either one.
        /// </summary>
        public struct ToolEdgeData
        {
            public int intToolStationNo;
            public int intEdgeNo;
        }
        /// <summary>
        /// In a default instance, intPotNo is 0 and enToolLocation is None, because None is 0.
        /// </summary>
        public struct ToolPotProperty
        {
            public int intPotNo;
            public Lorvelio.CLDATAPI.Enumerations.ToolPotLocationEnum enToolLocation;
        }
        /// <summary>
        /// In a default instance, intToolNo is 0 and both enum fields read as None, since None is 0
        /// in ToolKindEnum and ToolSizeEnum.
        /// </summary>
        public struct ToolProperty
        {
            public int intToolNo;
            public Lorvelio.CLDATAPI.Enumerations.ToolKindEnum enToolKind;
            public Lorvelio.CLDATAPI.Enumerations.ToolSizeEnum enToolSize;
        }
    }
}
