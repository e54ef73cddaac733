namespace MibeLix.Prepar3D.SimConnect
{
    using System;
    using System.Collections.Generic;
    using System.Runtime.InteropServices;
    using System.Text;
    using System.Threading;

    //==================================================
    // The members of SimConnect that take strings or objects, the constructor and the receive
    // path, and the message classes, structures and enumerations the other files name.
    //==================================================

    public partial class SimConnect
    {
        /// <summary>
        /// Opens the connection. When messages are waiting, the native library posts
        /// UserEventWin32 to hWnd (or signals hEventHandle); ReceiveMessage then dispatches them.
        /// A failed open throws through Marshal.ThrowExceptionForHR, as every request does.
        /// </summary>
        public unsafe SimConnect(string szName, IntPtr hWnd, UInt32 UserEventWin32, WaitHandle hEventHandle, UInt32 ConfigIndex)
        {
            m_RECVStructs = new Dictionary<UInt32, Type>();
            m_RegisteredStructs = new Dictionary<Type, Dictionary<UInt32, Type>>();
            // The ids follow the cases of OnReceiveMessage; 0 and 3 carry the bare header.
            RegisterRECVStruct<SIMCONNECT_RECV>(0);
            RegisterRECVStruct<SIMCONNECT_RECV_EXCEPTION>(1);
            RegisterRECVStruct<SIMCONNECT_RECV_OPEN>(2);
            RegisterRECVStruct<SIMCONNECT_RECV>(3);
            RegisterRECVStruct<SIMCONNECT_RECV_EVENT>(4);
            RegisterRECVStruct<SIMCONNECT_RECV_EVENT_OBJECT_ADDREMOVE>(5);
            RegisterRECVStruct<SIMCONNECT_RECV_EVENT_FILENAME>(6);
            RegisterRECVStruct<SIMCONNECT_RECV_EVENT_FRAME>(7);
            RegisterRECVStruct<SIMCONNECT_RECV_SIMOBJECT_DATA>(8);
            RegisterRECVStruct<SIMCONNECT_RECV_SIMOBJECT_DATA_BYTYPE>(9);
            RegisterRECVStruct<SIMCONNECT_RECV_WEATHER_OBSERVATION>(10);
            RegisterRECVStruct<SIMCONNECT_RECV_CLOUD_STATE>(11);
            RegisterRECVStruct<SIMCONNECT_RECV_ASSIGNED_OBJECT_ID>(12);
            RegisterRECVStruct<SIMCONNECT_RECV_RESERVED_KEY>(13);
            RegisterRECVStruct<SIMCONNECT_RECV_CUSTOM_ACTION>(14);
            RegisterRECVStruct<SIMCONNECT_RECV_SYSTEM_STATE>(15);
            RegisterRECVStruct<SIMCONNECT_RECV_CLIENT_DATA>(0x10);
            RegisterRECVStruct<SIMCONNECT_RECV_EVENT_WEATHER_MODE>(0x11);
            RegisterRECVStruct<SIMCONNECT_RECV_AIRPORT_LIST>(0x12);
            RegisterRECVStruct<SIMCONNECT_RECV_VOR_LIST>(0x13);
            RegisterRECVStruct<SIMCONNECT_RECV_NDB_LIST>(0x14);
            RegisterRECVStruct<SIMCONNECT_RECV_WAYPOINT_LIST>(0x15);
            RegisterRECVStruct<SIMCONNECT_RECV_EVENT_MULTIPLAYER_SERVER_STARTED>(0x16);
            RegisterRECVStruct<SIMCONNECT_RECV_EVENT_MULTIPLAYER_CLIENT_STARTED>(0x17);
            RegisterRECVStruct<SIMCONNECT_RECV_EVENT_MULTIPLAYER_SESSION_ENDED>(0x18);
            RegisterRECVStruct<SIMCONNECT_RECV_EVENT_RACE_END>(0x19);
            RegisterRECVStruct<SIMCONNECT_RECV_EVENT_RACE_LAP>(0x1a);
            RegisterRECVStruct<SIMCONNECT_RECV_OBSERVER_DATA>(0x1b);
            RegisterRECVStruct<SIMCONNECT_RECV_GROUND_INFO>(0x1c);
            RegisterRECVStruct<SIMCONNECT_RECV_SYNCHRONOUS_BLOCK>(0x1d);
            RegisterRECVStruct<SIMCONNECT_RECV_EXTERNAL_SIM_CREATE>(0x1e);
            RegisterRECVStruct<SIMCONNECT_RECV_EXTERNAL_SIM_DESTROY>(0x1f);
            RegisterRECVStruct<SIMCONNECT_RECV_EXTERNAL_SIM_SIMULATE>(0x20);
            RegisterRECVStruct<SIMCONNECT_RECV_EXTERNAL_SIM_LOCATION_CHANGED>(0x21);
            RegisterRECVStruct<SIMCONNECT_RECV_EXTERNAL_SIM_EVENT>(0x22);
            RegisterRECVStruct<SIMCONNECT_RECV_EVENT_WEAPON>(0x23);
            RegisterRECVStruct<SIMCONNECT_RECV_EVENT_COUNTERMEASURE>(0x24);
            RegisterRECVStruct<SIMCONNECT_RECV_EVENT_OBJECT_DAMAGED_BY_WEAPON>(0x25);
            RegisterRECVStruct<SIMCONNECT_RECV_VERSION>(0x26);
            RegisterRECVStruct<SIMCONNECT_RECV_SCENERY_COMPLEXITY>(0x27);
            RegisterRECVStruct<SIMCONNECT_RECV_SHADOW_FLAGS>(0x28);
            RegisterRECVStruct<SIMCONNECT_RECV_TACAN_LIST>(0x29);
            RegisterRECVStruct<SIMCONNECT_RECV_CAMERA_6DOF>(0x2a);
            RegisterRECVStruct<SIMCONNECT_RECV_CAMERA_FOV>(0x2b);
            RegisterRECVStruct<SIMCONNECT_RECV_CAMERA_SENSOR_MODE>(0x2c);
            RegisterRECVStruct<SIMCONNECT_RECV_CAMERA_WINDOW_POSITION>(0x2d);
            RegisterRECVStruct<SIMCONNECT_RECV_CAMERA_WINDOW_SIZE>(0x2e);
            RegisterRECVStruct<SIMCONNECT_RECV_MISSION_OBJECT_COUNT>(0x2f);
            RegisterRECVStruct<SIMCONNECT_RECV_GOAL>(0x30);
            RegisterRECVStruct<SIMCONNECT_RECV_MISSION_OBJECTIVE>(0x31);
            RegisterRECVStruct<SIMCONNECT_RECV_FLIGHT_SEGMENT>(0x32);
            RegisterRECVStruct<SIMCONNECT_RECV_PARAMETER_RANGE>(0x33);
            RegisterRECVStruct<SIMCONNECT_RECV_FLIGHT_SEGMENT_READY_FOR_GRADING>(0x34);
            RegisterRECVStruct<SIMCONNECT_RECV_GOAL_PAIR>(0x35);
            RegisterRECVStruct<SIMCONNECT_RECV_EVENT_FLIGHT_ANALYSIS_DIAGRAMS>(0x36);
            RegisterRECVStruct<SIMCONNECT_RECV_LANDING_TRIGGER_INFO>(0x37);
            RegisterRECVStruct<SIMCONNECT_RECV_LANDING_INFO>(0x38);
            RegisterRECVStruct<SIMCONNECT_RECV_SESSION_DURATION>(0x39);
            RegisterRECVStruct<SIMCONNECT_RECV_ATTACHPOINT_DATA>(0x3a);
            RegisterRECVStruct<SIMCONNECT_RECV_PLAYBACK_STATE_CHANGED>(0x3b);
            RegisterRECVStruct<SIMCONNECT_RECV_RECORDER_STATE_CHANGED>(0x3c);
            RegisterRECVStruct<SIMCONNECT_RECV_RECORDING_INFO>(0x3d);
            RegisterRECVStruct<SIMCONNECT_RECV_RECORDING_BOOKMARK_INFO>(0x3e);
            RegisterRECVStruct<SIMCONNECT_RECV_TRAFFIC_SETTINGS>(0x3f);
            RegisterRECVStruct<SIMCONNECT_RECV_JOYSTICK_DEVICE_INFO>(0x40);
            RegisterRECVStruct<SIMCONNECT_RECV_MOBILE_SCENERY_IN_RADIUS>(0x41);
            RegisterRECVStruct<SIMCONNECT_RECV_MOBILE_SCENERY_DATA>(0x42);
            RegisterRECVStruct<SIMCONNECT_RECV_EVENT_64>(0x43);
            RegisterRECVStruct<SIMCONNECT_RECV_EVENT_TEXT>(0x44);
            RegisterRECVStruct<SIMCONNECT_RECV_EVENT_TEXT_DESTROYED>(0x45);
            RegisterRECVStruct<SIMCONNECT_RECV_RECORDING_INFO_W>(0x46);
            RegisterRECVStruct<SIMCONNECT_RECV_RECORDING_BOOKMARK_INFO_W>(0x47);
            RegisterRECVStruct<SIMCONNECT_RECV_SYSTEM_STATE_W>(0x48);
            RegisterRECVStruct<SIMCONNECT_RECV_EVENT_FILENAME_W>(0x49);

            void* handle = null;
            void* hEvent = (hEventHandle == null) ? null : hEventHandle.SafeWaitHandle.DangerousGetHandle().ToPointer();
            fixed (byte* name = Ansi(szName))
            {
                Check(Module1.SimConnect_Open(&handle, (sbyte*)name, hWnd.ToPointer(), UserEventWin32, hEvent, ConfigIndex));
            }
            __hSimConnect = new IntPtr(handle);
        }

        /// <summary>
        /// Finalizer path of Dispose(false): closes the native handle if nobody disposed it.
        /// </summary>
        ~SimConnect()
        {
            this.Dispose(false);
        }

        /// <summary>
        /// Native strings are ANSI and end with a zero byte.
        /// </summary>
        private static byte[] Ansi(string s)
        {
            return Encoding.Default.GetBytes((s ?? "") + "\0");
        }

        private void Check(Int32 hr)
        {
            if (hr < 0)
            {
                Marshal.ThrowExceptionForHR(hr);
            }
            GC.KeepAlive(this);
        }

        public unsafe void AddToDataDefinition(Enum DefineID, string DatumName, string UnitsName, SIMCONNECT_DATATYPE DatumType, float fEpsilon, UInt32 DatumID)
        {
            fixed (byte* datum = Ansi(DatumName), units = Ansi(UnitsName))
            {
                Check(Module1.SimConnect_AddToDataDefinition(__hSimConnect.ToPointer(), Convert.ToUInt32(DefineID), (sbyte*)datum, (sbyte*)units, (global::SIMCONNECT_DATATYPE)DatumType, fEpsilon, DatumID));
            }
        }

        public unsafe void RequestSystemState(Enum RequestID, string szState)
        {
            fixed (byte* state = Ansi(szState))
            {
                Check(Module1.SimConnect_RequestSystemState(__hSimConnect.ToPointer(), Convert.ToUInt32(RequestID), (sbyte*)state));
            }
        }

        public unsafe void WeatherSetObservation(UInt32 Seconds, string szMETAR)
        {
            fixed (byte* metar = Ansi(szMETAR))
            {
                Check(Module1.SimConnect_WeatherSetObservation(__hSimConnect.ToPointer(), Seconds, (sbyte*)metar));
            }
        }

        public unsafe void WeatherSetModeTheme(string szThemeName)
        {
            fixed (byte* theme = Ansi(szThemeName))
            {
                Check(Module1.SimConnect_WeatherSetModeTheme(__hSimConnect.ToPointer(), (sbyte*)theme));
            }
        }

        public unsafe void WeatherRequestObservationAtStation(Enum RequestID, string szICAO)
        {
            fixed (byte* icao = Ansi(szICAO))
            {
                Check(Module1.SimConnect_WeatherRequestObservationAtStation(__hSimConnect.ToPointer(), Convert.ToUInt32(RequestID), (sbyte*)icao));
            }
        }

        public unsafe void WeatherCreateStation(Enum RequestID, string szICAO, string szName, float lat, float lon, float alt)
        {
            fixed (byte* icao = Ansi(szICAO), name = Ansi(szName))
            {
                Check(Module1.SimConnect_WeatherCreateStation(__hSimConnect.ToPointer(), Convert.ToUInt32(RequestID), (sbyte*)icao, (sbyte*)name, lat, lon, alt));
            }
        }

        public unsafe void WeatherRemoveStation(Enum RequestID, string szICAO)
        {
            fixed (byte* icao = Ansi(szICAO))
            {
                Check(Module1.SimConnect_WeatherRemoveStation(__hSimConnect.ToPointer(), Convert.ToUInt32(RequestID), (sbyte*)icao));
            }
        }

        public unsafe void MenuAddItem(string szMenuItem, Enum MenuEventID, UInt32 dwData)
        {
            fixed (byte* item = Ansi(szMenuItem))
            {
                Check(Module1.SimConnect_MenuAddItem(__hSimConnect.ToPointer(), (sbyte*)item, Convert.ToUInt32(MenuEventID), dwData));
            }
        }

        public unsafe void MenuAddSubItem(Enum MenuEventID, string szMenuItem, Enum SubMenuEventID, UInt32 dwData)
        {
            fixed (byte* item = Ansi(szMenuItem))
            {
                Check(Module1.SimConnect_MenuAddSubItem(__hSimConnect.ToPointer(), Convert.ToUInt32(MenuEventID), (sbyte*)item, Convert.ToUInt32(SubMenuEventID), dwData));
            }
        }

        /// <summary>
        /// A string goes as ANSI text with its zero byte; any other object is marshalled with
        /// MarshalObjectToPtr and the buffer is freed after the call.
        /// </summary>
        public unsafe void Text(SIMCONNECT_TEXT_TYPE type, float fTimeSeconds, Enum EventID, object pDataSet)
        {
            string s = pDataSet as string;
            if (s != null)
            {
                byte[] text = Ansi(s);
                fixed (byte* p = text)
                {
                    Check(Module1.SimConnect_Text(__hSimConnect.ToPointer(), (global::SIMCONNECT_TEXT_TYPE)type, fTimeSeconds, Convert.ToUInt32(EventID), (UInt32)text.Length, p));
                }
                return;
            }
            UInt32 size = 0;
            void* data = MarshalObjectToPtr(pDataSet, &size);
            try
            {
                Check(Module1.SimConnect_Text(__hSimConnect.ToPointer(), (global::SIMCONNECT_TEXT_TYPE)type, fTimeSeconds, Convert.ToUInt32(EventID), size, data));
            }
            finally
            {
                Marshal.FreeHGlobal(new IntPtr(data));
            }
        }

        /// <summary>
        /// Writes obj into pBuff: the fixed part as its marshalled layout, then the variable tail
        /// (ANSI text, or the array elements back to back) from the variable field's offset. No
        /// byte is written past dwSize.
        /// </summary>
        internal unsafe void MarshalObjectToPtr(object obj, byte* pBuff, UInt32 dwSize)
        {
            StructInfo info = MarshalGetStructInfo(obj.GetType());
            Marshal.StructureToPtr(obj, new IntPtr(pBuff), false);
            if (info.varField != null)
            {
                byte* pTail = pBuff + info.cbVarFieldOffset;
                byte* pEnd = pBuff + dwSize;
                object value = info.varField.GetValue(obj);
                if (value is string)
                {
                    byte[] text = Ansi((string)value);
                    Marshal.Copy(text, 0, new IntPtr(pTail), (int)Math.Min(text.Length, pEnd - pTail));
                }
                else if (value is object[])
                {
                    foreach (object item in (object[])value)
                    {
                        Int32 cb = Marshal.SizeOf(item);
                        if (pTail + cb > pEnd)
                        {
                            break;
                        }
                        Marshal.StructureToPtr(item, new IntPtr(pTail), false);
                        pTail += cb;
                    }
                }
            }
            GC.KeepAlive(this);
        }

        /// <summary>
        /// Hands every waiting message to pfcnDispatch, in the order they came. A Close or Dispose
        /// asked for by a handler meanwhile stops the loop and runs once the outermost dispatch
        /// ends.
        /// </summary>
        private unsafe void ReceiveDispatch(SignalProcDelegate pfcnDispatch)
        {
            Boolean outer = __bInDispatch;
            __bInDispatch = true;
            try
            {
                void* pData;
                UInt32 cbData;
                while (!__bDeleteThis && !__bFinalizeThis && __hSimConnect != IntPtr.Zero
                    && Module1.SimConnect_GetNextDispatch(__hSimConnect.ToPointer(), &pData, &cbData) >= 0)
                {
                    pfcnDispatch(MarshalPtrToRecv(pData), cbData);
                }
            }
            finally
            {
                __bInDispatch = outer;
            }
            if (!outer && (__bDeleteThis || __bFinalizeThis))
            {
                __bDeleteThis = false;
                __bFinalizeThis = false;
                this.Dispose();
            }
            GC.KeepAlive(pfcnDispatch);
        }

        /// <summary>
        /// Reads one native message into the RECV class registered for its id (the bare header for
        /// an unknown id). The variable field is read from its offset: a string up to its zero
        /// byte, an array as CountField elements (one when the class names no count) of FixedType,
        /// or of the struct registered for the id in TypeField.
        /// </summary>
        private unsafe SIMCONNECT_RECV MarshalPtrToRecv(void* pData)
        {
            Type type;
            if (!m_RECVStructs.TryGetValue(((UInt32*)pData)[2], out type))
            {
                type = typeof(SIMCONNECT_RECV);
            }
            SIMCONNECT_RECV recv = (SIMCONNECT_RECV)Marshal.PtrToStructure(new IntPtr(pData), type);
            StructInfo info = MarshalGetStructInfo(type);
            if (info.varField != null)
            {
                byte* pTail = (byte*)pData + info.cbVarFieldOffset;
                if (info.varField.FieldType == typeof(string))
                {
                    info.varField.SetValue(recv, Marshal.PtrToStringAnsi(new IntPtr(pTail)));
                }
                else
                {
                    Int32 count = (info.CountField == null) ? 1 : Convert.ToInt32(info.CountField.GetValue(recv));
                    object[] items = new object[count];
                    for (Int32 i = 0; i < count; i++)
                    {
                        items[i] = (info.TypeField != null)
                            ? MarshalRegisteredPtrToObject(type, Convert.ToUInt32(info.TypeField.GetValue(recv)), pTail)
                            : Marshal.PtrToStructure(new IntPtr(pTail), info.varFieldType);
                        pTail += Marshal.SizeOf(items[i]);
                    }
                    info.varField.SetValue(recv, items);
                }
            }
            return recv;
        }
    }

    //==================================================
    // Attribute
    //==================================================

    /// <summary>
    /// Marks the trailing field of a message whose length varies. FixedType is the element type
    /// of an array; TypeMember names the field holding the registered define id of the elements;
    /// CountMember names the field holding their count.
    /// </summary>
    [AttributeUsage(AttributeTargets.Field)]
    public class VariableSizeAttribute : Attribute
    {
        public Type FixedType;
        public string TypeMember = "";
        public string CountMember = "";
    }

    //==================================================
    // Enumerations
    //==================================================

    public enum SIMCONNECT_DATATYPE
    {
        INVALID,
        INT32,
        INT64,
        FLOAT32,
        FLOAT64,
        STRING8,
        STRING32,
        STRING64,
        STRING128,
        STRING256,
        STRING260,
        STRINGV,
        INITPOSITION,
        MARKERSTATE,
        WAYPOINT,
        LATLONALT,
        XYZ
    }

    public enum SIMCONNECT_TEXT_TYPE
    {
        SCROLL_BLACK,
        SCROLL_WHITE,
        SCROLL_RED,
        SCROLL_GREEN,
        SCROLL_BLUE,
        SCROLL_YELLOW,
        SCROLL_MAGENTA,
        SCROLL_CYAN,
        PRINT_BLACK = 0x100,
        PRINT_WHITE,
        PRINT_RED,
        PRINT_GREEN,
        PRINT_BLUE,
        PRINT_YELLOW,
        PRINT_MAGENTA,
        PRINT_CYAN,
        MENU = 0x200
    }

    /// <summary>
    /// The value of SIMCONNECT_RECV_EXCEPTION.dwException.
    /// </summary>
    public enum SIMCONNECT_EXCEPTION
    {
        NONE,
        ERROR,
        SIZE_MISMATCH,
        UNRECOGNIZED_ID,
        UNOPENED,
        VERSION_MISMATCH,
        TOO_MANY_GROUPS,
        NAME_UNRECOGNIZED,
        TOO_MANY_EVENT_NAMES,
        EVENT_ID_DUPLICATE,
        TOO_MANY_MAPS,
        TOO_MANY_OBJECTS,
        TOO_MANY_REQUESTS,
        WEATHER_INVALID_PORT,
        WEATHER_INVALID_METAR,
        WEATHER_UNABLE_TO_GET_OBSERVATION,
        WEATHER_UNABLE_TO_CREATE_STATION,
        WEATHER_UNABLE_TO_REMOVE_STATION
    }

    [Flags]
    public enum SIMCONNECT_DATA_REQUEST_FLAG
    {
        DEFAULT = 0,
        CHANGED = 0x1,
        TAGGED = 0x2
    }

    [Flags]
    public enum SIMCONNECT_EVENT_FLAG
    {
        DEFAULT = 0,
        FAST_REPEAT_TIMER = 0x1,
        SLOW_REPEAT_TIMER = 0x2,
        GROUPID_IS_PRIORITY = 0x10
    }

    public enum SIMCONNECT_DYNAMIC_FREQUENCY
    {
        OFF,
        LOW,
        MEDIUM,
        HIGH
    }

    public enum SIMCONNECT_CAMERA_SENSOR_MODE
    {
        NONE,
        IR,
        NVG
    }

    public enum SIMCONNECT_CLIENT_DATA_PERIOD
    {
        NEVER,
        ONCE,
        VISUAL_FRAME,
        ON_SET,
        SECOND
    }

    [Flags]
    public enum SIMCONNECT_CLIENT_DATA_REQUEST_FLAG
    {
        DEFAULT = 0,
        CHANGED = 0x1,
        TAGGED = 0x2
    }

    [Flags]
    public enum SIMCONNECT_CREATE_CLIENT_DATA_FLAG
    {
        DEFAULT = 0,
        READ_ONLY = 0x1
    }

    //==================================================
    // Data structures
    //==================================================

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public struct SIMCONNECT_DATA_XYZ
    {
        public double x;
        public double y;
        public double z;
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public struct SIMCONNECT_DATA_PBH
    {
        public float Pitch;
        public float Bank;
        public float Heading;
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public struct SIMCONNECT_DATA_LATLONALT
    {
        public double Latitude;
        public double Longitude;
        public double Altitude;
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public struct SIMCONNECT_DATA_OBSERVER
    {
        public SIMCONNECT_DATA_LATLONALT Position;
        public SIMCONNECT_DATA_PBH Rotation;
        public uint Regime;
        public int RotateOnTarget;
        public int FocusFixed;
        public float FocalLength;
        public float FieldOfViewH;
        public float FieldOfViewV;
        public float LinearStep;
        public float AngularStep;
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public struct SIMCONNECT_DATA_GROUND_INFO
    {
        public int bIsValid;
        public double fLat;
        public double fLon;
        public double fAlt;
        public double fNormalI;
        public double fNormalJ;
        public double fNormalK;
        public uint eSurfaceType;
        public uint eSurfaceCondition;
        public int bIsPlatform;
        public int bIsPlatformMoving;
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1, CharSet = CharSet.Ansi)]
    public struct SIMCONNECT_DATA_JOYSTICK_DEVICE_INFO
    {
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 256)]
        public string szName;
        public uint dwNumber;
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public struct SIMCONNECT_DATA_MOBILE_SCENERY_INFO
    {
        public Guid guidInstanceID;
        public uint dwObjectID;
        public SIMCONNECT_DATA_LATLONALT llaWorldPosition;
        public SIMCONNECT_DATA_PBH pbhWorldRotation;
        public int isOnGround;
        public double speedKnots;
        public float scale;
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1, CharSet = CharSet.Ansi)]
    public class SIMCONNECT_DATA_FACILITY_AIRPORT
    {
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 9)]
        public string Icao;
        public double Latitude;
        public double Longitude;
        public double Altitude;
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_DATA_FACILITY_WAYPOINT : SIMCONNECT_DATA_FACILITY_AIRPORT
    {
        public float fMagVar;
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_DATA_FACILITY_NDB : SIMCONNECT_DATA_FACILITY_WAYPOINT
    {
        public uint fFrequency;
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_DATA_FACILITY_VOR : SIMCONNECT_DATA_FACILITY_NDB
    {
        public uint Flags;
        public float fLocalizer;
        public double GlideLat;
        public double GlideLon;
        public double GlideAlt;
        public float fGlideSlopeAngle;
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_DATA_FACILITY_TACAN : SIMCONNECT_DATA_FACILITY_WAYPOINT
    {
    }

    //==================================================
    // Received messages
    //==================================================

    /// <summary>
    /// Header of every message: its size in bytes, the server's version and the message id.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV
    {
        public uint dwSize;
        public uint dwVersion;
        public uint dwID;
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_EXCEPTION : SIMCONNECT_RECV
    {
        public uint dwException;
        public uint dwSendID;
        public uint dwIndex;
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1, CharSet = CharSet.Ansi)]
    public class SIMCONNECT_RECV_OPEN : SIMCONNECT_RECV
    {
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 256)]
        public string szApplicationName;
        public uint dwApplicationVersionMajor;
        public uint dwApplicationVersionMinor;
        public uint dwApplicationBuildMajor;
        public uint dwApplicationBuildMinor;
        public uint dwSimConnectVersionMajor;
        public uint dwSimConnectVersionMinor;
        public uint dwSimConnectBuildMajor;
        public uint dwSimConnectBuildMinor;
        public uint dwReserved1;
        public uint dwReserved2;
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_EVENT : SIMCONNECT_RECV
    {
        public uint uGroupID;
        public uint uEventID;
        public uint dwData;
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_EVENT_64 : SIMCONNECT_RECV
    {
        public uint uGroupID;
        public uint uEventID;
        public ulong qwData;
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1, CharSet = CharSet.Ansi)]
    public class SIMCONNECT_RECV_EVENT_FILENAME : SIMCONNECT_RECV_EVENT
    {
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]
        public string szFileName;
        public uint dwFlags;
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1, CharSet = CharSet.Unicode)]
    public class SIMCONNECT_RECV_EVENT_FILENAME_W : SIMCONNECT_RECV_EVENT
    {
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]
        public string szFileName;
        public uint dwFlags;
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_EVENT_OBJECT_ADDREMOVE : SIMCONNECT_RECV_EVENT
    {
        public SIMCONNECT_SIMOBJECT_TYPE eObjType;
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_EVENT_FRAME : SIMCONNECT_RECV_EVENT
    {
        public float fFrameRate;
        public float fSimSpeed;
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_EVENT_WEATHER_MODE : SIMCONNECT_RECV_EVENT
    {
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_EVENT_MULTIPLAYER_SERVER_STARTED : SIMCONNECT_RECV_EVENT
    {
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_EVENT_MULTIPLAYER_CLIENT_STARTED : SIMCONNECT_RECV_EVENT
    {
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_EVENT_MULTIPLAYER_SESSION_ENDED : SIMCONNECT_RECV_EVENT
    {
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_EVENT_RACE_END : SIMCONNECT_RECV_EVENT
    {
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_EVENT_RACE_LAP : SIMCONNECT_RECV_EVENT
    {
        public uint dwLapIndex;
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_EVENT_WEAPON : SIMCONNECT_RECV_EVENT
    {
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_EVENT_COUNTERMEASURE : SIMCONNECT_RECV_EVENT
    {
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_EVENT_OBJECT_DAMAGED_BY_WEAPON : SIMCONNECT_RECV_EVENT
    {
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_EVENT_FLIGHT_ANALYSIS_DIAGRAMS : SIMCONNECT_RECV_EVENT
    {
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_EVENT_TEXT : SIMCONNECT_RECV_EVENT
    {
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_EVENT_TEXT_DESTROYED : SIMCONNECT_RECV_EVENT
    {
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_CUSTOM_ACTION : SIMCONNECT_RECV_EVENT
    {
        public Guid guidInstanceId;
        public uint dwWaitForCompletion;
    }

    /// <summary>
    /// dwData holds one element: the structure registered (RegisterDataDefineStruct) for
    /// dwDefineID, read from the datum bytes in the order the definition added them.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_SIMOBJECT_DATA : SIMCONNECT_RECV
    {
        public uint dwRequestID;
        public uint dwObjectID;
        public uint dwDefineID;
        public uint dwFlags;
        public uint dwentrynumber;
        public uint dwoutof;
        public uint dwDefineCount;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 1, ArraySubType = UnmanagedType.Struct)]
        [VariableSize(TypeMember = "dwDefineID", CountMember = "")]
        public object[] dwData;
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_SIMOBJECT_DATA_BYTYPE : SIMCONNECT_RECV_SIMOBJECT_DATA
    {
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_CLIENT_DATA : SIMCONNECT_RECV_SIMOBJECT_DATA
    {
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_FACILITIES_LIST : SIMCONNECT_RECV
    {
        public uint dwRequestID;
        public uint dwArraySize;
        public uint dwEntryNumber;
        public uint dwOutOf;
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1, CharSet = CharSet.Unicode)]
    public class SIMCONNECT_RECV_SYSTEM_STATE_W : SIMCONNECT_RECV
    {
        public uint dwRequestID;
        public uint dwInteger;
        public float fFloat;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]
        public string szString;
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_VERSION : SIMCONNECT_RECV
    {
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_EXTERNAL_SIM_DESTROY : SIMCONNECT_RECV_EXTERNAL_SIM_BASE
    {
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_FLIGHT_SEGMENT_READY_FOR_GRADING : SIMCONNECT_RECV
    {
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_PLAYBACK_STATE_CHANGED : SIMCONNECT_RECV
    {
    }

    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public class SIMCONNECT_RECV_RECORDER_STATE_CHANGED : SIMCONNECT_RECV
    {
    }
}
