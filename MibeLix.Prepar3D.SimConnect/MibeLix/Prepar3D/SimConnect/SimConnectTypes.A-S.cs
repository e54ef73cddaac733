/*
 * Declares the managed shapes of SimConnect receive messages, together with the enumerations that
 * their fields and requests use. Each RECV class derives from SIMCONNECT_RECV and uses sequential
 * layout with Pack = 1. That lets a byte-packed native message buffer map field by field onto the
 * class, with base-class fields first and each derived class's fields appended in declaration
 * order. Variable-length tails are declared as one-element arrays or one-character strings. They
 * are tagged with VariableSize, which names the member holding the element count or the element
 * type. The types hold only data: they have no methods and need no call order.
 */
namespace MibeLix.Prepar3D.SimConnect
{
    using System;
    using System.Runtime.InteropServices;

    //==================================================
    // SimConnect Classes & Enumerations
    //==================================================

    /// <summary>
    /// Flags for the callback external simulation event.
    /// See the documentation for the external simulation flow. 
    /// </summary>
    [Flags]
    public enum SIMCONNECT_EXTERNAL_SIM_CALLBACK_FLAG
    {
        /// <summary>
        /// Creation event, this is your chance to set up any required data.
        /// </summary>
        CREATE = 0x1,
        /// <summary>
        /// Destroy event, this is your chance to free up any resource you allocated.
        /// </summary>
        DESTROY = 0x2,
        /// <summary>
        /// Simulate event, this is your chance to apply simulated state to the external mobile object.
        /// </summary>
        SIMULATE = 0x4,
        /// <summary>
        /// Location changed event, the entity has been teleported, take heed.
        /// </summary>
        LOCATION_CHANGED = 0x8, // the entity was teleported, take heed
        /// <summary>
        /// An event has happened for the entity, check the SIMCONNECT_RECV_EXTERNAL_SIM_EVENT structure.
        /// </summary>
        EVENT = 0x10,
    };

    /// <summary>
    /// Kinds of facility list. The values count up from AIRPORT = 0 to TACAN = 4, so COUNT comes
    /// out as 5, the number of real kinds before it, and can bound a loop or size an array indexed
    /// by this enum.
    /// </summary>
    public enum SIMCONNECT_FACILITY_LIST_TYPE
    {
        AIRPORT         = 0,
        WAYPOINT,
        NDB,
        VOR,
        TACAN,
        COUNT
    };

    /// <summary>
    /// Has only the two end results, with COMPLETED = 0 and FAILED = 1.
    /// </summary>
    public enum SIMCONNECT_GOAL_RESOLUTION
    {
        COMPLETED       = 0,
        FAILED
    };

    /// <summary>
    /// GOAL_STATE adds a pending value in front, so GOAL_COMPLETED = 1 and GOAL_FAILED = 2. The
    /// same outcome has a different number here than in SIMCONNECT_GOAL_RESOLUTION, so a value
    /// can't be cast from one enum to the other.
    /// </summary>
    public enum SIMCONNECT_GOAL_STATE
    {
        GOAL_PENDING    = 0,
        GOAL_COMPLETED,
        GOAL_FAILED
    };

    //==================================================
    public enum SIMCONNECT_GROUND_INFO_ALT_FORMAT
    {
        /// <summary>
        /// Unit for altitudes in ground info data: METERS is 0 and FEET is 1.
        /// </summary>
        METERS          = 0,
        FEET        
    }

    //==================================================
    public enum SIMCONNECT_GROUND_INFO_LATLON_FORMAT
    {
        /// <summary>
        /// Unit for horizontal grid coordinates: RADIANS 0, DEGREES 1, METERS 2.
        /// </summary>
        RADIANS         = 0,
        DEGREES,
        METERS
    }

    //==================================================
    [Flags]
    public enum SIMCONNECT_GROUND_INFO_SOURCE_FLAG
    {
        /// <summary>
        /// Source flags start at bit 16 and move up one bit at a time, leaving the low 16 bits
        /// clear. For example, TERRAIN | PLATFORMS gives 0x00030000.
        /// </summary>
        TERRAIN         = 0x00010000,
        PLATFORMS       = 0x00020000,
        BATHYMETRY      = 0x00040000,
        IGNORE_WAVES    = 0x00080000,
        TERRAIN_AVG     = 0x00080000
    };

    //==================================================
    public enum SIMCONNECT_LANDING_TYPE
    {
        /// <summary>
        /// All three values are set explicitly, so the numbers exchanged with the simulator stay
        /// fixed even if members are reordered.
        /// </summary>
        ANY             = 0,
        FULL_STOP       = 1,
        TOUCHDOWN       = 2
    };

    public enum SIMCONNECT_LICENSE_TYPE
    {
        PERSONAL        = 0,
        PROFESSIONAL,
        PROFESSIONAL_PLUS,
        /// <summary>
        /// UNKNOWN is pinned at 3, which is also the value it would get by counting on from
        /// PROFESSIONAL_PLUS = 2.
        /// </summary>
        UNKNOWN         = 3
    };

    //==================================================
    public enum SIMCONNECT_MISSION_END
    {
        /// <summary>
        /// Ways a mission ends, numbered FAILED 0, CRASHED 1, SUCCEEDED 2.
        /// </summary>
        FAILED          = 0,
        CRASHED,
        SUCCEEDED
    }

    //==================================================
    public enum SIMCONNECT_MISSION_OBJECTIVE_STATUS
    {
        /// <summary>
        /// PENDING 0, PASSED 1, FAILED 2. This is the type of eMissionObjectiveStatus in
        /// SIMCONNECT_RECV_MISSION_OBJECTIVE.
        /// </summary>
        PENDING         = 0,
        PASSED,
        FAILED
    };

    //==================================================
    public enum SIMCONNECT_MISSION_OBJECT_TYPE
    {
        /// <summary>
        /// Values 0 to 3. SIMCONNECT_RECV_MISSION_OBJECT_COUNT carries one of these in
        /// eMissionObjectType beside dwCount.
        /// </summary>
        GOAL            = 0,
        MISSION_OBJECTIVE,
        FLIGHT_SEGMENT,
        LANDING_TRIGGER
    };

    //==================================================
    public enum SIMCONNECT_PERIOD
    {
        /// <summary>
        /// Numbered NEVER 0, ONCE 1, VISUAL_FRAME 2, SIM_FRAME 3, SECOND 4. Inserting a member
        /// before SECOND would shift the integers that travel with the request.
        /// </summary>
        NEVER           = 0,
        ONCE,
        VISUAL_FRAME,
        SIM_FRAME,
        SECOND
    }

    //==================================================
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_AIRPORT_LIST : SIMCONNECT_RECV_FACILITIES_LIST
    {
        /// <summary>
        /// Declared with one element, so the fixed layout reserves room for only a single
        /// SIMCONNECT_DATA_FACILITY_AIRPORT. The VariableSize attribute names dwArraySize as the
        /// count and the airport struct as the element type. As the only field declared here, the
        /// array follows all inherited fields in memory.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 1, ArraySubType = UnmanagedType.Struct)]
        [VariableSize(FixedType = typeof(SIMCONNECT_DATA_FACILITY_AIRPORT), CountMember = "dwArraySize")]
        public object[] rgData;
    }

    /// <summary>
    /// Pack = 1 places each field directly after the previous one with no alignment padding. The
    /// SIMCONNECT_RECV fields come first, then the two 4-byte uints.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_ASSIGNED_OBJECT_ID : SIMCONNECT_RECV
    {
        public uint dwRequestID;
        public uint dwObjectID;
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_ATTACHPOINT_DATA : SIMCONNECT_RECV
    {
        public uint dwRequestID;
        public uint dwObjectID;
        /// <summary>
        /// Local offset and rotation come before world position and rotation. Sequential layout
        /// maps by position, not by name, so swapping these declarations would misread the message.
        /// </summary>
        public SIMCONNECT_DATA_XYZ xyzLocalOffset; 
        public SIMCONNECT_DATA_PBH pbhLocalRotation;
        public SIMCONNECT_DATA_LATLONALT llaWorldPosition;
        public SIMCONNECT_DATA_PBH pbhWorldRotation;
    }

    //==================================================
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_CAMERA_6DOF : SIMCONNECT_RECV
    {
        /// <summary>
        /// Three float offsets in meters, then three float angles in degrees. At 4 bytes each, the
        /// six values take 24 bytes after dwRequestID.
        /// </summary>
        public uint dwRequestID;
        public float fDeltaXMeters;
        public float fDeltaYMeters;
        public float fDeltaZMeters;
        public float fPitchDeg;
        public float fBankDeg;
        public float fHeadingDeg;
    }

    //==================================================
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_CAMERA_FOV : SIMCONNECT_RECV
    {
        public uint dwRequestID;
        /// <summary>
        /// Two 4-byte floats follow dwRequestID directly.
        /// </summary>
        public float fHorizontalFov;
        public float fVerticalFov;
    }

    //==================================================
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_CAMERA_SENSOR_MODE : SIMCONNECT_RECV
    {
        public uint dwRequestID;
        /// <summary>
        /// The enum is marshalled as its underlying integer, so its numbers must match the ones in
        /// the message.
        /// </summary>
        public SIMCONNECT_CAMERA_SENSOR_MODE eSensorMode;
    }

    //==================================================
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_CAMERA_WINDOW_POSITION : SIMCONNECT_RECV
    {
        public uint dwRequestID;
        /// <summary>
        /// Unsigned 4-byte coordinates, laid out right after dwRequestID.
        /// </summary>
        public uint dwXPosition;
        public uint dwYPosition;
    }

    //==================================================
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_CAMERA_WINDOW_SIZE : SIMCONNECT_RECV
    {
        public uint dwRequestID;
        /// <summary>
        /// Width and height as unsigned 4-byte values, in that order.
        /// </summary>
        public uint dwWidth;
        public uint dwHeight;
    }

    //==================================================
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_CLOUD_STATE : SIMCONNECT_RECV
    {
        public uint dwRequestID;
        /// <summary>
        /// Element count for rgbData, named by its VariableSize attribute. The array itself is
        /// declared with one byte, so the fixed layout always reserves that one byte, even when
        /// this count is 0.
        /// </summary>
        public uint dwArraySize;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 1, ArraySubType = UnmanagedType.Struct)]
        [VariableSize(FixedType = typeof(byte), CountMember = "dwArraySize")]
        public object[] rgbData;
    }

    // Base class for all external simulation events
    // All external events have the identifier of the external simulation and the instance ID of the entity wrapped by the external simulation man.
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_EXTERNAL_SIM_BASE : SIMCONNECT_RECV
    {
        /// <summary>
        /// A Guid is 16 bytes, so dwObjectID starts 16 bytes after the SIMCONNECT_RECV fields. Each
        /// external-sim class below appends its own fields after these two.
        /// </summary>
        public Guid        guidExternalSimID;     // GUID of the external simulation.
        public uint        dwObjectID;
    };

    // The external sim has been created, it will only receive this event once when it is instantiated.
    // Use this event to set any data and resource you require.
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_EXTERNAL_SIM_CREATE : SIMCONNECT_RECV_EXTERNAL_SIM_BASE
    {
        public uint        dwExternalSimVarCount; // the number of variables you asked for in the external_simulation.xml
        public uint        dwExternalSimVarBase;  // will be SIMCONNECT_EXTERNALSIM_FIRST_RECOGNIZED_VAR_ID or 0
        /// <summary>
        /// SizeConst = 1 reserves only one character in the fixed layout. The VariableSize mark
        /// flags this text as running past that single character.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 1)]
        [VariableSize]
        public string    szExternalSimData;
    };

    // The external sim will receive this event when an event has happened for its entity.
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_EXTERNAL_SIM_EVENT : SIMCONNECT_RECV_EXTERNAL_SIM_BASE
    {
        public uint            uEventID;  // Typically an input event
        public uint            dwData;     // Can be an XML event or a keyboard event
    }

	/// <summary>
	/// The three position doubles take 24 bytes. Then come two 4-byte ints used as flags, where
	/// zero is false.
	/// </summary>
	[StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_EXTERNAL_SIM_LOCATION_CHANGED : SIMCONNECT_RECV_EXTERNAL_SIM_BASE
    {
        public double      fLatRadians;    // latitude in radians
        public double      fLonRadians;    // longitude in radians
        public double      fAltMeters;     // altitude in meters
        public int         bPlaceOnGround; // should be zero (unless you called SetEntityPosition with bPlaceOnGround TRUE!)
        public int         bZeroSpeed;     // should be zero. See SetEntitySpeed for epxlanation of how this works.
    }

	[StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_EXTERNAL_SIM_SIMULATE : SIMCONNECT_RECV_EXTERNAL_SIM_BASE
    {
        // The simulate callback only gets called if you've called SetMobileObjectPosition and asked for the particular state variable we are indicating in 
        // SIMCONNECT_RECV_EXTERNAL_SIM_SIMULATE.dwDefineID.
        // The size and content of SIMCONNECT_RECV_EXTERNAL_SIM_SIMULATE.dwData depends on how you've called.
        public double      fDeltaTime;     // time since last mobile object update, in seconds
        public int         bShouldSimulate;// don't do anything if this is FALSE
        public uint        dwDefineID;     // if not zero then use the associated marshalling data and use dwData to return the results of the marshalling operations
        public uint        dwDefineCount;  // Will contain 1 unless more than one define was passed into SetMobileObjectPosition
        /// <summary>
        /// Unlike the other variable arrays here, the element type is taken through TypeMember from
        /// dwDefineID, and the attribute names no count member. dwDefineCount is the field just
        /// before this array.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 1, ArraySubType = UnmanagedType.Struct)]
        [VariableSize(TypeMember = "dwDefineID", CountMember = "")]
        public object[] dwData;
    }

    //==================================================
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_FLIGHT_SEGMENT : SIMCONNECT_RECV
    {
        /// <summary>
        /// Two 16-byte Guids sit between the uint fields. With Pack = 1, dwParameterCount begins 36
        /// bytes after the base fields (4 + 16 + 16).
        /// </summary>
        public uint dwRequestID;
        public Guid guidInstanceID;
        public Guid guidSegmentGoalID;
        public uint dwParameterCount;
        public uint dwTotalRangeCount;
    }

    //==================================================
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_GOAL : SIMCONNECT_RECV
    {
        public uint dwRequestID;
        public Guid guidInstanceID;
        /// <summary>
        /// A 4-byte int flag, where nonzero is true.
        /// </summary>
        public int isOptional;
        public uint dwOrder;
        public uint dwPointValue;
        public SIMCONNECT_GOAL_STATE eGoalState;
        public uint dwChildGoalCount;
        /// <summary>
        /// Each of the three texts is an inline buffer of 260 one-byte characters under the default
        /// ANSI char set, 780 bytes in all. A string holds at most 259 characters plus its
        /// terminating null.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]
        public string szGoalText;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]
        public string szGoalSucceededText;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]
        public string szGoalFailedText;
    }

    //==================================================
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_GOAL_PAIR : SIMCONNECT_RECV
    {
        public uint dwRequestID;
        /// <summary>
        /// Child Guid comes first, then parent; swapping the declarations would swap the meaning of
        /// the two 16-byte values.
        /// </summary>
        public Guid guidChildInstanceID;
        public Guid guidParentInstanceID;
    }

    //==================================================
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_GROUND_INFO : SIMCONNECT_RECV
    {
        public uint dwRequestID;
        public uint dwGridWidth;    // Width of the data grid
        public uint dwGridHeight;   // Height of the data grid
        /// <summary>
        /// Element count for rgData, as named by the VariableSize attribute on that array.
        /// </summary>
        public uint dwArraySize;
        public uint dwFlags;
        public int bNotAllValid;
        /// <summary>
        /// The six 4-byte fields before this array place it 24 bytes after the base fields. Its
        /// element type is SIMCONNECT_DATA_GROUND_INFO, and the count is read from dwArraySize.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 1, ArraySubType = UnmanagedType.Struct)]
        [VariableSize(FixedType = typeof(SIMCONNECT_DATA_GROUND_INFO), CountMember = "dwArraySize")]
        public object[] rgData;
    }

    //==================================================
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_JOYSTICK_DEVICE_INFO : SIMCONNECT_RECV
    {
        public uint dwRequestID;
        public uint dwArraySize;
        /// <summary>
        /// Same one-element pattern: entries of SIMCONNECT_DATA_JOYSTICK_DEVICE_INFO, counted by
        /// dwArraySize.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 1, ArraySubType = UnmanagedType.Struct)]
        [VariableSize(FixedType = typeof(SIMCONNECT_DATA_JOYSTICK_DEVICE_INFO), CountMember = "dwArraySize")]
        public object[] rgData;
    }

    //==================================================
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_LANDING_INFO : SIMCONNECT_RECV
    {
        public uint dwRequestID;
        public Guid LandingTriggerInstanceID;
        /// <summary>
        /// Marshalled as the enum's 4-byte int. The three doubles follow with no padding, at
        /// offsets 24, 32 and 40 after the base fields (4 + 16 + 4 = 24).
        /// </summary>
        public SIMCONNECT_LANDING_TYPE LandingType;
        public double Latitude;
        public double Longitude;
        public double Altitude;
    }

    //==================================================
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_LANDING_TRIGGER_INFO : SIMCONNECT_RECV
    {
        public uint dwRequestID;
        public Guid landingTriggerInstanceID;
        /// <summary>
        /// Signed 4-byte count, placed right after the 16-byte Guid.
        /// </summary>
        public int landingsCount;
    }

    //==================================================
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_MISSION_OBJECTIVE : SIMCONNECT_RECV
    {
        public uint dwRequestID;
        public Guid guidInstanceID;
        public int isOptional;
        /// <summary>
        /// Like isOptional, a 4-byte int flag, where nonzero is true.
        /// </summary>
        public int isObjectivePassed;
        public SIMCONNECT_MISSION_OBJECTIVE_STATUS eMissionObjectiveStatus;
        public uint dwPassValue;
        public uint dwCurrentScore;
        public uint dwTotalPossiblePoints;
        public uint dwPointValue;
        public uint dwOrder;
        public uint dwChildGoalCount;
        /// <summary>
        /// A 260-byte ANSI buffer at the end of the message, holding at most 259 characters and a
        /// null.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]
        public string szMissionObjectiveText;
    }

    //==================================================
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_MISSION_OBJECT_COUNT : SIMCONNECT_RECV
    {
        public uint dwRequestID;
        public SIMCONNECT_MISSION_OBJECT_TYPE eMissionObjectType;
        public uint dwCount;
    }

    //==================================================
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_MOBILE_SCENERY_DATA : SIMCONNECT_RECV
    {
        public uint dwRequestID;
        public Guid guidInstanceID;
        public SIMCONNECT_DATA_LATLONALT llaWorldPosition;
        public SIMCONNECT_DATA_PBH pbhWorldRotation;
        public int isOnGround;
        public double speedKnots;
        /// <summary>
        /// Mixed widths are packed with no gaps: the 4-byte int, an 8-byte double, a 4-byte float
        /// and a 4-byte uint, in that order.
        /// </summary>
        public float scale;
        public uint dwObjectID;
    }

    //==================================================
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_MOBILE_SCENERY_IN_RADIUS : SIMCONNECT_RECV
    {
        public uint dwRequestID;
        public uint dwArraySize;
        /// <summary>
        /// Entries of SIMCONNECT_DATA_MOBILE_SCENERY_INFO, counted by dwArraySize.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 1, ArraySubType = UnmanagedType.Struct)]
        [VariableSize(FixedType = typeof(SIMCONNECT_DATA_MOBILE_SCENERY_INFO), CountMember = "dwArraySize")]
        public object[] rgData;
    }

    //==================================================
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_NDB_LIST : SIMCONNECT_RECV_FACILITIES_LIST
    {
        /// <summary>
        /// Same pattern as the airport list, with SIMCONNECT_DATA_FACILITY_NDB elements. It is the
        /// only field declared here, so it follows the inherited fields.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 1, ArraySubType = UnmanagedType.Struct)]
        [VariableSize(FixedType = typeof(SIMCONNECT_DATA_FACILITY_NDB), CountMember = "dwArraySize")]
        public object[] rgData;
    }

    //==================================================
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_OBSERVER_DATA : SIMCONNECT_RECV
    {
        public uint dwRequestID;
        /// <summary>
        /// A 128-character inline buffer, holding at most 127 characters plus the null.
        /// ObserverData starts directly after its last byte.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 128)]
        public string szObserverName;
        public SIMCONNECT_DATA_OBSERVER ObserverData;
    }

    //==================================================
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_PARAMETER_RANGE : SIMCONNECT_RECV
    {
        public uint dwRequestID;
        public uint dwExceededCount;
        public uint dwMaxOverMeasured;
        public uint dwMinUnderMeasured;
        public Guid guidFlightSegmentID;
        /// <summary>
        /// Red, green and blue each take a full 4-byte uint rather than one byte.
        /// </summary>
        public uint dwColorRedComponent;
        public uint dwColorGreenComponent;
        public uint dwColorBlueComponent;
        /// <summary>
        /// Three 260-byte ANSI buffers, 780 bytes in all, which end the message.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]
        public string szRangeName;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]
        public string szParameterName;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]
        public string szParameterUnitsString;
    }

    //==================================================
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_RECORDING_BOOKMARK_INFO : SIMCONNECT_RECV
    {
        public uint dwRequestID;
        /// <summary>
        /// With Pack = 1, the double begins 4 bytes after the start of dwRequestID, not at the
        /// 8-byte boundary alignment would otherwise give.
        /// </summary>
        public double timeStamp;
        public uint bookmarkIndex;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]
        public string szTitle;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]
        public string szRecordingFilename;
    }

    //==================================================
    [StructLayout(LayoutKind.Sequential, Pack = 1, CharSet = CharSet.Unicode)]
    public class SIMCONNECT_RECV_RECORDING_BOOKMARK_INFO_W : SIMCONNECT_RECV
    {
        /// <summary>
        /// CharSet.Unicode turns each ByValTStr into 260 two-byte UTF-16 characters, 520 bytes
        /// each, against 260 bytes in SIMCONNECT_RECV_RECORDING_BOOKMARK_INFO. The other fields
        /// match, so the class used must agree with the character width of the message.
        /// </summary>
        public uint dwRequestID;
        public double timeStamp;
        public uint bookmarkIndex;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]
        public string szTitle;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]
        public string szRecordingFilename;
    }

    //==================================================
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_RECORDING_INFO : SIMCONNECT_RECV
    {
        public uint dwRequestID;
        public double startTime;
        public double endTime;
        /// <summary>
        /// A 4-byte count that comes right after the two doubles.
        /// </summary>
        public uint bookmarkCount;
        /// <summary>
        /// Four ANSI buffers of 260 bytes, so the text fields take 1040 bytes.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]
        public string szTitle;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]
        public string szDescription;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]
        public string szUserContainerTitle;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]
        public string szFilename;
    }

    //==================================================
    [StructLayout(LayoutKind.Sequential, Pack = 1, CharSet = CharSet.Unicode)]
    public class SIMCONNECT_RECV_RECORDING_INFO_W : SIMCONNECT_RECV
    {
        /// <summary>
        /// The Unicode counterpart of SIMCONNECT_RECV_RECORDING_INFO: the four 260-character
        /// buffers take 2080 bytes here instead of 1040.
        /// </summary>
        public uint dwRequestID;
        public double startTime;
        public double endTime;
        public uint bookmarkCount;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]
        public string szTitle;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]
        public string szDescription;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]
        public string szUserContainerTitle;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]
        public string szFilename;
    }

    //==================================================
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_RESERVED_KEY : SIMCONNECT_RECV
    {
        /// <summary>
        /// Inline buffers of 30 and 50 characters, with no request ID in front. They hold at most
        /// 29 and 49 characters with their terminating null.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 30)]
        public string szChoiceReserved;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 50)]
        public string szReservedKey;
    }

    //==================================================
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_SCENERY_COMPLEXITY : SIMCONNECT_RECV
    {
        public uint dwRequestID;
        /// <summary>
        /// A single unsigned 4-byte value after the request ID.
        /// </summary>
        public uint dwSceneryComplexity;
    }

    //==================================================
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_SESSION_DURATION : SIMCONNECT_RECV
    {
        public uint dwRequestID;
        /// <summary>
        /// The 8-byte double sits right after the 4-byte request ID with no padding.
        /// </summary>
        public double dSessionDuration;
    }

    //==================================================
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_SHADOW_FLAGS : SIMCONNECT_RECV
    {
        public uint dwRequestID;
        /// <summary>
        /// A 4-byte unsigned flags value, kept as a plain uint rather than an enum.
        /// </summary>
        public uint dwShadowFlags;
    }

    //==================================================
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_SYNCHRONOUS_BLOCK : SIMCONNECT_RECV
    {
        public uint dwRequestID;
        /// <summary>
        /// Flags are a plain uint; no enum is declared for them in these types.
        /// </summary>
        public uint dwFlags;
    }

    //==================================================
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_SYSTEM_STATE : SIMCONNECT_RECV
    {
        /// <summary>
        /// The layout always carries all three slots: an integer, a float, and a 260-byte ANSI
        /// string that holds at most 259 characters.
        /// </summary>
        public uint dwRequestID;
        public uint dwInteger;
        public float fFloat;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]
        public string szString;
    }
}
