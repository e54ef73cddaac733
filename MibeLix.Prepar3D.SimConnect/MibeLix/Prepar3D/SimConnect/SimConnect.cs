/*
 * Wraps a native connection handle in a managed class that sends requests and dispatches replies
 * as typed events. Each public request method converts any enum identifiers to UInt32 with
 * Convert.ToUInt32 and calls the matching Module1.SimConnect_* function with __hSimConnect. A
 * negative HRESULT from that call becomes an exception through Marshal.ThrowExceptionForHR, and
 * the instance is kept reachable until the call has returned. Incoming traffic flows the other
 * way: ReceiveMessage hands OnReceiveMessage to ReceiveDispatch, and OnReceiveMessage picks one
 * typed event per message dwID and raises it. Struct registries map a receive type and define ID
 * to the managed type that MarshalRegisteredPtrToObject builds, while MarshalSizeOf and
 * MarshalGetStructInfo size objects that end in a variable-length string or array. Close and the
 * public Dispose only set a flag while __bInDispatch is true; otherwise they close the handle once
 * and zero it.
 */
namespace MibeLix.Prepar3D.SimConnect {
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Reflection;
    using System.Reflection.Emit;
    using System.Collections.Generic;
    using System.Data;
    using System.Runtime.InteropServices;
    using System.Runtime.ConstrainedExecution;
    using System.Xml.Serialization;
    using System.Runtime.ExceptionServices;
    using System.Security;
    using System.Security.Permissions;

    public partial class SimConnect :
        IDisposable
    {
        /// <summary>
        /// UInt32.MaxValue is 4294967295, the all-ones 32-bit pattern. Like the constants below,
        /// this is a public static field that is neither const nor readonly, so an assignment
        /// anywhere changes the value every later reader sees.
        /// </summary>
        public static UInt32 SIMCONNECT_UNUSED = UInt32.MaxValue;
        /// <summary>
        /// Native handle passed as the first argument of every Module1.SimConnect_* call in this
        /// class. Zero means no open connection. DisposeInternal sets it back to zero after
        /// closing, which is what makes a second close a no-op.
        /// </summary>
        private System.IntPtr __hSimConnect = System.IntPtr.Zero;
        /// <summary>
        /// DisposeManaged and Close branch on this flag. While it is true, both of them record a
        /// request in __bFinalizeThis or __bDeleteThis instead of closing the handle, so the handle
        /// stays valid for the remainder of the running dispatch.
        /// </summary>
        private Boolean __bInDispatch = false;
        /// <summary>
        /// Set to true by DisposeManaged when Dispose(true) arrives while __bInDispatch is true. It
        /// records that a close is pending rather than performing it at that moment.
        /// </summary>
        private Boolean __bFinalizeThis = false;
        /// <summary>
        /// Set to true by Close when it is called while __bInDispatch is true. This takes the place
        /// of calling Dispose at that moment.
        /// </summary>
        private Boolean __bDeleteThis = false;
        /// <summary>
        /// Maps a message ID to a type derived from SIMCONNECT_RECV. RegisterRECVStruct writes it
        /// with the indexer, so registering the same ID twice keeps only the second type.
        /// </summary>
        private Dictionary<UInt32, System.Type> m_RECVStructs;
        /// <summary>
        /// Two-level registry. The outer key is a receive type such as SIMCONNECT_RECV_CLIENT_DATA,
        /// the inner key is a define ID as UInt32, and the value is the caller's struct type.
        /// RegisterStruct fills it and GetRegisteredStructType reads it.
        /// </summary>
        private Dictionary<Type, Dictionary<UInt32, Type>> m_RegisteredStructs;

        /// <summary>
        /// Zero as an object ID. Methods such as TransmitClientEvent and RequestDataOnSimObject
        /// take ObjectID as a plain UInt32, so this value passes through to the native call
        /// unchanged.
        /// </summary>
        public static UInt32 SIMCONNECT_OBJECT_ID_USER = (UInt32)(0);
        /// <summary>
        /// Single.MaxValue is roughly 3.4028235e38, the largest finite float, so this marker cannot
        /// be confused with any ordinary finite camera value below it.
        /// </summary>
        public static float SIMCONNECT_CAMERA_IGNORE_FIELD = (float)(Single.MaxValue);
        /// <summary>
        /// A byte limit of 8192. CreateClientData passes its dwSize on to the native call without
        /// comparing it to this value, so any check against the limit happens on the native side or
        /// in the caller.
        /// </summary>
        public static UInt32 SIMCONNECT_CLIENTDATA_MAX_SIZE = (UInt32)(8192);
        /// <summary>
        /// The five group priorities rise from 1 to 4000000000. All of them fit the UInt32
        /// uPriority parameter of SetNotificationGroupPriority and SetInputGroupPriority, which
        /// pass the number on unchanged.
        /// </summary>
        public static UInt32 SIMCONNECT_GROUP_PRIORITY_HIGHEST = (UInt32)(1);
        public static UInt32 SIMCONNECT_GROUP_PRIORITY_HIGHEST_MASKABLE = (UInt32)(10000000);
        public static UInt32 SIMCONNECT_GROUP_PRIORITY_STANDARD = (UInt32)(1900000000);
        public static UInt32 SIMCONNECT_GROUP_PRIORITY_DEFAULT = (UInt32)(2000000000);
        /// <summary>
        /// 4000000000 is larger than Int32.MaxValue (2147483647), so this value only fits because
        /// the field and its cast are UInt32. A signed 32-bit field would not compile with this
        /// literal.
        /// </summary>
        public static UInt32 SIMCONNECT_GROUP_PRIORITY_LOWEST = (UInt32)(4000000000);
        /// <summary>
        /// The length limit is 2000. Nothing in this class reads it.
        /// </summary>
        public static UInt32 MAX_METAR_LENGTH = (UInt32)(2000);
        /// <summary>
        /// MAX_THERMAL_SIZE and MAX_THERMAL_RATE are floats. WeatherCreateThermal passes radius,
        /// core and sink sizes and rates unchanged, without comparing them to these limits.
        /// </summary>
        public static float MAX_THERMAL_SIZE = (float)(100000);
        public static float MAX_THERMAL_RATE = (float)(1000);
        /// <summary>
        /// Camera move codes run consecutively from 1 (MOVE_LEFT) to 15 (RESET_ROTATION).
        /// SendCameraCommand converts its eCommand enum with Convert.ToUInt32, so an enum whose
        /// members carry these numbers reaches the native call with the same values.
        /// </summary>
        public static UInt32 SIMCONNECT_CAMERA_MOVE_LEFT = (UInt32)(1);
        public static UInt32 SIMCONNECT_CAMERA_MOVE_RIGHT = (UInt32)(2);
        public static UInt32 SIMCONNECT_CAMERA_MOVE_UP = (UInt32)(3);
        public static UInt32 SIMCONNECT_CAMERA_MOVE_DOWN = (UInt32)(4);
        public static UInt32 SIMCONNECT_CAMERA_MOVE_FORWARD = (UInt32)(5);
        public static UInt32 SIMCONNECT_CAMERA_MOVE_BACK = (UInt32)(6);
        public static UInt32 SIMCONNECT_CAMERA_PITCH_UP = (UInt32)(7);
        public static UInt32 SIMCONNECT_CAMERA_PITCH_DOWN = (UInt32)(8);
        public static UInt32 SIMCONNECT_CAMERA_YAW_LEFT = (UInt32)(9);
        public static UInt32 SIMCONNECT_CAMERA_YAW_RIGHT = (UInt32)(10);
        public static UInt32 SIMCONNECT_CAMERA_ROLL_LEFT = (UInt32)(11);
        public static UInt32 SIMCONNECT_CAMERA_ROLL_RIGHT = (UInt32)(12);
        public static UInt32 SIMCONNECT_CAMERA_ZOOM_IN = (UInt32)(13);
        public static UInt32 SIMCONNECT_CAMERA_ZOOM_OUT = (UInt32)(14);
        public static UInt32 SIMCONNECT_CAMERA_RESET_ROTATION = (UInt32)(15);
        /// <summary>
        /// Observer regimes are numbered 0, 1 and 2. The focus, rotate and scene-origin groups
        /// below restart at 0 and each use 0 and 1, so the same number means different things
        /// depending on the group.
        /// </summary>
        public static UInt32 SIMCONNECT_OBSERVER_REGIME_TELLURIAN = (UInt32)(0);
        public static UInt32 SIMCONNECT_OBSERVER_REGIME_TERRESTRIAL = (UInt32)(1);
        public static UInt32 SIMCONNECT_OBSERVER_REGIME_GHOST = (UInt32)(2);
        public static UInt32 SIMCONNECT_OBSERVER_FOCUS_WORLD = (UInt32)(0);
        public static UInt32 SIMCONNECT_OBSERVER_FOCUS_FIXED = (UInt32)(1);
        public static UInt32 SIMCONNECT_OBSERVER_ROTATE_SELF = (UInt32)(0);
        public static UInt32 SIMCONNECT_OBSERVER_ROTATE_TARGET = (UInt32)(1);
        /// <summary>
        /// The three axis values are 0 for pitch, 1 for roll and 2 for yaw. This ordering does not
        /// match the pitch, bank, heading parameter order of CameraSetRelative6DOF.
        /// </summary>
        public static UInt32 SIMCONNECT_OBSERVER_AXIS_PITCH = (UInt32)(0);
        public static UInt32 SIMCONNECT_OBSERVER_AXIS_ROLL = (UInt32)(1);
        public static UInt32 SIMCONNECT_OBSERVER_AXIS_YAW = (UInt32)(2);
        public static UInt32 SIMCONNECT_OBSERVER_SCENE_ORIGIN_SELF = (UInt32)(0);
        public static UInt32 SIMCONNECT_OBSERVER_SCENE_ORIGIN_TARGET = (UInt32)(1);
        /// <summary>
        /// The two highest UInt32 values: CRUISE is 4294967295 and KEEP is 4294967294. They sit at
        /// the top of the range, away from any realistic airspeed number.
        /// </summary>
        public static UInt32 INITPOSITION_AIRSPEED_CRUISE = (UInt32)(UInt32.MaxValue);
        public static UInt32 INITPOSITION_AIRSPEED_KEEP = (UInt32)(UInt32.MaxValue - (UInt32)(1));
        /// <summary>
        /// Client data type codes count down from UInt32.MaxValue: INT8 = 4294967295, INT16 =
        /// 4294967294, INT32 = 4294967293, INT64 = 4294967292, FLOAT32 = 4294967291, FLOAT64 =
        /// 4294967290. AddToClientDataDefinition takes one dwSizeOrType argument, so a byte count
        /// would have to exceed 4294967289 before it could collide with one of these six codes.
        /// </summary>
        public static UInt32 SIMCONNECT_CLIENTDATATYPE_INT8 = (UInt32)(UInt32.MaxValue);
        public static UInt32 SIMCONNECT_CLIENTDATATYPE_INT16 = (UInt32)(UInt32.MaxValue - (UInt32)(1));
        public static UInt32 SIMCONNECT_CLIENTDATATYPE_INT32 = (UInt32)(UInt32.MaxValue - (UInt32)(2));
        public static UInt32 SIMCONNECT_CLIENTDATATYPE_INT64 = (UInt32)(UInt32.MaxValue - (UInt32)(3));
        public static UInt32 SIMCONNECT_CLIENTDATATYPE_FLOAT32 = (UInt32)(UInt32.MaxValue - (UInt32)(4));
        public static UInt32 SIMCONNECT_CLIENTDATATYPE_FLOAT64 = (UInt32)(UInt32.MaxValue - (UInt32)(5));
        /// <summary>
        /// Numerically equal to SIMCONNECT_CLIENTDATATYPE_INT8 (both 4294967295). The two are told
        /// apart only by the parameter they go into: this one belongs in dwOffset of
        /// AddToClientDataDefinition.
        /// </summary>
        public static UInt32 SIMCONNECT_CLIENTDATAOFFSET_AUTO = (UInt32)(UInt32.MaxValue);
        /// <summary>
        /// Also 4294967295. Nothing in this class reads it.
        /// </summary>
        public static UInt32 SIMCONNECT_OPEN_CONFIGINDEX_LOCAL = (UInt32)(UInt32.MaxValue);
        /// <summary>
        /// UNKNOWN_SENDID is 0, while UNKNOWN_INDEX and UNKNOWN_GROUP are both 4294967295. Code
        /// that compares a received value against these must pick the right one, since two of them
        /// share a number.
        /// </summary>
        public static UInt32 UNKNOWN_SENDID = (UInt32)(0);
        public static UInt32 UNKNOWN_INDEX = (UInt32)(UInt32.MaxValue);
        public static UInt32 UNKNOWN_GROUP = (UInt32)(UInt32.MaxValue);
        /// <summary>
        /// Width 64 squared gives 64 × 64 = 4096, which equals SIMCONNECT_CLOUD_STATE_ARRAY_SIZE.
        /// Changing one without the other breaks that relationship.
        /// </summary>
        public static Int32 SIMCONNECT_CLOUD_STATE_ARRAY_WIDTH = 64;
        public static Int32 SIMCONNECT_CLOUD_STATE_ARRAY_SIZE = 4096;

        /// <summary>
        /// Reflection summary of a marshalled type, built by MarshalGetStructInfo. It records which
        /// field holds variable-length data, where that field sits in the unmanaged layout and how
        /// large the fixed layout is. MarshalSizeOf reads only varField from it.
        /// </summary>
        internal class StructInfo
        {
            /// <summary>
            /// The field carrying VariableSizeAttribute. It stays null when the type has no such
            /// field, and MarshalSizeOf then returns just the fixed size.
            /// </summary>
            public FieldInfo varField;
            /// <summary>
            /// TypeField and CountField are found by the names given in the attribute's TypeMember
            /// and CountMember. Type.GetField returns null when no public field has that name, so
            /// either can be null even for an array field.
            /// </summary>
            public FieldInfo TypeField;
            public FieldInfo CountField;
            /// <summary>
            /// Holds the field's own type for a ByValTStr string field, or attribute.FixedType when
            /// one was supplied. It stays null when neither applies.
            /// </summary>
            public System.Type varFieldType;
            /// <summary>
            /// Marshal.SizeOf of the whole type. It is set after the field scan whether or not a
            /// variable field was found.
            /// </summary>
            public Int32 cbFixedPart;
            /// <summary>
            /// Unmanaged byte offset of varField, taken from Marshal.OffsetOf. It can differ from
            /// the managed field order because it follows the marshalling layout.
            /// </summary>
            public Int32 cbVarFieldOffset;
        }

        /// <summary>
        /// Stores T as the type for message ID dwID. The indexer overwrites, so the last call for
        /// an ID wins. The generic constraint limits T to SIMCONNECT_RECV and types derived from
        /// it.
        /// </summary>
        private void RegisterRECVStruct<T>(UInt32 dwID)
            where T : SIMCONNECT_RECV
        {
            Dictionary<UInt32, System.Type> dictionary = this.m_RECVStructs;
            System.Type type = typeof(T);
            dictionary[dwID] = type;
            // Keeps the instance reachable until the dictionary write has finished; the same call
            // closes most methods in this class.
            GC.KeepAlive(this);
        }

        /// <summary>
        /// Resolves the managed type for a receive type and define ID with two dictionary lookups.
        /// If either lookup misses, typeof(uint) is returned. Example: define 3 registered only
        /// under SIMCONNECT_RECV_CLIENT_DATA but looked up under SIMCONNECT_RECV_SIMOBJECT_DATA
        /// yields uint, because each receive type has its own inner map.
        /// </summary>
        private System.Type GetRegisteredStructType(System.Type Recv, UInt32 dwID)
        {
            Dictionary<UInt32, System.Type> dictionary = null;
            if (this.m_RegisteredStructs.TryGetValue(Recv, out dictionary))
            {
                System.Type type2 = null;
                if (dictionary.TryGetValue(dwID, out type2))
                {
                    GC.KeepAlive(this);
                    return type2;
                }
            }
            // This fallback makes MarshalRegisteredPtrToObject read just a four-byte unsigned
            // value from the payload for any define ID that was never registered, instead of
            // failing.
            System.Type type3 = typeof(uint);
            GC.KeepAlive(this);
            return type3;
        }

        /// <summary>
        /// Routes one received message to one typed event based on pData.dwID. Each case copies the
        /// backing delegate to a local, raises it only if it is non-null, and returns. An ID
        /// outside 0 to 73 matches no case, so that message is dropped without any event. The cast
        /// in each case must succeed for the object delivered with that ID.
        /// </summary>
        private unsafe void OnReceiveMessage(SIMCONNECT_RECV pData, UInt32 cbData)
        {
            // Case labels mix decimal and hexadecimal: 20 is 0x14, 30 is 0x1e, 40 is 0x28, 50 is
            // 0x32, 60 is 0x3c and 70 is 0x46. Read that way, the IDs run without gaps from 0 to
            // 0x49, which is 73.
            switch (pData.dwID)
            {
                // IDs 0 and 3 pass pData without a cast, because their delegate types take the
                // base SIMCONNECT_RECV.
                case 0:
                {
                    // The field is read once into a local. A handler removed on another thread
                    // after the null test therefore cannot turn the call into a null invocation,
                    // because the local still holds the earlier list.
                    RecvNullEventHandler handler = this.m_OnRecvNull;
                    if (handler != null)
                    {
                        handler(this, pData);
                    }
                    return;
                }
                // ID 1 carries the exception record type and goes to OnRecvException.
                case 1:
                {
                    RecvExceptionEventHandler handler2 = this.m_OnRecvException;
                    if (handler2 != null)
                    {
                        handler2(this, (SIMCONNECT_RECV_EXCEPTION)pData);
                    }
                    return;
                }
                // ID 2 carries the open message and goes to OnRecvOpen.
                case 2:
                {
                    RecvOpenEventHandler handler3 = this.m_OnRecvOpen;
                    if (handler3 != null)
                    {
                        handler3(this, (SIMCONNECT_RECV_OPEN)pData);
                    }
                    return;
                }
                case 3:
                {
                    RecvQuitEventHandler handler4 = this.m_OnRecvQuit;
                    if (handler4 != null)
                    {
                        handler4(this, pData);
                    }
                    return;
                }
                // ID 4 is the plain event message. ID 0x43 (67) is handled by a separate case with
                // its own event, so a handler on one of them does not receive the other.
                case 4:
                {
                    RecvEventEventHandler handler5 = this.m_OnRecvEvent;
                    if (handler5 != null)
                    {
                        handler5(this, (SIMCONNECT_RECV_EVENT)pData);
                    }
                    return;
                }
                case 5:
                {
                    RecvEventObjectAddremoveEventHandler handler6 = this.m_OnRecvEventObjectAddremove;
                    if (handler6 != null)
                    {
                        handler6(this, (SIMCONNECT_RECV_EVENT_OBJECT_ADDREMOVE)pData);
                    }
                    return;
                }
                case 6:
                {
                    RecvEventFilenameEventHandler handler7 = this.m_OnRecvEventFilename;
                    if (handler7 != null)
                    {
                        handler7(this, (SIMCONNECT_RECV_EVENT_FILENAME)pData);
                    }
                    return;
                }
                case 7:
                {
                    RecvEventFrameEventHandler handler8 = this.m_OnRecvEventFrame;
                    if (handler8 != null)
                    {
                        handler8(this, (SIMCONNECT_RECV_EVENT_FRAME)pData);
                    }
                    return;
                }
                // SIMCONNECT_RECV_SIMOBJECT_DATA, used by ID 8, is one of the three receive types
                // RegisterDataDefineStruct keys in m_RegisteredStructs. This switch does not
                // consult that registry; it only casts and raises the event.
                case 8:
                {
                    RecvSimobjectDataEventHandler handler9 = this.m_OnRecvSimobjectData;
                    if (handler9 != null)
                    {
                        handler9(this, (SIMCONNECT_RECV_SIMOBJECT_DATA)pData);
                    }
                    return;
                }
                // ID 9 uses SIMCONNECT_RECV_SIMOBJECT_DATA_BYTYPE, the second receive type that
                // RegisterDataDefineStruct registers under.
                case 9:
                {
                    RecvSimobjectDataBytypeEventHandler handler10 = this.m_OnRecvSimobjectDataBytype;
                    if (handler10 != null)
                    {
                        handler10(this, (SIMCONNECT_RECV_SIMOBJECT_DATA_BYTYPE)pData);
                    }
                    return;
                }
                case 10:
                {
                    RecvWeatherObservationEventHandler handler11 = this.m_OnRecvWeatherObservation;
                    if (handler11 != null)
                    {
                        handler11(this, (SIMCONNECT_RECV_WEATHER_OBSERVATION)pData);
                    }
                    return;
                }
                case 11:
                {
                    RecvCloudStateEventHandler handler12 = this.m_OnRecvCloudState;
                    if (handler12 != null)
                    {
                        handler12(this, (SIMCONNECT_RECV_CLOUD_STATE)pData);
                    }
                    return;
                }
                case 12:
                {
                    RecvAssignedObjectIdEventHandler handler13 = this.m_OnRecvAssignedObjectId;
                    if (handler13 != null)
                    {
                        handler13(this, (SIMCONNECT_RECV_ASSIGNED_OBJECT_ID)pData);
                    }
                    return;
                }
                case 13:
                {
                    RecvReservedKeyEventHandler handler14 = this.m_OnRecvReservedKey;
                    if (handler14 != null)
                    {
                        handler14(this, (SIMCONNECT_RECV_RESERVED_KEY)pData);
                    }
                    return;
                }
                case 14:
                {
                    RecvCustomActionEventHandler handler15 = this.m_OnRecvCustomAction;
                    if (handler15 != null)
                    {
                        handler15(this, (SIMCONNECT_RECV_CUSTOM_ACTION)pData);
                    }
                    return;
                }
                // ID 15 has a second form at 0x48 (72), whose event is separate, so handlers must
                // subscribe to each form they want.
                case 15:
                {
                    RecvSystemStateEventHandler handler16 = this.m_OnRecvSystemState;
                    if (handler16 != null)
                    {
                        handler16(this, (SIMCONNECT_RECV_SYSTEM_STATE)pData);
                    }
                    return;
                }
                // ID 0x10 (16) uses SIMCONNECT_RECV_CLIENT_DATA, the receive type that
                // RegisterClientDataDefineStruct keys in m_RegisteredStructs.
                case 0x10:
                {
                    RecvClientDataEventHandler handler17 = this.m_OnRecvClientData;
                    if (handler17 != null)
                    {
                        handler17(this, (SIMCONNECT_RECV_CLIENT_DATA)pData);
                    }
                    return;
                }
                case 0x11:
                {
                    RecvEventWeatherModeEventHandler handler18 = this.m_OnRecvEventWeatherMode;
                    if (handler18 != null)
                    {
                        handler18(this, (SIMCONNECT_RECV_EVENT_WEATHER_MODE)pData);
                    }
                    return;
                }
                case 0x12:
                {
                    RecvAirportListEventHandler handler19 = this.m_OnRecvAirportList;
                    if (handler19 != null)
                    {
                        handler19(this, (SIMCONNECT_RECV_AIRPORT_LIST)pData);
                    }
                    return;
                }
                case 0x13:
                {
                    RecvVorListEventHandler handler20 = this.m_OnRecvVorList;
                    if (handler20 != null)
                    {
                        handler20(this, (SIMCONNECT_RECV_VOR_LIST)pData);
                    }
                    return;
                }
                // 20 here is decimal, the same value as 0x14; it sits between 0x13 and 0x15.
                case 20:
                {
                    RecvNdbListEventHandler handler21 = this.m_OnRecvNdbList;
                    if (handler21 != null)
                    {
                        handler21(this, (SIMCONNECT_RECV_NDB_LIST)pData);
                    }
                    return;
                }
                case 0x15:
                {
                    RecvWaypointListEventHandler handler22 = this.m_OnRecvWaypointList;
                    if (handler22 != null)
                    {
                        handler22(this, (SIMCONNECT_RECV_WAYPOINT_LIST)pData);
                    }
                    return;
                }
                case 0x16:
                {
                    RecvEventMultiplayerServerStartedEventHandler handler23 = this.m_OnRecvEventMultiplayerServerStarted;
                    if (handler23 != null)
                    {
                        handler23(this, (SIMCONNECT_RECV_EVENT_MULTIPLAYER_SERVER_STARTED)pData);
                    }
                    return;
                }
                case 0x17:
                {
                    RecvEventMultiplayerClientStartedEventHandler handler24 = this.m_OnRecvEventMultiplayerClientStarted;
                    if (handler24 != null)
                    {
                        handler24(this, (SIMCONNECT_RECV_EVENT_MULTIPLAYER_CLIENT_STARTED)pData);
                    }
                    return;
                }
                case 0x18:
                {
                    RecvEventMultiplayerSessionEndedEventHandler handler25 = this.m_OnRecvEventMultiplayerSessionEnded;
                    if (handler25 != null)
                    {
                        handler25(this, (SIMCONNECT_RECV_EVENT_MULTIPLAYER_SESSION_ENDED)pData);
                    }
                    return;
                }
                case 0x19:
                {
                    RecvEventRaceEndEventHandler handler26 = this.m_OnRecvEventRaceEnd;
                    if (handler26 != null)
                    {
                        handler26(this, (SIMCONNECT_RECV_EVENT_RACE_END)pData);
                    }
                    return;
                }
                case 0x1a:
                {
                    RecvEventRaceLapEventHandler handler27 = this.m_OnRecvEventRaceLap;
                    if (handler27 != null)
                    {
                        handler27(this, (SIMCONNECT_RECV_EVENT_RACE_LAP)pData);
                    }
                    return;
                }
                case 0x1b:
                {
                    RecvObserverDataEventHandler handler28 = this.m_OnRecvObserverData;
                    if (handler28 != null)
                    {
                        handler28(this, (SIMCONNECT_RECV_OBSERVER_DATA)pData);
                    }
                    return;
                }
                case 0x1c:
                {
                    RecvGroundInfoEventHandler handler29 = this.m_OnRecvGroundInfo;
                    if (handler29 != null)
                    {
                        handler29(this, (SIMCONNECT_RECV_GROUND_INFO)pData);
                    }
                    return;
                }
                case 0x1d:
                {
                    RecvSynchronousBlockEventHandler handler30 = this.m_OnRecvSynchronousBlock;
                    if (handler30 != null)
                    {
                        handler30(this, (SIMCONNECT_RECV_SYNCHRONOUS_BLOCK)pData);
                    }
                    return;
                }
                // 30 is decimal for 0x1e, between 0x1d and 0x1f. IDs 30 to 0x22 (34) form the
                // external sim group of cases.
                case 30:
                {
                    RecvExternalSimCreateEventHandler handler31 = this.m_OnRecvExternalSimCreate;
                    if (handler31 != null)
                    {
                        handler31(this, (SIMCONNECT_RECV_EXTERNAL_SIM_CREATE)pData);
                    }
                    return;
                }
                case 0x1f:
                {
                    RecvExternalSimDestroyEventHandler handler32 = this.m_OnRecvExternalSimDestroy;
                    if (handler32 != null)
                    {
                        handler32(this, (SIMCONNECT_RECV_EXTERNAL_SIM_DESTROY)pData);
                    }
                    return;
                }
                // ID 0x20 (32) uses SIMCONNECT_RECV_EXTERNAL_SIM_SIMULATE, the third receive type
                // RegisterDataDefineStruct registers under.
                case 0x20:
                {
                    RecvExternalSimSimulateEventHandler handler33 = this.m_OnRecvExternalSimSimulate;
                    if (handler33 != null)
                    {
                        handler33(this, (SIMCONNECT_RECV_EXTERNAL_SIM_SIMULATE)pData);
                    }
                    return;
                }
                case 0x21:
                {
                    RecvExternalSimLocationChangedEventHandler handler34 = this.m_OnRecvExternalSimLocationChanged;
                    if (handler34 != null)
                    {
                        handler34(this, (SIMCONNECT_RECV_EXTERNAL_SIM_LOCATION_CHANGED)pData);
                    }
                    return;
                }
                case 0x22:
                {
                    RecvExternalSimEventEventHandler handler35 = this.m_OnRecvExternalSimEvent;
                    if (handler35 != null)
                    {
                        handler35(this, (SIMCONNECT_RECV_EXTERNAL_SIM_EVENT)pData);
                    }
                    return;
                }
                case 0x23:
                {
                    RecvEventWeaponEventHandler handler36 = this.m_OnRecvEventWeapon;
                    if (handler36 != null)
                    {
                        handler36(this, (SIMCONNECT_RECV_EVENT_WEAPON)pData);
                    }
                    return;
                }
                case 0x24:
                {
                    RecvEventCountermeasureEventHandler handler37 = this.m_OnRecvEventCountermeasure;
                    if (handler37 != null)
                    {
                        handler37(this, (SIMCONNECT_RECV_EVENT_COUNTERMEASURE)pData);
                    }
                    return;
                }
                case 0x25:
                {
                    RecvEventObjectDamagedByWeaponEventHandler handler38 = this.m_OnRecvEventObjectDamagedByWeapon;
                    if (handler38 != null)
                    {
                        handler38(this, (SIMCONNECT_RECV_EVENT_OBJECT_DAMAGED_BY_WEAPON)pData);
                    }
                    return;
                }
                // ID 0x26 (38) goes to OnRecvVersion.
                case 0x26:
                {
                    RecvVersionEventHandler handler39 = this.m_OnRecvVersion;
                    if (handler39 != null)
                    {
                        handler39(this, (SIMCONNECT_RECV_VERSION)pData);
                    }
                    return;
                }
                case 0x27:
                {
                    RecvSceneryComplexityEventHandler handler40 = this.m_OnRecvSceneryComplexity;
                    if (handler40 != null)
                    {
                        handler40(this, (SIMCONNECT_RECV_SCENERY_COMPLEXITY)pData);
                    }
                    return;
                }
                // 40 is decimal for 0x28, between 0x27 and 0x29.
                case 40:
                {
                    RecvShadowFlagsEventHandler handler41 = this.m_OnRecvShadowFlags;
                    if (handler41 != null)
                    {
                        handler41(this, (SIMCONNECT_RECV_SHADOW_FLAGS)pData);
                    }
                    return;
                }
                case 0x29:
                {
                    RecvTacanListEventHandler handler42 = this.m_OnRecvTacanList;
                    if (handler42 != null)
                    {
                        handler42(this, (SIMCONNECT_RECV_TACAN_LIST)pData);
                    }
                    return;
                }
                case 0x2a:
                {
                    RecvCamera6dofEventHandler handler43 = this.m_OnRecvCamera6dof;
                    if (handler43 != null)
                    {
                        handler43(this, (SIMCONNECT_RECV_CAMERA_6DOF)pData);
                    }
                    return;
                }
                case 0x2b:
                {
                    RecvCameraFovEventHandler handler44 = this.m_OnRecvCameraFov;
                    if (handler44 != null)
                    {
                        handler44(this, (SIMCONNECT_RECV_CAMERA_FOV)pData);
                    }
                    return;
                }
                case 0x2c:
                {
                    RecvCameraSensorModeEventHandler handler45 = this.m_OnRecvCameraSensorMode;
                    if (handler45 != null)
                    {
                        handler45(this, (SIMCONNECT_RECV_CAMERA_SENSOR_MODE)pData);
                    }
                    return;
                }
                case 0x2d:
                {
                    RecvCameraWindowPositionEventHandler handler46 = this.m_OnRecvCameraWindowPosition;
                    if (handler46 != null)
                    {
                        handler46(this, (SIMCONNECT_RECV_CAMERA_WINDOW_POSITION)pData);
                    }
                    return;
                }
                case 0x2e:
                {
                    RecvCameraWindowSizeEventHandler handler47 = this.m_OnRecvCameraWindowSize;
                    if (handler47 != null)
                    {
                        handler47(this, (SIMCONNECT_RECV_CAMERA_WINDOW_SIZE)pData);
                    }
                    return;
                }
                case 0x2f:
                {
                    RecvMissionObjectCountEventHandler handler48 = this.m_OnRecvMissionObjectCount;
                    if (handler48 != null)
                    {
                        handler48(this, (SIMCONNECT_RECV_MISSION_OBJECT_COUNT)pData);
                    }
                    return;
                }
                case 0x30:
                {
                    RecvGoalEventHandler handler49 = this.m_OnRecvGoal;
                    if (handler49 != null)
                    {
                        handler49(this, (SIMCONNECT_RECV_GOAL)pData);
                    }
                    return;
                }
                case 0x31:
                {
                    RecvMissionObjectiveEventHandler handler50 = this.m_OnRecvMissionObjective;
                    if (handler50 != null)
                    {
                        handler50(this, (SIMCONNECT_RECV_MISSION_OBJECTIVE)pData);
                    }
                    return;
                }
                // 50 is decimal for 0x32, between 0x31 and 0x33.
                case 50:
                {
                    RecvFlightSegmentEventHandler handler51 = this.m_OnRecvFlightSegment;
                    if (handler51 != null)
                    {
                        handler51(this, (SIMCONNECT_RECV_FLIGHT_SEGMENT)pData);
                    }
                    return;
                }
                case 0x33:
                {
                    RecvParameterRangeEventHandler handler52 = this.m_OnRecvParameterRange;
                    if (handler52 != null)
                    {
                        handler52(this, (SIMCONNECT_RECV_PARAMETER_RANGE)pData);
                    }
                    return;
                }
                case 0x34:
                {
                    RecvFlightSegmentReadyForGradingEventHandler handler53 = this.m_OnRecvFlightSegmentReadyForGrading;
                    if (handler53 != null)
                    {
                        handler53(this, (SIMCONNECT_RECV_FLIGHT_SEGMENT_READY_FOR_GRADING)pData);
                    }
                    return;
                }
                case 0x35:
                {
                    RecvGoalPairEventHandler handler54 = this.m_OnRecvGoalPair;
                    if (handler54 != null)
                    {
                        handler54(this, (SIMCONNECT_RECV_GOAL_PAIR)pData);
                    }
                    return;
                }
                case 0x36:
                {
                    RecvEventFlightAnalysisDiagramsEventHandler handler55 = this.m_OnRecvEventFlightAnalysisDiagrams;
                    if (handler55 != null)
                    {
                        handler55(this, (SIMCONNECT_RECV_EVENT_FLIGHT_ANALYSIS_DIAGRAMS)pData);
                    }
                    return;
                }
                case 0x37:
                {
                    RecvLandingTriggerInfoEventHandler handler56 = this.m_OnRecvLandingTriggerInfo;
                    if (handler56 != null)
                    {
                        handler56(this, (SIMCONNECT_RECV_LANDING_TRIGGER_INFO)pData);
                    }
                    return;
                }
                case 0x38:
                {
                    RecvLandingInfoEventHandler handler57 = this.m_OnRecvLandingInfo;
                    if (handler57 != null)
                    {
                        handler57(this, (SIMCONNECT_RECV_LANDING_INFO)pData);
                    }
                    return;
                }
                case 0x39:
                {
                    RecvSessionDurationEventHandler handler58 = this.m_OnRecvSessionDuration;
                    if (handler58 != null)
                    {
                        handler58(this, (SIMCONNECT_RECV_SESSION_DURATION)pData);
                    }
                    return;
                }
                case 0x3a:
                {
                    RecvAttachpointDataEventHandler handler59 = this.m_OnRecvAttachpointData;
                    if (handler59 != null)
                    {
                        handler59(this, (SIMCONNECT_RECV_ATTACHPOINT_DATA)pData);
                    }
                    return;
                }
                case 0x3b:
                {
                    RecvPlaybackStateChangedEventHandler handler60 = this.m_OnRecvPlaybackStateChanged;
                    if (handler60 != null)
                    {
                        handler60(this, (SIMCONNECT_RECV_PLAYBACK_STATE_CHANGED)pData);
                    }
                    return;
                }
                // 60 is decimal for 0x3c, between 0x3b and 0x3d.
                case 60:
                {
                    RecvRecorderStateChangedEventHandler handler61 = this.m_OnRecvRecorderStateChanged;
                    if (handler61 != null)
                    {
                        handler61(this, (SIMCONNECT_RECV_RECORDER_STATE_CHANGED)pData);
                    }
                    return;
                }
                case 0x3d:
                {
                    RecvRecordingInfoEventHandler handler62 = this.m_OnRecvRecordingInfo;
                    if (handler62 != null)
                    {
                        handler62(this, (SIMCONNECT_RECV_RECORDING_INFO)pData);
                    }
                    return;
                }
                case 0x3e:
                {
                    RecvRecordingBookmarkInfoEventHandler handler63 = this.m_OnRecvRecordingBookmarkInfo;
                    if (handler63 != null)
                    {
                        handler63(this, (SIMCONNECT_RECV_RECORDING_BOOKMARK_INFO)pData);
                    }
                    return;
                }
                case 0x3f:
                {
                    RecvTrafficSettingsEventHandler handler64 = this.m_OnRecvTrafficSettings;
                    if (handler64 != null)
                    {
                        handler64(this, (SIMCONNECT_RECV_TRAFFIC_SETTINGS)pData);
                    }
                    return;
                }
                case 0x40:
                {
                    RecvJoystickDeviceInfoEventHandler handler65 = this.m_OnRecvJoystickDeviceInfo;
                    if (handler65 != null)
                    {
                        handler65(this, (SIMCONNECT_RECV_JOYSTICK_DEVICE_INFO)pData);
                    }
                    return;
                }
                case 0x41:
                {
                    RecvMobileSceneryInRadiusEventHandler handler66 = this.m_OnRecvMobileSceneryInRadius;
                    if (handler66 != null)
                    {
                        handler66(this, (SIMCONNECT_RECV_MOBILE_SCENERY_IN_RADIUS)pData);
                    }
                    return;
                }
                case 0x42:
                {
                    RecvMobileSceneryDataEventHandler handler67 = this.m_OnRecvMobileSceneryData;
                    if (handler67 != null)
                    {
                        handler67(this, (SIMCONNECT_RECV_MOBILE_SCENERY_DATA)pData);
                    }
                    return;
                }
                // ID 0x43 (67) uses SIMCONNECT_RECV_EVENT_64 and has its own event, separate from
                // the ID 4 plain event.
                case 0x43:
                {
                    RecvEvent64EventHandler handler68 = this.m_OnRecvEvent64;
                    if (handler68 != null)
                    {
                        handler68(this, (SIMCONNECT_RECV_EVENT_64)pData);
                    }
                    return;
                }
                case 0x44:
                {
                    RecvEventTextEventHandler handler69 = this.m_OnRecvEventText;
                    if (handler69 != null)
                    {
                        handler69(this, (SIMCONNECT_RECV_EVENT_TEXT)pData);
                    }
                    return;
                }
                case 0x45:
                {
                    RecvEventTextDestroyedEventHandler handler70 = this.m_OnRecvEventTextDestroyed;
                    if (handler70 != null)
                    {
                        handler70(this, (SIMCONNECT_RECV_EVENT_TEXT_DESTROYED)pData);
                    }
                    return;
                }
                // 70 is decimal for 0x46. IDs 0x46 to 0x49 are the W-suffixed forms of recording
                // info (0x3d), bookmark info (0x3e), system state (15) and filename (6). Each has
                // a separate event, so a handler on one form does not receive the other.
                case 70:
                {
                    RecvRecordingInfoWEventHandler handler71 = this.m_OnRecvRecordingInfoW;
                    if (handler71 != null)
                    {
                        handler71(this, (SIMCONNECT_RECV_RECORDING_INFO_W)pData);
                    }
                    return;
                }
                case 0x47:
                {
                    RecvRecordingBookmarkInfoWEventHandler handler72 = this.m_OnRecvRecordingBookmarkInfoW;
                    if (handler72 != null)
                    {
                        handler72(this, (SIMCONNECT_RECV_RECORDING_BOOKMARK_INFO_W)pData);
                    }
                    return;
                }
                case 0x48:
                {
                    RecvSystemStateWEventHandler handler73 = this.m_OnRecvSystemStateW;
                    if (handler73 != null)
                    {
                        handler73(this, (SIMCONNECT_RECV_SYSTEM_STATE_W)pData);
                    }
                    return;
                }
                // 0x49 (73) is the highest ID this switch handles. A new message ID needs both a
                // case here and its own event and delegate.
                case 0x49:
                {
                    RecvEventFilenameWEventHandler handler74 = this.m_OnRecvEventFilenameW;
                    if (handler74 != null)
                    {
                        handler74(this, (SIMCONNECT_RECV_EVENT_FILENAME_W)pData);
                    }
                    return;
                }
            }
        }

        /// <summary>
        /// Computes the unmanaged byte count for obj: its fixed marshalled size plus extra bytes
        /// for a variable string or array field. With no variable field, or with a field value that
        /// is neither a string nor an object array (including null), the extra count stays 0 and
        /// only the fixed size is returned.
        /// </summary>
        internal static Int32 MarshalSizeOf(object obj)
        {
            Int32 cbFixedPart = Marshal.SizeOf(obj);
            Int32 num2 = 0;
            // MarshalGetStructInfo is rerun on every call, so each size calculation repeats the
            // reflection scan of the type.
            StructInfo info = MarshalGetStructInfo(obj.GetType());
            if (info.varField != null)
            {
                object obj2 = info.varField.GetValue(obj);
                string s = obj2 as string;
                // For a string, the extra count is the length in characters plus padding: 4 -
                // ((fixed + length) & 3). Example: fixed 20, length 5 gives 25 & 3 = 1, so 3 bytes
                // are added, num2 = 8 and the total is 28. With length 4, 24 & 3 = 0 adds 4 bytes,
                // so an already aligned sum still grows by four.
                if (s != null)
                {
                    num2 = s.Length;
                    num2 += 4 - ((cbFixedPart + num2) & 3);
                }
                else
                {
                    object[] objArray = obj2 as object[];
                    if (null != objArray)
                    {
                        Int32 num4;
                        Int32 length = 0;
                        System.Type type = null;
                        // Walks the array, recording the first element's size and runtime type. It
                        // stops at the first element whose runtime type differs, so num4 only
                        // reaches objArray.Length when every element shares the first element's
                        // type.
                        for (
                            num4 = 0;
                            num4 < objArray.Length;
                            num4++)
                        {
                            object obj3 = objArray[num4];
                            if (type == null)
                            {
                                // Only the first element is measured with Marshal.SizeOf. Every
                                // later element is counted at that same size, which holds because
                                // the loop has already required them all to share one type.
                                length = Marshal.SizeOf(obj3);
                                type = obj3.GetType();
                            }
                            else if (type != obj3.GetType())
                            {
                                break;
                            }
                        }
                        // A completed loop leaves num4 equal to Length, while a break leaves it
                        // smaller. Example: elements [A, A, B] break at num4 = 2, and 3 > 2
                        // triggers the exception.
                        if (objArray.Length > num4)
                        {
                            throw new Exception("Array of heterogenus objects not supported");
                        }
                        // The extra count is count times element size minus 4. Example: three
                        // 12-byte elements give 36 - 4 = 32, so the total is fixed + 32. An empty
                        // array leaves length at 0 and gives -4, so the result is four bytes less
                        // than the fixed size.
                        num2 = (objArray.Length * length) - 4;
                    }
                }
            }
            return (cbFixedPart + num2);
        }

        /// <summary>
        /// Scans the public fields of t (Type.GetFields with no flags returns public ones) for
        /// VariableSizeAttribute and fills a StructInfo. Types with no attributed field come back
        /// with only cbFixedPart set.
        /// </summary>
        internal static StructInfo MarshalGetStructInfo(System.Type t)
        {
            StructInfo info = new StructInfo();
            FieldInfo[] fields = t.GetFields();
            for (Int32 index = 0; index < fields.Length; index++)
            {
                FieldInfo field = fields[index];
                // Passing false for inherit means only attributes declared directly on the field
                // are found.
                object[] c = field.GetCustomAttributes(typeof(VariableSizeAttribute), false);
                if (c.Length > 0)
                {
                    VariableSizeAttribute attribute = (VariableSizeAttribute)c[0];
                    c = field.GetCustomAttributes(typeof(MarshalAsAttribute), false);
                    // varField and its offset are recorded as soon as the attribute is seen. If an
                    // attributed field matches neither break condition below, the scan continues
                    // and a later attributed field overwrites both values.
                    info.varField = field;
                    info.cbVarFieldOffset = Marshal.OffsetOf(t, field.Name).ToInt32();
                    // A field marshalled as ByValTStr, an inline fixed-size string, ends the scan
                    // with its own type recorded as varFieldType.
                    if ((c.Length > 0) && (((MarshalAsAttribute)c[0]).Value == UnmanagedType.ByValTStr))
                    {
                        info.varFieldType = field.FieldType;
                        break;
                    }
                    if (attribute.FixedType != null)
                    {
                        info.varFieldType = attribute.FixedType;
                    }
                    // IsAssignableFrom(typeof(object[])) is true for object[] and for base types
                    // such as object or Array. Any such field makes the scan look up the named
                    // type and count fields and stop.
                    if (field.FieldType.IsAssignableFrom(typeof(object[])))
                    {
                        info.TypeField = t.GetField(attribute.TypeMember);
                        info.CountField = t.GetField(attribute.CountMember);
                        break;
                    }
                }
            }
            // Marshal.SizeOf(Type) throws ArgumentException for a type that cannot be marshalled
            // as an unmanaged structure, so unsuitable types fail here after the scan rather than
            // during it.
            info.cbFixedPart = Marshal.SizeOf(t);
            return info;
        }

        /// <summary>
        /// Builds a managed object from unmanaged bytes at pData, using the type registered for
        /// RecvType and dwID. Marshal.PtrToStructure copies into a new instance, so the result does
        /// not alias the buffer. pData must have at least Marshal.SizeOf(structureType) readable
        /// bytes; an unregistered ID reads four bytes as a boxed uint.
        /// </summary>
        internal unsafe object MarshalRegisteredPtrToObject(System.Type RecvType, UInt32 dwID, void* pData)
        {
            System.Type structureType = this.GetRegisteredStructType(RecvType, dwID);
            System.IntPtr ptr = new System.IntPtr(pData);
            object obj2 = Marshal.PtrToStructure(ptr, structureType);
            GC.KeepAlive(this);
            return obj2;
        }

        /// <summary>
        /// Writes the computed size to *dwSize first, then takes the pointer returned by Module1.jx
        /// for that size as pBuff, and has the overload fill it. The overload reads the size back
        /// from *dwSize, so the write must come first. The returned pointer is not released in this
        /// method.
        /// </summary>
        internal unsafe void* MarshalObjectToPtr(object obj, UInt32* dwSize)
        {
            Int32 num = MarshalSizeOf(obj);
            (*((Int32*)dwSize)) = num;
            byte* pBuff = (byte*)Module1.jx(((uint)num));
            this.MarshalObjectToPtr(obj, pBuff, (UInt32)(*((Int32*)dwSize)));
            return pBuff;
        }

        /// <summary>
        /// Registers T under the same define ID for three receive types: simobject data, data by
        /// type and external sim simulate. A lookup through any of the three then finds T. Calling
        /// it again with the same ID replaces T in all three maps.
        /// </summary>
        public void RegisterDataDefineStruct<T>(Enum dwID)
        {
            this.RegisterStruct<SIMCONNECT_RECV_SIMOBJECT_DATA, T>(dwID);
            this.RegisterStruct<SIMCONNECT_RECV_SIMOBJECT_DATA_BYTYPE, T>(dwID);
            this.RegisterStruct<SIMCONNECT_RECV_EXTERNAL_SIM_SIMULATE, T>(dwID);
        }

        /// <summary>
        /// Registers T for client data messages only. The same ID used with
        /// RegisterDataDefineStruct stays independent, because it lives under different
        /// receive-type keys.
        /// </summary>
        public void RegisterClientDataDefineStruct<T>(Enum dwID)
        {
            this.RegisterStruct<SIMCONNECT_RECV_CLIENT_DATA, T>(dwID);
        }

        /// <summary>
        /// Creates the inner map for RECV on its first use, then stores T under the define ID.
        /// Convert.ToInt32 followed by a cast to uint wraps a negative enum value: -1 becomes
        /// 4294967295. A uint-backed enum above Int32.MaxValue, such as 3000000000, makes
        /// Convert.ToInt32 throw OverflowException. The request methods use Convert.ToUInt32
        /// instead, which rejects negatives.
        /// </summary>
        public void RegisterStruct<RECV, T>(Enum dwID)
            where RECV : SIMCONNECT_RECV
        {
            Dictionary<UInt32, System.Type> dictionary = null;
            Dictionary<Type, Dictionary<UInt32, Type>> dictionary2 = this.m_RegisteredStructs;
            System.Type type = typeof(RECV);
            // Add runs only when TryGetValue missed, so it never meets an existing key and cannot
            // throw for a duplicate.
            if (!dictionary2.TryGetValue(type, out dictionary))
            {
                dictionary = new Dictionary<UInt32, System.Type>();
                Dictionary<Type, Dictionary<UInt32, Type>> dictionary3 = this.m_RegisteredStructs;
                System.Type type3 = typeof(RECV);
                Dictionary<UInt32, System.Type> dictionary4 = dictionary;
                dictionary3.Add(type3, dictionary4);
            }
            System.Type type4 = typeof(T);
            UInt32 num = (uint)Convert.ToInt32(dwID);
            // The indexer replaces any earlier type stored for this ID under the same receive
            // type.
            dictionary[num] = type4;
            GC.KeepAlive(this);
        }

        /// <summary>
        /// Used by Dispose(true). While a dispatch is running it only sets __bFinalizeThis and
        /// leaves the handle open; otherwise it closes the handle right away through
        /// DisposeInternal.
        /// </summary>
        private void DisposeManaged()
        {
            if (__bInDispatch)
            {
                __bFinalizeThis = true;
            }
            else
            {
                DisposeInternal();
            }
        }

        /// <summary>
        /// Closes the native handle only when it is non-zero, then sets it to zero. A second call
        /// finds zero and does nothing. Every request method after this point passes a zero handle
        /// to its native call.
        /// </summary>
        private unsafe void DisposeInternal()
        {
            if (__hSimConnect.ToPointer() != (void*)0)
            {
                Module1.SimConnect_Close(__hSimConnect.ToPointer());
                
                __hSimConnect = System.IntPtr.Zero;
            }
        }

        /// <summary>
        /// While a dispatch is running this only sets __bDeleteThis. Otherwise it calls the public
        /// Dispose, which runs Dispose(true), then DisposeManaged, then DisposeInternal, and
        /// suppresses finalization. Because __bInDispatch was just seen false, DisposeManaged
        /// normally closes immediately.
        /// </summary>
        public void Close()
        {
            if (__bInDispatch)
            {
                __bDeleteThis = true;
            }
            else if (this != null)
            {
                ((IDisposable)(this)).Dispose();
            }
            GC.KeepAlive(this);
        }

        /// <summary>
        /// Wraps OnReceiveMessage in a new SignalProcDelegate on each call and hands it to
        /// ReceiveDispatch. Messages delivered through that delegate reach the typed events by way
        /// of OnReceiveMessage's switch.
        /// </summary>
        public void ReceiveMessage()
        {
            SignalProcDelegate pfcnDispatch = new SignalProcDelegate(this.OnReceiveMessage);
            this.ReceiveDispatch(pfcnDispatch);
        }


        /// <summary>
        /// Raised by OnReceiveMessage for dwID 0. The add and remove accessors are Synchronized,
        /// which locks on this instance, so concurrent subscriptions do not lose updates.
        /// Delegate.Remove drops the last matching entry, leaves the list unchanged when the
        /// handler is absent, and returns null once the list is empty, which readers treat as no
        /// subscriber.
        /// </summary>
        public event RecvNullEventHandler OnRecvNull
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvNull = (RecvNullEventHandler)System.Delegate.Combine(m_OnRecvNull, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvNull = (RecvNullEventHandler)System.Delegate.Remove(m_OnRecvNull, value);
                GC.KeepAlive(this);
            }
        }
        /// <summary>
        /// Backing delegate list for OnRecvNull. It is read without the lock by OnReceiveMessage
        /// and by raise_OnRecvNull.
        /// </summary>
        private RecvNullEventHandler m_OnRecvNull;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvNull(SimConnect value0, SIMCONNECT_RECV value1)
        {
            RecvNullEventHandler handler = m_OnRecvNull;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 1 with the message cast to SIMCONNECT_RECV_EXCEPTION. Accessors follow
        /// the same locked Combine and Remove pattern as OnRecvNull.
        /// </summary>
        public event RecvExceptionEventHandler OnRecvException
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvException = (RecvExceptionEventHandler)System.Delegate.Combine(m_OnRecvException, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvException = (RecvExceptionEventHandler)System.Delegate.Remove(m_OnRecvException, value);
                GC.KeepAlive(this);
            }
        }
        private RecvExceptionEventHandler m_OnRecvException;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvException(SimConnect value0, SIMCONNECT_RECV_EXCEPTION value1)
        {
            RecvExceptionEventHandler handler = m_OnRecvException;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 2 with the message cast to SIMCONNECT_RECV_OPEN.
        /// </summary>
        public event RecvOpenEventHandler OnRecvOpen
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvOpen = (RecvOpenEventHandler)System.Delegate.Combine(m_OnRecvOpen, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvOpen = (RecvOpenEventHandler)System.Delegate.Remove(m_OnRecvOpen, value);
                GC.KeepAlive(this);
            }
        }
        private RecvOpenEventHandler m_OnRecvOpen;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvOpen(SimConnect value0, SIMCONNECT_RECV_OPEN value1)
        {
            RecvOpenEventHandler handler = m_OnRecvOpen;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 3. Like OnRecvNull, its delegate takes the uncast base SIMCONNECT_RECV.
        /// </summary>
        public event RecvQuitEventHandler OnRecvQuit
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvQuit = (RecvQuitEventHandler)System.Delegate.Combine(m_OnRecvQuit, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvQuit = (RecvQuitEventHandler)System.Delegate.Remove(m_OnRecvQuit, value);
                GC.KeepAlive(this);
            }
        }
        private RecvQuitEventHandler m_OnRecvQuit;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvQuit(SimConnect value0, SIMCONNECT_RECV value1)
        {
            RecvQuitEventHandler handler = m_OnRecvQuit;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 4, the plain event message, and not for dwID 67, which has
        /// OnRecvEvent64.
        /// </summary>
        public event RecvEventEventHandler OnRecvEvent
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvEvent = (RecvEventEventHandler)System.Delegate.Combine(m_OnRecvEvent, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvEvent = (RecvEventEventHandler)System.Delegate.Remove(m_OnRecvEvent, value);
                GC.KeepAlive(this);
            }
        }
        private RecvEventEventHandler m_OnRecvEvent;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvEvent(SimConnect value0, SIMCONNECT_RECV_EVENT value1)
        {
            RecvEventEventHandler handler = m_OnRecvEvent;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 5 with SIMCONNECT_RECV_EVENT_OBJECT_ADDREMOVE.
        /// </summary>
        public event RecvEventObjectAddremoveEventHandler OnRecvEventObjectAddremove
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvEventObjectAddremove = (RecvEventObjectAddremoveEventHandler)System.Delegate.Combine(m_OnRecvEventObjectAddremove, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvEventObjectAddremove = (RecvEventObjectAddremoveEventHandler)System.Delegate.Remove(m_OnRecvEventObjectAddremove, value);
                GC.KeepAlive(this);
            }
        }
        private RecvEventObjectAddremoveEventHandler m_OnRecvEventObjectAddremove;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvEventObjectAddremove(SimConnect value0, SIMCONNECT_RECV_EVENT_OBJECT_ADDREMOVE value1)
        {
            RecvEventObjectAddremoveEventHandler handler = m_OnRecvEventObjectAddremove;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 6. The W-suffixed form, dwID 73, goes to OnRecvEventFilenameW instead.
        /// </summary>
        public event RecvEventFilenameEventHandler OnRecvEventFilename
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvEventFilename = (RecvEventFilenameEventHandler)System.Delegate.Combine(m_OnRecvEventFilename, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvEventFilename = (RecvEventFilenameEventHandler)System.Delegate.Remove(m_OnRecvEventFilename, value);
                GC.KeepAlive(this);
            }
        }
        private RecvEventFilenameEventHandler m_OnRecvEventFilename;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvEventFilename(SimConnect value0, SIMCONNECT_RECV_EVENT_FILENAME value1)
        {
            RecvEventFilenameEventHandler handler = m_OnRecvEventFilename;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 7 with SIMCONNECT_RECV_EVENT_FRAME.
        /// </summary>
        public event RecvEventFrameEventHandler OnRecvEventFrame
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvEventFrame = (RecvEventFrameEventHandler)System.Delegate.Combine(m_OnRecvEventFrame, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvEventFrame = (RecvEventFrameEventHandler)System.Delegate.Remove(m_OnRecvEventFrame, value);
                GC.KeepAlive(this);
            }
        }
        private RecvEventFrameEventHandler m_OnRecvEventFrame;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvEventFrame(SimConnect value0, SIMCONNECT_RECV_EVENT_FRAME value1)
        {
            RecvEventFrameEventHandler handler = m_OnRecvEventFrame;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 8. The payload type is also a key RegisterDataDefineStruct uses in
        /// m_RegisteredStructs.
        /// </summary>
        public event RecvSimobjectDataEventHandler OnRecvSimobjectData
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvSimobjectData = (RecvSimobjectDataEventHandler)System.Delegate.Combine(m_OnRecvSimobjectData, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvSimobjectData = (RecvSimobjectDataEventHandler)System.Delegate.Remove(m_OnRecvSimobjectData, value);
                GC.KeepAlive(this);
            }
        }
        private RecvSimobjectDataEventHandler m_OnRecvSimobjectData;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvSimobjectData(SimConnect value0, SIMCONNECT_RECV_SIMOBJECT_DATA value1)
        {
            RecvSimobjectDataEventHandler handler = m_OnRecvSimobjectData;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 9 with SIMCONNECT_RECV_SIMOBJECT_DATA_BYTYPE.
        /// </summary>
        public event RecvSimobjectDataBytypeEventHandler OnRecvSimobjectDataBytype
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvSimobjectDataBytype = (RecvSimobjectDataBytypeEventHandler)System.Delegate.Combine(m_OnRecvSimobjectDataBytype, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvSimobjectDataBytype = (RecvSimobjectDataBytypeEventHandler)System.Delegate.Remove(m_OnRecvSimobjectDataBytype, value);
                GC.KeepAlive(this);
            }
        }
        private RecvSimobjectDataBytypeEventHandler m_OnRecvSimobjectDataBytype;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvSimobjectDataBytype(SimConnect value0, SIMCONNECT_RECV_SIMOBJECT_DATA_BYTYPE value1)
        {
            RecvSimobjectDataBytypeEventHandler handler = m_OnRecvSimobjectDataBytype;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 10 with SIMCONNECT_RECV_WEATHER_OBSERVATION.
        /// </summary>
        public event RecvWeatherObservationEventHandler OnRecvWeatherObservation
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvWeatherObservation = (RecvWeatherObservationEventHandler)System.Delegate.Combine(m_OnRecvWeatherObservation, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvWeatherObservation = (RecvWeatherObservationEventHandler)System.Delegate.Remove(m_OnRecvWeatherObservation, value);
                GC.KeepAlive(this);
            }
        }
        private RecvWeatherObservationEventHandler m_OnRecvWeatherObservation;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvWeatherObservation(SimConnect value0, SIMCONNECT_RECV_WEATHER_OBSERVATION value1)
        {
            RecvWeatherObservationEventHandler handler = m_OnRecvWeatherObservation;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 11 with SIMCONNECT_RECV_CLOUD_STATE.
        /// </summary>
        public event RecvCloudStateEventHandler OnRecvCloudState
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvCloudState = (RecvCloudStateEventHandler)System.Delegate.Combine(m_OnRecvCloudState, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvCloudState = (RecvCloudStateEventHandler)System.Delegate.Remove(m_OnRecvCloudState, value);
                GC.KeepAlive(this);
            }
        }
        private RecvCloudStateEventHandler m_OnRecvCloudState;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvCloudState(SimConnect value0, SIMCONNECT_RECV_CLOUD_STATE value1)
        {
            RecvCloudStateEventHandler handler = m_OnRecvCloudState;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 12 with SIMCONNECT_RECV_ASSIGNED_OBJECT_ID.
        /// </summary>
        public event RecvAssignedObjectIdEventHandler OnRecvAssignedObjectId
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvAssignedObjectId = (RecvAssignedObjectIdEventHandler)System.Delegate.Combine(m_OnRecvAssignedObjectId, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvAssignedObjectId = (RecvAssignedObjectIdEventHandler)System.Delegate.Remove(m_OnRecvAssignedObjectId, value);
                GC.KeepAlive(this);
            }
        }
        private RecvAssignedObjectIdEventHandler m_OnRecvAssignedObjectId;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvAssignedObjectId(SimConnect value0, SIMCONNECT_RECV_ASSIGNED_OBJECT_ID value1)
        {
            RecvAssignedObjectIdEventHandler handler = m_OnRecvAssignedObjectId;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 13 with SIMCONNECT_RECV_RESERVED_KEY.
        /// </summary>
        public event RecvReservedKeyEventHandler OnRecvReservedKey
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvReservedKey = (RecvReservedKeyEventHandler)System.Delegate.Combine(m_OnRecvReservedKey, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvReservedKey = (RecvReservedKeyEventHandler)System.Delegate.Remove(m_OnRecvReservedKey, value);
                GC.KeepAlive(this);
            }
        }
        private RecvReservedKeyEventHandler m_OnRecvReservedKey;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvReservedKey(SimConnect value0, SIMCONNECT_RECV_RESERVED_KEY value1)
        {
            RecvReservedKeyEventHandler handler = m_OnRecvReservedKey;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 14 with SIMCONNECT_RECV_CUSTOM_ACTION.
        /// </summary>
        public event RecvCustomActionEventHandler OnRecvCustomAction
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvCustomAction = (RecvCustomActionEventHandler)System.Delegate.Combine(m_OnRecvCustomAction, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvCustomAction = (RecvCustomActionEventHandler)System.Delegate.Remove(m_OnRecvCustomAction, value);
                GC.KeepAlive(this);
            }
        }
        private RecvCustomActionEventHandler m_OnRecvCustomAction;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvCustomAction(SimConnect value0, SIMCONNECT_RECV_CUSTOM_ACTION value1)
        {
            RecvCustomActionEventHandler handler = m_OnRecvCustomAction;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 15. The W-suffixed form, dwID 72, is delivered only to
        /// OnRecvSystemStateW.
        /// </summary>
        public event RecvSystemStateEventHandler OnRecvSystemState
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvSystemState = (RecvSystemStateEventHandler)System.Delegate.Combine(m_OnRecvSystemState, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvSystemState = (RecvSystemStateEventHandler)System.Delegate.Remove(m_OnRecvSystemState, value);
                GC.KeepAlive(this);
            }
        }
        private RecvSystemStateEventHandler m_OnRecvSystemState;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvSystemState(SimConnect value0, SIMCONNECT_RECV_SYSTEM_STATE value1)
        {
            RecvSystemStateEventHandler handler = m_OnRecvSystemState;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 16 (0x10). Its payload type is the key used by
        /// RegisterClientDataDefineStruct.
        /// </summary>
        public event RecvClientDataEventHandler OnRecvClientData
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvClientData = (RecvClientDataEventHandler)System.Delegate.Combine(m_OnRecvClientData, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvClientData = (RecvClientDataEventHandler)System.Delegate.Remove(m_OnRecvClientData, value);
                GC.KeepAlive(this);
            }
        }
        private RecvClientDataEventHandler m_OnRecvClientData;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvClientData(SimConnect value0, SIMCONNECT_RECV_CLIENT_DATA value1)
        {
            RecvClientDataEventHandler handler = m_OnRecvClientData;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 17 (0x11) with SIMCONNECT_RECV_EVENT_WEATHER_MODE.
        /// </summary>
        public event RecvEventWeatherModeEventHandler OnRecvEventWeatherMode
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvEventWeatherMode = (RecvEventWeatherModeEventHandler)System.Delegate.Combine(m_OnRecvEventWeatherMode, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvEventWeatherMode = (RecvEventWeatherModeEventHandler)System.Delegate.Remove(m_OnRecvEventWeatherMode, value);
                GC.KeepAlive(this);
            }
        }
        private RecvEventWeatherModeEventHandler m_OnRecvEventWeatherMode;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvEventWeatherMode(SimConnect value0, SIMCONNECT_RECV_EVENT_WEATHER_MODE value1)
        {
            RecvEventWeatherModeEventHandler handler = m_OnRecvEventWeatherMode;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 18 (0x12) with SIMCONNECT_RECV_AIRPORT_LIST.
        /// </summary>
        public event RecvAirportListEventHandler OnRecvAirportList
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvAirportList = (RecvAirportListEventHandler)System.Delegate.Combine(m_OnRecvAirportList, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvAirportList = (RecvAirportListEventHandler)System.Delegate.Remove(m_OnRecvAirportList, value);
                GC.KeepAlive(this);
            }
        }
        private RecvAirportListEventHandler m_OnRecvAirportList;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvAirportList(SimConnect value0, SIMCONNECT_RECV_AIRPORT_LIST value1)
        {
            RecvAirportListEventHandler handler = m_OnRecvAirportList;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 19 (0x13) with SIMCONNECT_RECV_VOR_LIST.
        /// </summary>
        public event RecvVorListEventHandler OnRecvVorList
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvVorList = (RecvVorListEventHandler)System.Delegate.Combine(m_OnRecvVorList, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvVorList = (RecvVorListEventHandler)System.Delegate.Remove(m_OnRecvVorList, value);
                GC.KeepAlive(this);
            }
        }
        private RecvVorListEventHandler m_OnRecvVorList;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvVorList(SimConnect value0, SIMCONNECT_RECV_VOR_LIST value1)
        {
            RecvVorListEventHandler handler = m_OnRecvVorList;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 20, written as decimal in the switch.
        /// </summary>
        public event RecvNdbListEventHandler OnRecvNdbList
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvNdbList = (RecvNdbListEventHandler)System.Delegate.Combine(m_OnRecvNdbList, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvNdbList = (RecvNdbListEventHandler)System.Delegate.Remove(m_OnRecvNdbList, value);
                GC.KeepAlive(this);
            }
        }
        private RecvNdbListEventHandler m_OnRecvNdbList;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvNdbList(SimConnect value0, SIMCONNECT_RECV_NDB_LIST value1)
        {
            RecvNdbListEventHandler handler = m_OnRecvNdbList;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 21 (0x15) with SIMCONNECT_RECV_WAYPOINT_LIST.
        /// </summary>
        public event RecvWaypointListEventHandler OnRecvWaypointList
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvWaypointList = (RecvWaypointListEventHandler)System.Delegate.Combine(m_OnRecvWaypointList, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvWaypointList = (RecvWaypointListEventHandler)System.Delegate.Remove(m_OnRecvWaypointList, value);
                GC.KeepAlive(this);
            }
        }
        private RecvWaypointListEventHandler m_OnRecvWaypointList;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvWaypointList(SimConnect value0, SIMCONNECT_RECV_WAYPOINT_LIST value1)
        {
            RecvWaypointListEventHandler handler = m_OnRecvWaypointList;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 22 (0x16). IDs 22, 23 and 24 are the three multiplayer events, each with
        /// its own delegate list.
        /// </summary>
        public event RecvEventMultiplayerServerStartedEventHandler OnRecvEventMultiplayerServerStarted
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvEventMultiplayerServerStarted = (RecvEventMultiplayerServerStartedEventHandler)System.Delegate.Combine(m_OnRecvEventMultiplayerServerStarted, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvEventMultiplayerServerStarted = (RecvEventMultiplayerServerStartedEventHandler)System.Delegate.Remove(m_OnRecvEventMultiplayerServerStarted, value);
                GC.KeepAlive(this);
            }
        }
        private RecvEventMultiplayerServerStartedEventHandler m_OnRecvEventMultiplayerServerStarted;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvEventMultiplayerServerStarted(SimConnect value0, SIMCONNECT_RECV_EVENT_MULTIPLAYER_SERVER_STARTED value1)
        {
            RecvEventMultiplayerServerStartedEventHandler handler = m_OnRecvEventMultiplayerServerStarted;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 23 (0x17).
        /// </summary>
        public event RecvEventMultiplayerClientStartedEventHandler OnRecvEventMultiplayerClientStarted
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvEventMultiplayerClientStarted = (RecvEventMultiplayerClientStartedEventHandler)System.Delegate.Combine(m_OnRecvEventMultiplayerClientStarted, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvEventMultiplayerClientStarted = (RecvEventMultiplayerClientStartedEventHandler)System.Delegate.Remove(m_OnRecvEventMultiplayerClientStarted, value);
                GC.KeepAlive(this);
            }
        }
        private RecvEventMultiplayerClientStartedEventHandler m_OnRecvEventMultiplayerClientStarted;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvEventMultiplayerClientStarted(SimConnect value0, SIMCONNECT_RECV_EVENT_MULTIPLAYER_CLIENT_STARTED value1)
        {
            RecvEventMultiplayerClientStartedEventHandler handler = m_OnRecvEventMultiplayerClientStarted;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 24 (0x18).
        /// </summary>
        public event RecvEventMultiplayerSessionEndedEventHandler OnRecvEventMultiplayerSessionEnded
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvEventMultiplayerSessionEnded = (RecvEventMultiplayerSessionEndedEventHandler)System.Delegate.Combine(m_OnRecvEventMultiplayerSessionEnded, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvEventMultiplayerSessionEnded = (RecvEventMultiplayerSessionEndedEventHandler)System.Delegate.Remove(m_OnRecvEventMultiplayerSessionEnded, value);
                GC.KeepAlive(this);
            }
        }
        private RecvEventMultiplayerSessionEndedEventHandler m_OnRecvEventMultiplayerSessionEnded;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvEventMultiplayerSessionEnded(SimConnect value0, SIMCONNECT_RECV_EVENT_MULTIPLAYER_SESSION_ENDED value1)
        {
            RecvEventMultiplayerSessionEndedEventHandler handler = m_OnRecvEventMultiplayerSessionEnded;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 25 (0x19) with SIMCONNECT_RECV_EVENT_RACE_END.
        /// </summary>
        public event RecvEventRaceEndEventHandler OnRecvEventRaceEnd
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvEventRaceEnd = (RecvEventRaceEndEventHandler)System.Delegate.Combine(m_OnRecvEventRaceEnd, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvEventRaceEnd = (RecvEventRaceEndEventHandler)System.Delegate.Remove(m_OnRecvEventRaceEnd, value);
                GC.KeepAlive(this);
            }
        }
        private RecvEventRaceEndEventHandler m_OnRecvEventRaceEnd;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvEventRaceEnd(SimConnect value0, SIMCONNECT_RECV_EVENT_RACE_END value1)
        {
            RecvEventRaceEndEventHandler handler = m_OnRecvEventRaceEnd;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 26 (0x1a) with SIMCONNECT_RECV_EVENT_RACE_LAP.
        /// </summary>
        public event RecvEventRaceLapEventHandler OnRecvEventRaceLap
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvEventRaceLap = (RecvEventRaceLapEventHandler)System.Delegate.Combine(m_OnRecvEventRaceLap, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvEventRaceLap = (RecvEventRaceLapEventHandler)System.Delegate.Remove(m_OnRecvEventRaceLap, value);
                GC.KeepAlive(this);
            }
        }
        private RecvEventRaceLapEventHandler m_OnRecvEventRaceLap;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvEventRaceLap(SimConnect value0, SIMCONNECT_RECV_EVENT_RACE_LAP value1)
        {
            RecvEventRaceLapEventHandler handler = m_OnRecvEventRaceLap;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 27 (0x1b) with SIMCONNECT_RECV_OBSERVER_DATA.
        /// </summary>
        public event RecvObserverDataEventHandler OnRecvObserverData
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvObserverData = (RecvObserverDataEventHandler)System.Delegate.Combine(m_OnRecvObserverData, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvObserverData = (RecvObserverDataEventHandler)System.Delegate.Remove(m_OnRecvObserverData, value);
                GC.KeepAlive(this);
            }
        }
        private RecvObserverDataEventHandler m_OnRecvObserverData;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvObserverData(SimConnect value0, SIMCONNECT_RECV_OBSERVER_DATA value1)
        {
            RecvObserverDataEventHandler handler = m_OnRecvObserverData;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 28 (0x1c) with SIMCONNECT_RECV_GROUND_INFO.
        /// </summary>
        public event RecvGroundInfoEventHandler OnRecvGroundInfo
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvGroundInfo = (RecvGroundInfoEventHandler)System.Delegate.Combine(m_OnRecvGroundInfo, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvGroundInfo = (RecvGroundInfoEventHandler)System.Delegate.Remove(m_OnRecvGroundInfo, value);
                GC.KeepAlive(this);
            }
        }
        private RecvGroundInfoEventHandler m_OnRecvGroundInfo;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvGroundInfo(SimConnect value0, SIMCONNECT_RECV_GROUND_INFO value1)
        {
            RecvGroundInfoEventHandler handler = m_OnRecvGroundInfo;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 29 (0x1d) with SIMCONNECT_RECV_SYNCHRONOUS_BLOCK.
        /// </summary>
        public event RecvSynchronousBlockEventHandler OnRecvSynchronousBlock
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvSynchronousBlock = (RecvSynchronousBlockEventHandler)System.Delegate.Combine(m_OnRecvSynchronousBlock, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvSynchronousBlock = (RecvSynchronousBlockEventHandler)System.Delegate.Remove(m_OnRecvSynchronousBlock, value);
                GC.KeepAlive(this);
            }
        }
        private RecvSynchronousBlockEventHandler m_OnRecvSynchronousBlock;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvSynchronousBlock(SimConnect value0, SIMCONNECT_RECV_SYNCHRONOUS_BLOCK value1)
        {
            RecvSynchronousBlockEventHandler handler = m_OnRecvSynchronousBlock;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 30, written as decimal in the switch; this is the first of the five
        /// external sim events.
        /// </summary>
        public event RecvExternalSimCreateEventHandler OnRecvExternalSimCreate
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvExternalSimCreate = (RecvExternalSimCreateEventHandler)System.Delegate.Combine(m_OnRecvExternalSimCreate, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvExternalSimCreate = (RecvExternalSimCreateEventHandler)System.Delegate.Remove(m_OnRecvExternalSimCreate, value);
                GC.KeepAlive(this);
            }
        }
        private RecvExternalSimCreateEventHandler m_OnRecvExternalSimCreate;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvExternalSimCreate(SimConnect value0, SIMCONNECT_RECV_EXTERNAL_SIM_CREATE value1)
        {
            RecvExternalSimCreateEventHandler handler = m_OnRecvExternalSimCreate;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 31 (0x1f).
        /// </summary>
        public event RecvExternalSimDestroyEventHandler OnRecvExternalSimDestroy
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvExternalSimDestroy = (RecvExternalSimDestroyEventHandler)System.Delegate.Combine(m_OnRecvExternalSimDestroy, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvExternalSimDestroy = (RecvExternalSimDestroyEventHandler)System.Delegate.Remove(m_OnRecvExternalSimDestroy, value);
                GC.KeepAlive(this);
            }
        }
        private RecvExternalSimDestroyEventHandler m_OnRecvExternalSimDestroy;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvExternalSimDestroy(SimConnect value0, SIMCONNECT_RECV_EXTERNAL_SIM_DESTROY value1)
        {
            RecvExternalSimDestroyEventHandler handler = m_OnRecvExternalSimDestroy;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 32 (0x20). Its payload type is the third key that
        /// RegisterDataDefineStruct fills.
        /// </summary>
        public event RecvExternalSimSimulateEventHandler OnRecvExternalSimSimulate
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvExternalSimSimulate = (RecvExternalSimSimulateEventHandler)System.Delegate.Combine(m_OnRecvExternalSimSimulate, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvExternalSimSimulate = (RecvExternalSimSimulateEventHandler)System.Delegate.Remove(m_OnRecvExternalSimSimulate, value);
                GC.KeepAlive(this);
            }
        }
        private RecvExternalSimSimulateEventHandler m_OnRecvExternalSimSimulate;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvExternalSimSimulate(SimConnect value0, SIMCONNECT_RECV_EXTERNAL_SIM_SIMULATE value1)
        {
            RecvExternalSimSimulateEventHandler handler = m_OnRecvExternalSimSimulate;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 33 (0x21).
        /// </summary>
        public event RecvExternalSimLocationChangedEventHandler OnRecvExternalSimLocationChanged
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvExternalSimLocationChanged = (RecvExternalSimLocationChangedEventHandler)System.Delegate.Combine(m_OnRecvExternalSimLocationChanged, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvExternalSimLocationChanged = (RecvExternalSimLocationChangedEventHandler)System.Delegate.Remove(m_OnRecvExternalSimLocationChanged, value);
                GC.KeepAlive(this);
            }
        }
        private RecvExternalSimLocationChangedEventHandler m_OnRecvExternalSimLocationChanged;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvExternalSimLocationChanged(SimConnect value0, SIMCONNECT_RECV_EXTERNAL_SIM_LOCATION_CHANGED value1)
        {
            RecvExternalSimLocationChangedEventHandler handler = m_OnRecvExternalSimLocationChanged;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 34 (0x22), the last external sim event.
        /// </summary>
        public event RecvExternalSimEventEventHandler OnRecvExternalSimEvent
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvExternalSimEvent = (RecvExternalSimEventEventHandler)System.Delegate.Combine(m_OnRecvExternalSimEvent, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvExternalSimEvent = (RecvExternalSimEventEventHandler)System.Delegate.Remove(m_OnRecvExternalSimEvent, value);
                GC.KeepAlive(this);
            }
        }
        private RecvExternalSimEventEventHandler m_OnRecvExternalSimEvent;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvExternalSimEvent(SimConnect value0, SIMCONNECT_RECV_EXTERNAL_SIM_EVENT value1)
        {
            RecvExternalSimEventEventHandler handler = m_OnRecvExternalSimEvent;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 35 (0x23) with SIMCONNECT_RECV_EVENT_WEAPON.
        /// </summary>
        public event RecvEventWeaponEventHandler OnRecvEventWeapon
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvEventWeapon = (RecvEventWeaponEventHandler)System.Delegate.Combine(m_OnRecvEventWeapon, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvEventWeapon = (RecvEventWeaponEventHandler)System.Delegate.Remove(m_OnRecvEventWeapon, value);
                GC.KeepAlive(this);
            }
        }
        private RecvEventWeaponEventHandler m_OnRecvEventWeapon;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvEventWeapon(SimConnect value0, SIMCONNECT_RECV_EVENT_WEAPON value1)
        {
            RecvEventWeaponEventHandler handler = m_OnRecvEventWeapon;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 36 (0x24) with SIMCONNECT_RECV_EVENT_COUNTERMEASURE.
        /// </summary>
        public event RecvEventCountermeasureEventHandler OnRecvEventCountermeasure
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvEventCountermeasure = (RecvEventCountermeasureEventHandler)System.Delegate.Combine(m_OnRecvEventCountermeasure, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvEventCountermeasure = (RecvEventCountermeasureEventHandler)System.Delegate.Remove(m_OnRecvEventCountermeasure, value);
                GC.KeepAlive(this);
            }
        }
        private RecvEventCountermeasureEventHandler m_OnRecvEventCountermeasure;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvEventCountermeasure(SimConnect value0, SIMCONNECT_RECV_EVENT_COUNTERMEASURE value1)
        {
            RecvEventCountermeasureEventHandler handler = m_OnRecvEventCountermeasure;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 37 (0x25) with SIMCONNECT_RECV_EVENT_OBJECT_DAMAGED_BY_WEAPON.
        /// </summary>
        public event RecvEventObjectDamagedByWeaponEventHandler OnRecvEventObjectDamagedByWeapon
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvEventObjectDamagedByWeapon = (RecvEventObjectDamagedByWeaponEventHandler)System.Delegate.Combine(m_OnRecvEventObjectDamagedByWeapon, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvEventObjectDamagedByWeapon = (RecvEventObjectDamagedByWeaponEventHandler)System.Delegate.Remove(m_OnRecvEventObjectDamagedByWeapon, value);
                GC.KeepAlive(this);
            }
        }
        private RecvEventObjectDamagedByWeaponEventHandler m_OnRecvEventObjectDamagedByWeapon;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvEventObjectDamagedByWeapon(SimConnect value0, SIMCONNECT_RECV_EVENT_OBJECT_DAMAGED_BY_WEAPON value1)
        {
            RecvEventObjectDamagedByWeaponEventHandler handler = m_OnRecvEventObjectDamagedByWeapon;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 38 (0x26) with SIMCONNECT_RECV_VERSION.
        /// </summary>
        public event RecvVersionEventHandler OnRecvVersion
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvVersion = (RecvVersionEventHandler)System.Delegate.Combine(m_OnRecvVersion, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvVersion = (RecvVersionEventHandler)System.Delegate.Remove(m_OnRecvVersion, value);
                GC.KeepAlive(this);
            }
        }
        private RecvVersionEventHandler m_OnRecvVersion;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvVersion(SimConnect value0, SIMCONNECT_RECV_VERSION value1)
        {
            RecvVersionEventHandler handler = m_OnRecvVersion;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 39 (0x27) with SIMCONNECT_RECV_SCENERY_COMPLEXITY.
        /// </summary>
        public event RecvSceneryComplexityEventHandler OnRecvSceneryComplexity
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvSceneryComplexity = (RecvSceneryComplexityEventHandler)System.Delegate.Combine(m_OnRecvSceneryComplexity, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvSceneryComplexity = (RecvSceneryComplexityEventHandler)System.Delegate.Remove(m_OnRecvSceneryComplexity, value);
                GC.KeepAlive(this);
            }
        }
        private RecvSceneryComplexityEventHandler m_OnRecvSceneryComplexity;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvSceneryComplexity(SimConnect value0, SIMCONNECT_RECV_SCENERY_COMPLEXITY value1)
        {
            RecvSceneryComplexityEventHandler handler = m_OnRecvSceneryComplexity;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 40, written as decimal in the switch.
        /// </summary>
        public event RecvShadowFlagsEventHandler OnRecvShadowFlags
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvShadowFlags = (RecvShadowFlagsEventHandler)System.Delegate.Combine(m_OnRecvShadowFlags, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvShadowFlags = (RecvShadowFlagsEventHandler)System.Delegate.Remove(m_OnRecvShadowFlags, value);
                GC.KeepAlive(this);
            }
        }
        private RecvShadowFlagsEventHandler m_OnRecvShadowFlags;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvShadowFlags(SimConnect value0, SIMCONNECT_RECV_SHADOW_FLAGS value1)
        {
            RecvShadowFlagsEventHandler handler = m_OnRecvShadowFlags;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 41 (0x29) with SIMCONNECT_RECV_TACAN_LIST.
        /// </summary>
        public event RecvTacanListEventHandler OnRecvTacanList
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvTacanList = (RecvTacanListEventHandler)System.Delegate.Combine(m_OnRecvTacanList, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvTacanList = (RecvTacanListEventHandler)System.Delegate.Remove(m_OnRecvTacanList, value);
                GC.KeepAlive(this);
            }
        }
        private RecvTacanListEventHandler m_OnRecvTacanList;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvTacanList(SimConnect value0, SIMCONNECT_RECV_TACAN_LIST value1)
        {
            RecvTacanListEventHandler handler = m_OnRecvTacanList;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 42 (0x2a). IDs 42 to 46 are the five camera messages, each with its own
        /// event.
        /// </summary>
        public event RecvCamera6dofEventHandler OnRecvCamera6dof
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvCamera6dof = (RecvCamera6dofEventHandler)System.Delegate.Combine(m_OnRecvCamera6dof, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvCamera6dof = (RecvCamera6dofEventHandler)System.Delegate.Remove(m_OnRecvCamera6dof, value);
                GC.KeepAlive(this);
            }
        }
        private RecvCamera6dofEventHandler m_OnRecvCamera6dof;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvCamera6dof(SimConnect value0, SIMCONNECT_RECV_CAMERA_6DOF value1)
        {
            RecvCamera6dofEventHandler handler = m_OnRecvCamera6dof;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 43 (0x2b) with SIMCONNECT_RECV_CAMERA_FOV.
        /// </summary>
        public event RecvCameraFovEventHandler OnRecvCameraFov
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvCameraFov = (RecvCameraFovEventHandler)System.Delegate.Combine(m_OnRecvCameraFov, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvCameraFov = (RecvCameraFovEventHandler)System.Delegate.Remove(m_OnRecvCameraFov, value);
                GC.KeepAlive(this);
            }
        }
        private RecvCameraFovEventHandler m_OnRecvCameraFov;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvCameraFov(SimConnect value0, SIMCONNECT_RECV_CAMERA_FOV value1)
        {
            RecvCameraFovEventHandler handler = m_OnRecvCameraFov;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 44 (0x2c) with SIMCONNECT_RECV_CAMERA_SENSOR_MODE.
        /// </summary>
        public event RecvCameraSensorModeEventHandler OnRecvCameraSensorMode
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvCameraSensorMode = (RecvCameraSensorModeEventHandler)System.Delegate.Combine(m_OnRecvCameraSensorMode, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvCameraSensorMode = (RecvCameraSensorModeEventHandler)System.Delegate.Remove(m_OnRecvCameraSensorMode, value);
                GC.KeepAlive(this);
            }
        }
        private RecvCameraSensorModeEventHandler m_OnRecvCameraSensorMode;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvCameraSensorMode(SimConnect value0, SIMCONNECT_RECV_CAMERA_SENSOR_MODE value1)
        {
            RecvCameraSensorModeEventHandler handler = m_OnRecvCameraSensorMode;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 45 (0x2d) with SIMCONNECT_RECV_CAMERA_WINDOW_POSITION.
        /// </summary>
        public event RecvCameraWindowPositionEventHandler OnRecvCameraWindowPosition
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvCameraWindowPosition = (RecvCameraWindowPositionEventHandler)System.Delegate.Combine(m_OnRecvCameraWindowPosition, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvCameraWindowPosition = (RecvCameraWindowPositionEventHandler)System.Delegate.Remove(m_OnRecvCameraWindowPosition, value);
                GC.KeepAlive(this);
            }
        }
        private RecvCameraWindowPositionEventHandler m_OnRecvCameraWindowPosition;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvCameraWindowPosition(SimConnect value0, SIMCONNECT_RECV_CAMERA_WINDOW_POSITION value1)
        {
            RecvCameraWindowPositionEventHandler handler = m_OnRecvCameraWindowPosition;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 46 (0x2e) with SIMCONNECT_RECV_CAMERA_WINDOW_SIZE.
        /// </summary>
        public event RecvCameraWindowSizeEventHandler OnRecvCameraWindowSize
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvCameraWindowSize = (RecvCameraWindowSizeEventHandler)System.Delegate.Combine(m_OnRecvCameraWindowSize, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvCameraWindowSize = (RecvCameraWindowSizeEventHandler)System.Delegate.Remove(m_OnRecvCameraWindowSize, value);
                GC.KeepAlive(this);
            }
        }
        private RecvCameraWindowSizeEventHandler m_OnRecvCameraWindowSize;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvCameraWindowSize(SimConnect value0, SIMCONNECT_RECV_CAMERA_WINDOW_SIZE value1)
        {
            RecvCameraWindowSizeEventHandler handler = m_OnRecvCameraWindowSize;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 47 (0x2f) with SIMCONNECT_RECV_MISSION_OBJECT_COUNT.
        /// </summary>
        public event RecvMissionObjectCountEventHandler OnRecvMissionObjectCount
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvMissionObjectCount = (RecvMissionObjectCountEventHandler)System.Delegate.Combine(m_OnRecvMissionObjectCount, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvMissionObjectCount = (RecvMissionObjectCountEventHandler)System.Delegate.Remove(m_OnRecvMissionObjectCount, value);
                GC.KeepAlive(this);
            }
        }
        private RecvMissionObjectCountEventHandler m_OnRecvMissionObjectCount;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvMissionObjectCount(SimConnect value0, SIMCONNECT_RECV_MISSION_OBJECT_COUNT value1)
        {
            RecvMissionObjectCountEventHandler handler = m_OnRecvMissionObjectCount;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 48 (0x30) with SIMCONNECT_RECV_GOAL. dwID 53 goes to the separate
        /// OnRecvGoalPair.
        /// </summary>
        public event RecvGoalEventHandler OnRecvGoal
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvGoal = (RecvGoalEventHandler)System.Delegate.Combine(m_OnRecvGoal, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvGoal = (RecvGoalEventHandler)System.Delegate.Remove(m_OnRecvGoal, value);
                GC.KeepAlive(this);
            }
        }
        private RecvGoalEventHandler m_OnRecvGoal;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvGoal(SimConnect value0, SIMCONNECT_RECV_GOAL value1)
        {
            RecvGoalEventHandler handler = m_OnRecvGoal;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 49 (0x31) with SIMCONNECT_RECV_MISSION_OBJECTIVE.
        /// </summary>
        public event RecvMissionObjectiveEventHandler OnRecvMissionObjective
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvMissionObjective = (RecvMissionObjectiveEventHandler)System.Delegate.Combine(m_OnRecvMissionObjective, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvMissionObjective = (RecvMissionObjectiveEventHandler)System.Delegate.Remove(m_OnRecvMissionObjective, value);
                GC.KeepAlive(this);
            }
        }
        private RecvMissionObjectiveEventHandler m_OnRecvMissionObjective;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvMissionObjective(SimConnect value0, SIMCONNECT_RECV_MISSION_OBJECTIVE value1)
        {
            RecvMissionObjectiveEventHandler handler = m_OnRecvMissionObjective;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 50, written as decimal in the switch.
        /// </summary>
        public event RecvFlightSegmentEventHandler OnRecvFlightSegment
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvFlightSegment = (RecvFlightSegmentEventHandler)System.Delegate.Combine(m_OnRecvFlightSegment, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvFlightSegment = (RecvFlightSegmentEventHandler)System.Delegate.Remove(m_OnRecvFlightSegment, value);
                GC.KeepAlive(this);
            }
        }
        private RecvFlightSegmentEventHandler m_OnRecvFlightSegment;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvFlightSegment(SimConnect value0, SIMCONNECT_RECV_FLIGHT_SEGMENT value1)
        {
            RecvFlightSegmentEventHandler handler = m_OnRecvFlightSegment;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 51 (0x33) with SIMCONNECT_RECV_PARAMETER_RANGE.
        /// </summary>
        public event RecvParameterRangeEventHandler OnRecvParameterRange
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvParameterRange = (RecvParameterRangeEventHandler)System.Delegate.Combine(m_OnRecvParameterRange, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvParameterRange = (RecvParameterRangeEventHandler)System.Delegate.Remove(m_OnRecvParameterRange, value);
                GC.KeepAlive(this);
            }
        }
        private RecvParameterRangeEventHandler m_OnRecvParameterRange;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvParameterRange(SimConnect value0, SIMCONNECT_RECV_PARAMETER_RANGE value1)
        {
            RecvParameterRangeEventHandler handler = m_OnRecvParameterRange;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 52 (0x34), separate from the dwID 50 flight segment event.
        /// </summary>
        public event RecvFlightSegmentReadyForGradingEventHandler OnRecvFlightSegmentReadyForGrading
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvFlightSegmentReadyForGrading = (RecvFlightSegmentReadyForGradingEventHandler)System.Delegate.Combine(m_OnRecvFlightSegmentReadyForGrading, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvFlightSegmentReadyForGrading = (RecvFlightSegmentReadyForGradingEventHandler)System.Delegate.Remove(m_OnRecvFlightSegmentReadyForGrading, value);
                GC.KeepAlive(this);
            }
        }
        private RecvFlightSegmentReadyForGradingEventHandler m_OnRecvFlightSegmentReadyForGrading;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvFlightSegmentReadyForGrading(SimConnect value0, SIMCONNECT_RECV_FLIGHT_SEGMENT_READY_FOR_GRADING value1)
        {
            RecvFlightSegmentReadyForGradingEventHandler handler = m_OnRecvFlightSegmentReadyForGrading;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 53 (0x35) with SIMCONNECT_RECV_GOAL_PAIR.
        /// </summary>
        public event RecvGoalPairEventHandler OnRecvGoalPair
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvGoalPair = (RecvGoalPairEventHandler)System.Delegate.Combine(m_OnRecvGoalPair, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvGoalPair = (RecvGoalPairEventHandler)System.Delegate.Remove(m_OnRecvGoalPair, value);
                GC.KeepAlive(this);
            }
        }
        private RecvGoalPairEventHandler m_OnRecvGoalPair;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvGoalPair(SimConnect value0, SIMCONNECT_RECV_GOAL_PAIR value1)
        {
            RecvGoalPairEventHandler handler = m_OnRecvGoalPair;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 54 (0x36) with SIMCONNECT_RECV_EVENT_FLIGHT_ANALYSIS_DIAGRAMS.
        /// </summary>
        public event RecvEventFlightAnalysisDiagramsEventHandler OnRecvEventFlightAnalysisDiagrams
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvEventFlightAnalysisDiagrams = (RecvEventFlightAnalysisDiagramsEventHandler)System.Delegate.Combine(m_OnRecvEventFlightAnalysisDiagrams, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvEventFlightAnalysisDiagrams = (RecvEventFlightAnalysisDiagramsEventHandler)System.Delegate.Remove(m_OnRecvEventFlightAnalysisDiagrams, value);
                GC.KeepAlive(this);
            }
        }
        private RecvEventFlightAnalysisDiagramsEventHandler m_OnRecvEventFlightAnalysisDiagrams;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvEventFlightAnalysisDiagrams(SimConnect value0, SIMCONNECT_RECV_EVENT_FLIGHT_ANALYSIS_DIAGRAMS value1)
        {
            RecvEventFlightAnalysisDiagramsEventHandler handler = m_OnRecvEventFlightAnalysisDiagrams;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 55 (0x37) with SIMCONNECT_RECV_LANDING_TRIGGER_INFO.
        /// </summary>
        public event RecvLandingTriggerInfoEventHandler OnRecvLandingTriggerInfo
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvLandingTriggerInfo = (RecvLandingTriggerInfoEventHandler)System.Delegate.Combine(m_OnRecvLandingTriggerInfo, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvLandingTriggerInfo = (RecvLandingTriggerInfoEventHandler)System.Delegate.Remove(m_OnRecvLandingTriggerInfo, value);
                GC.KeepAlive(this);
            }
        }
        private RecvLandingTriggerInfoEventHandler m_OnRecvLandingTriggerInfo;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvLandingTriggerInfo(SimConnect value0, SIMCONNECT_RECV_LANDING_TRIGGER_INFO value1)
        {
            RecvLandingTriggerInfoEventHandler handler = m_OnRecvLandingTriggerInfo;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 56 (0x38) with SIMCONNECT_RECV_LANDING_INFO.
        /// </summary>
        public event RecvLandingInfoEventHandler OnRecvLandingInfo
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvLandingInfo = (RecvLandingInfoEventHandler)System.Delegate.Combine(m_OnRecvLandingInfo, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvLandingInfo = (RecvLandingInfoEventHandler)System.Delegate.Remove(m_OnRecvLandingInfo, value);
                GC.KeepAlive(this);
            }
        }
        private RecvLandingInfoEventHandler m_OnRecvLandingInfo;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvLandingInfo(SimConnect value0, SIMCONNECT_RECV_LANDING_INFO value1)
        {
            RecvLandingInfoEventHandler handler = m_OnRecvLandingInfo;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 57 (0x39) with SIMCONNECT_RECV_SESSION_DURATION.
        /// </summary>
        public event RecvSessionDurationEventHandler OnRecvSessionDuration
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvSessionDuration = (RecvSessionDurationEventHandler)System.Delegate.Combine(m_OnRecvSessionDuration, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvSessionDuration = (RecvSessionDurationEventHandler)System.Delegate.Remove(m_OnRecvSessionDuration, value);
                GC.KeepAlive(this);
            }
        }
        private RecvSessionDurationEventHandler m_OnRecvSessionDuration;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvSessionDuration(SimConnect value0, SIMCONNECT_RECV_SESSION_DURATION value1)
        {
            RecvSessionDurationEventHandler handler = m_OnRecvSessionDuration;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 58 (0x3a) with SIMCONNECT_RECV_ATTACHPOINT_DATA.
        /// </summary>
        public event RecvAttachpointDataEventHandler OnRecvAttachpointData
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvAttachpointData = (RecvAttachpointDataEventHandler)System.Delegate.Combine(m_OnRecvAttachpointData, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvAttachpointData = (RecvAttachpointDataEventHandler)System.Delegate.Remove(m_OnRecvAttachpointData, value);
                GC.KeepAlive(this);
            }
        }
        private RecvAttachpointDataEventHandler m_OnRecvAttachpointData;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvAttachpointData(SimConnect value0, SIMCONNECT_RECV_ATTACHPOINT_DATA value1)
        {
            RecvAttachpointDataEventHandler handler = m_OnRecvAttachpointData;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 59 (0x3b) with SIMCONNECT_RECV_PLAYBACK_STATE_CHANGED.
        /// </summary>
        public event RecvPlaybackStateChangedEventHandler OnRecvPlaybackStateChanged
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvPlaybackStateChanged = (RecvPlaybackStateChangedEventHandler)System.Delegate.Combine(m_OnRecvPlaybackStateChanged, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvPlaybackStateChanged = (RecvPlaybackStateChangedEventHandler)System.Delegate.Remove(m_OnRecvPlaybackStateChanged, value);
                GC.KeepAlive(this);
            }
        }
        private RecvPlaybackStateChangedEventHandler m_OnRecvPlaybackStateChanged;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvPlaybackStateChanged(SimConnect value0, SIMCONNECT_RECV_PLAYBACK_STATE_CHANGED value1)
        {
            RecvPlaybackStateChangedEventHandler handler = m_OnRecvPlaybackStateChanged;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 60, written as decimal in the switch.
        /// </summary>
        public event RecvRecorderStateChangedEventHandler OnRecvRecorderStateChanged
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvRecorderStateChanged = (RecvRecorderStateChangedEventHandler)System.Delegate.Combine(m_OnRecvRecorderStateChanged, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvRecorderStateChanged = (RecvRecorderStateChangedEventHandler)System.Delegate.Remove(m_OnRecvRecorderStateChanged, value);
                GC.KeepAlive(this);
            }
        }
        private RecvRecorderStateChangedEventHandler m_OnRecvRecorderStateChanged;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvRecorderStateChanged(SimConnect value0, SIMCONNECT_RECV_RECORDER_STATE_CHANGED value1)
        {
            RecvRecorderStateChangedEventHandler handler = m_OnRecvRecorderStateChanged;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 61 (0x3d). The W-suffixed form, dwID 70, goes only to
        /// OnRecvRecordingInfoW.
        /// </summary>
        public event RecvRecordingInfoEventHandler OnRecvRecordingInfo
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvRecordingInfo = (RecvRecordingInfoEventHandler)System.Delegate.Combine(m_OnRecvRecordingInfo, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvRecordingInfo = (RecvRecordingInfoEventHandler)System.Delegate.Remove(m_OnRecvRecordingInfo, value);
                GC.KeepAlive(this);
            }
        }
        private RecvRecordingInfoEventHandler m_OnRecvRecordingInfo;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvRecordingInfo(SimConnect value0, SIMCONNECT_RECV_RECORDING_INFO value1)
        {
            RecvRecordingInfoEventHandler handler = m_OnRecvRecordingInfo;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 62 (0x3e). The W-suffixed form, dwID 71, goes only to
        /// OnRecvRecordingBookmarkInfoW.
        /// </summary>
        public event RecvRecordingBookmarkInfoEventHandler OnRecvRecordingBookmarkInfo
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvRecordingBookmarkInfo = (RecvRecordingBookmarkInfoEventHandler)System.Delegate.Combine(m_OnRecvRecordingBookmarkInfo, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvRecordingBookmarkInfo = (RecvRecordingBookmarkInfoEventHandler)System.Delegate.Remove(m_OnRecvRecordingBookmarkInfo, value);
                GC.KeepAlive(this);
            }
        }
        private RecvRecordingBookmarkInfoEventHandler m_OnRecvRecordingBookmarkInfo;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvRecordingBookmarkInfo(SimConnect value0, SIMCONNECT_RECV_RECORDING_BOOKMARK_INFO value1)
        {
            RecvRecordingBookmarkInfoEventHandler handler = m_OnRecvRecordingBookmarkInfo;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 63 (0x3f) with SIMCONNECT_RECV_TRAFFIC_SETTINGS.
        /// </summary>
        public event RecvTrafficSettingsEventHandler OnRecvTrafficSettings
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvTrafficSettings = (RecvTrafficSettingsEventHandler)System.Delegate.Combine(m_OnRecvTrafficSettings, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvTrafficSettings = (RecvTrafficSettingsEventHandler)System.Delegate.Remove(m_OnRecvTrafficSettings, value);
                GC.KeepAlive(this);
            }
        }
        private RecvTrafficSettingsEventHandler m_OnRecvTrafficSettings;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvTrafficSettings(SimConnect value0, SIMCONNECT_RECV_TRAFFIC_SETTINGS value1)
        {
            RecvTrafficSettingsEventHandler handler = m_OnRecvTrafficSettings;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 64 (0x40) with SIMCONNECT_RECV_JOYSTICK_DEVICE_INFO.
        /// </summary>
        public event RecvJoystickDeviceInfoEventHandler OnRecvJoystickDeviceInfo
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvJoystickDeviceInfo = (RecvJoystickDeviceInfoEventHandler)System.Delegate.Combine(m_OnRecvJoystickDeviceInfo, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvJoystickDeviceInfo = (RecvJoystickDeviceInfoEventHandler)System.Delegate.Remove(m_OnRecvJoystickDeviceInfo, value);
                GC.KeepAlive(this);
            }
        }
        private RecvJoystickDeviceInfoEventHandler m_OnRecvJoystickDeviceInfo;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvJoystickDeviceInfo(SimConnect value0, SIMCONNECT_RECV_JOYSTICK_DEVICE_INFO value1)
        {
            RecvJoystickDeviceInfoEventHandler handler = m_OnRecvJoystickDeviceInfo;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 65 (0x41) with SIMCONNECT_RECV_MOBILE_SCENERY_IN_RADIUS.
        /// </summary>
        public event RecvMobileSceneryInRadiusEventHandler OnRecvMobileSceneryInRadius
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvMobileSceneryInRadius = (RecvMobileSceneryInRadiusEventHandler)System.Delegate.Combine(m_OnRecvMobileSceneryInRadius, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvMobileSceneryInRadius = (RecvMobileSceneryInRadiusEventHandler)System.Delegate.Remove(m_OnRecvMobileSceneryInRadius, value);
                GC.KeepAlive(this);
            }
        }
        private RecvMobileSceneryInRadiusEventHandler m_OnRecvMobileSceneryInRadius;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvMobileSceneryInRadius(SimConnect value0, SIMCONNECT_RECV_MOBILE_SCENERY_IN_RADIUS value1)
        {
            RecvMobileSceneryInRadiusEventHandler handler = m_OnRecvMobileSceneryInRadius;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 66 (0x42) with SIMCONNECT_RECV_MOBILE_SCENERY_DATA.
        /// </summary>
        public event RecvMobileSceneryDataEventHandler OnRecvMobileSceneryData
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvMobileSceneryData = (RecvMobileSceneryDataEventHandler)System.Delegate.Combine(m_OnRecvMobileSceneryData, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvMobileSceneryData = (RecvMobileSceneryDataEventHandler)System.Delegate.Remove(m_OnRecvMobileSceneryData, value);
                GC.KeepAlive(this);
            }
        }
        private RecvMobileSceneryDataEventHandler m_OnRecvMobileSceneryData;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvMobileSceneryData(SimConnect value0, SIMCONNECT_RECV_MOBILE_SCENERY_DATA value1)
        {
            RecvMobileSceneryDataEventHandler handler = m_OnRecvMobileSceneryData;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 67 (0x43) with SIMCONNECT_RECV_EVENT_64, separate from OnRecvEvent at
        /// dwID 4.
        /// </summary>
        public event RecvEvent64EventHandler OnRecvEvent64
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvEvent64 = (RecvEvent64EventHandler)System.Delegate.Combine(m_OnRecvEvent64, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvEvent64 = (RecvEvent64EventHandler)System.Delegate.Remove(m_OnRecvEvent64, value);
                GC.KeepAlive(this);
            }
        }
        private RecvEvent64EventHandler m_OnRecvEvent64;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvEvent64(SimConnect value0, SIMCONNECT_RECV_EVENT_64 value1)
        {
            RecvEvent64EventHandler handler = m_OnRecvEvent64;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 68 (0x44) with SIMCONNECT_RECV_EVENT_TEXT.
        /// </summary>
        public event RecvEventTextEventHandler OnRecvEventText
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvEventText = (RecvEventTextEventHandler)System.Delegate.Combine(m_OnRecvEventText, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvEventText = (RecvEventTextEventHandler)System.Delegate.Remove(m_OnRecvEventText, value);
                GC.KeepAlive(this);
            }
        }
        private RecvEventTextEventHandler m_OnRecvEventText;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvEventText(SimConnect value0, SIMCONNECT_RECV_EVENT_TEXT value1)
        {
            RecvEventTextEventHandler handler = m_OnRecvEventText;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 69 (0x45) with SIMCONNECT_RECV_EVENT_TEXT_DESTROYED.
        /// </summary>
        public event RecvEventTextDestroyedEventHandler OnRecvEventTextDestroyed
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvEventTextDestroyed = (RecvEventTextDestroyedEventHandler)System.Delegate.Combine(m_OnRecvEventTextDestroyed, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvEventTextDestroyed = (RecvEventTextDestroyedEventHandler)System.Delegate.Remove(m_OnRecvEventTextDestroyed, value);
                GC.KeepAlive(this);
            }
        }
        private RecvEventTextDestroyedEventHandler m_OnRecvEventTextDestroyed;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvEventTextDestroyed(SimConnect value0, SIMCONNECT_RECV_EVENT_TEXT_DESTROYED value1)
        {
            RecvEventTextDestroyedEventHandler handler = m_OnRecvEventTextDestroyed;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 70, written as decimal in the switch.
        /// </summary>
        public event RecvRecordingInfoWEventHandler OnRecvRecordingInfoW
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvRecordingInfoW = (RecvRecordingInfoWEventHandler)System.Delegate.Combine(m_OnRecvRecordingInfoW, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvRecordingInfoW = (RecvRecordingInfoWEventHandler)System.Delegate.Remove(m_OnRecvRecordingInfoW, value);
                GC.KeepAlive(this);
            }
        }
        private RecvRecordingInfoWEventHandler m_OnRecvRecordingInfoW;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvRecordingInfoW(SimConnect value0, SIMCONNECT_RECV_RECORDING_INFO_W value1)
        {
            RecvRecordingInfoWEventHandler handler = m_OnRecvRecordingInfoW;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 71 (0x47).
        /// </summary>
        public event RecvRecordingBookmarkInfoWEventHandler OnRecvRecordingBookmarkInfoW
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvRecordingBookmarkInfoW = (RecvRecordingBookmarkInfoWEventHandler)System.Delegate.Combine(m_OnRecvRecordingBookmarkInfoW, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvRecordingBookmarkInfoW = (RecvRecordingBookmarkInfoWEventHandler)System.Delegate.Remove(m_OnRecvRecordingBookmarkInfoW, value);
                GC.KeepAlive(this);
            }
        }
        private RecvRecordingBookmarkInfoWEventHandler m_OnRecvRecordingBookmarkInfoW;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvRecordingBookmarkInfoW(SimConnect value0, SIMCONNECT_RECV_RECORDING_BOOKMARK_INFO_W value1)
        {
            RecvRecordingBookmarkInfoWEventHandler handler = m_OnRecvRecordingBookmarkInfoW;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 72 (0x48).
        /// </summary>
        public event RecvSystemStateWEventHandler OnRecvSystemStateW
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvSystemStateW = (RecvSystemStateWEventHandler)System.Delegate.Combine(m_OnRecvSystemStateW, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvSystemStateW = (RecvSystemStateWEventHandler)System.Delegate.Remove(m_OnRecvSystemStateW, value);
                GC.KeepAlive(this);
            }
        }
        private RecvSystemStateWEventHandler m_OnRecvSystemStateW;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvSystemStateW(SimConnect value0, SIMCONNECT_RECV_SYSTEM_STATE_W value1)
        {
            RecvSystemStateWEventHandler handler = m_OnRecvSystemStateW;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }
        /// <summary>
        /// Raised for dwID 73 (0x49), the highest ID that OnReceiveMessage routes.
        /// </summary>
        public event RecvEventFilenameWEventHandler OnRecvEventFilenameW
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                m_OnRecvEventFilenameW = (RecvEventFilenameWEventHandler)System.Delegate.Combine(m_OnRecvEventFilenameW, value);
                GC.KeepAlive(this);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                m_OnRecvEventFilenameW = (RecvEventFilenameWEventHandler)System.Delegate.Remove(m_OnRecvEventFilenameW, value);
                GC.KeepAlive(this);
            }
        }
        private RecvEventFilenameWEventHandler m_OnRecvEventFilenameW;
        [System.Runtime.CompilerServices.SpecialName]
        protected void raise_OnRecvEventFilenameW(SimConnect value0, SIMCONNECT_RECV_EVENT_FILENAME_W value1)
        {
            RecvEventFilenameWEventHandler handler = m_OnRecvEventFilenameW;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }

        /// <summary>
        /// GroupID and EventID are converted with Convert.ToUInt32 before the call. A negative enum
        /// value throws OverflowException there, and no native call is made. The native function
        /// receives ObjectID, event, dwData, group and flags in that order, so the group that was
        /// converted first still goes fourth. Flags is cast straight to UInt32, so combined flag
        /// bits pass through unchanged.
        /// </summary>
        public unsafe void TransmitClientEvent(
            [In] UInt32 ObjectID,
            [In] Enum EventID,
            [In] UInt32 dwData,
            [In] Enum GroupID,
            [In] SIMCONNECT_EVENT_FLAG Flags)
        {
            try
            {
                Int32 num1;
                UInt32 num = Convert.ToUInt32(GroupID);
                UInt32 num2 = Convert.ToUInt32(EventID);
                num1 = Module1.SimConnect_TransmitClientEvent(__hSimConnect.ToPointer(), ObjectID, num2, dwData, num, (UInt32)Flags);
                // HRESULT failures have the sign bit set. Testing num1 < 0 therefore catches every
                // failure code, while success codes such as 0 fall through and their value is
                // discarded.
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            // Keeping the instance reachable until after the native call has returned stops the
            // collector from treating it as unreachable while its handle is in use by that call.
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// dwState is cast to global::SIMCONNECT_STATE, the native enum of the same name, and keeps
        /// its numeric value. Only EventID goes through Convert.ToUInt32.
        /// </summary>
        public unsafe void SetSystemEventState(
            [In] Enum EventID,
            [In] SIMCONNECT_STATE dwState)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(EventID);
                num1 = Module1.SimConnect_SetSystemEventState(__hSimConnect.ToPointer(), num, (global::SIMCONNECT_STATE)dwState);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// bMaskable is marshalled as a single byte (U1) and then widened to 1 or 0 in an int for
        /// the native call. EventID is converted first, but the native arguments are group, event
        /// and mask.
        /// </summary>
        public unsafe void AddClientEventToNotificationGroup(
            [In] Enum GroupID,
            [In] Enum EventID,
            [In, MarshalAs(UnmanagedType.U1)] Boolean bMaskable)
        {
            try
            {
                int i= bMaskable ? 1 : 0;
                int num1;
                UInt32 num = Convert.ToUInt32(EventID);
                UInt32 num2 = Convert.ToUInt32(GroupID);
                num1 = Module1.SimConnect_AddClientEventToNotificationGroup(__hSimConnect.ToPointer(), num2, num, i);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// The native argument order is group then event, even though EventID is converted first.
        /// Either conversion can throw OverflowException for a negative enum value before any
        /// native call happens.
        /// </summary>
        public unsafe void RemoveClientEvent(
            [In] Enum GroupID,
            [In] Enum EventID)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(EventID);
                UInt32 num2 = Convert.ToUInt32(GroupID);
                num1 = Module1.SimConnect_RemoveClientEvent(__hSimConnect.ToPointer(), num2, num);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// uPriority passes through untouched, so values such as SIMCONNECT_GROUP_PRIORITY_LOWEST
        /// (4000000000) reach the native call exactly.
        /// </summary>
        public unsafe void SetNotificationGroupPriority(
            [In] Enum GroupID,
            [In ] UInt32 uPriority)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(GroupID);
                num1 = Module1.SimConnect_SetNotificationGroupPriority(__hSimConnect.ToPointer(), num, uPriority);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Takes only the group. GroupID 5, for example, becomes 5u and is passed with the handle.
        /// </summary>
        public unsafe void ClearNotificationGroup(
            [In] Enum GroupID)
        {
            try
            {
                Int32 num1;
                UInt32 num = Convert.ToUInt32(GroupID);
                num1 = Module1.SimConnect_ClearNotificationGroup(__hSimConnect.ToPointer(), num);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// dwReserved and Flags are plain UInt32 values that go through unchanged. Only GroupID is
        /// converted.
        /// </summary>
        public unsafe void RequestNotificationGroup(
            [In] Enum GroupID,
            [In ] UInt32 dwReserved,
            [In ] UInt32 Flags)
        {
            try
            {
                Int32 num1;
                UInt32 num = Convert.ToUInt32(GroupID);
                num1 = Module1.SimConnect_RequestNotificationGroup(__hSimConnect.ToPointer(), num, dwReserved, Flags);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Only the native definition is cleared. Any type registered for this define ID through
        /// RegisterStruct stays in m_RegisteredStructs and is still used by
        /// MarshalRegisteredPtrToObject.
        /// </summary>
        public unsafe void ClearDataDefinition(
            [In] Enum DefineID)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(DefineID);
                num1 = Module1.SimConnect_ClearDataDefinition(__hSimConnect.ToPointer(), num);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// DefineID is converted into num and RequestID into num2, but the native call receives
        /// request before define. Period is cast to the native enum, Flags to UInt32, and origin,
        /// interval and limit pass through unchanged.
        /// </summary>
        public unsafe void RequestDataOnSimObject(
            [In] Enum RequestID,
            [In] Enum DefineID,
            [In ] UInt32 ObjectID,
            [In] SIMCONNECT_PERIOD Period,
            [In] SIMCONNECT_DATA_REQUEST_FLAG Flags,
            [In ] UInt32 origin,
            [In ] UInt32 interval,
            [In ] UInt32 limit)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(DefineID);
                UInt32 num2 = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_RequestDataOnSimObject(__hSimConnect.ToPointer(), num2, num, ObjectID, (global::SIMCONNECT_PERIOD)Period, (UInt32)Flags, origin, interval, limit);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// dwRadiusMeters passes through unchanged, and type is cast to the native
        /// SIMCONNECT_SIMOBJECT_TYPE. As in RequestDataOnSimObject, request precedes define in the
        /// native call.
        /// </summary>
        public unsafe void RequestDataOnSimObjectType(
            [In ] Enum RequestID,
            [In ] Enum DefineID,
            [In ] UInt32 dwRadiusMeters,
            [In] SIMCONNECT_SIMOBJECT_TYPE type)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(DefineID);
                UInt32 num2 = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_RequestDataOnSimObjectType(__hSimConnect.ToPointer(), num2, num, dwRadiusMeters, (global::SIMCONNECT_SIMOBJECT_TYPE)type);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Mirrors SetNotificationGroupPriority but calls the input-group function. uPriority goes
        /// through without conversion.
        /// </summary>
        public unsafe void SetInputGroupPriority(
            [In] Enum GroupID,
            [In ] UInt32 uPriority)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(GroupID);
                num1 = Module1.SimConnect_SetInputGroupPriority(__hSimConnect.ToPointer(), num, uPriority);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Converts GroupID and passes it with the handle to the input-group clear function.
        /// </summary>
        public unsafe void ClearInputGroup(
            [In] Enum GroupID)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(GroupID);
                num1 = Module1.SimConnect_ClearInputGroup(__hSimConnect.ToPointer(), num);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Unlike SetSystemEventState, dwState here is a plain UInt32 with no enum cast, so any
        /// number reaches the native call.
        /// </summary>
        public unsafe void SetInputGroupState(
            [In] Enum GroupID,
            [In ] UInt32 dwState)
        {
            try
            {
                Int32 num1;
                UInt32 num = Convert.ToUInt32(GroupID);
                num1 = Module1.SimConnect_SetInputGroupState(__hSimConnect.ToPointer(), num, dwState);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Converts EventID and passes it alone with the handle. A negative enum value throws
        /// before the native call.
        /// </summary>
        public unsafe void UnsubscribeFromSystemEvent(
            [In] Enum EventID)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(EventID);
                num1 = Module1.SimConnect_UnsubscribeFromSystemEvent(__hSimConnect.ToPointer(), num);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// lat, lon and alt are passed as floats without any range check. Only RequestID goes
        /// through Convert.ToUInt32.
        /// </summary>
        public unsafe void WeatherRequestInterpolatedObservation(
            [In ] Enum RequestID,
            [In ] Single lat,
            [In ] Single lon,
            [In ] Single alt)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_WeatherRequestInterpolatedObservation(__hSimConnect.ToPointer(), num, lat, lon, alt);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Same as WeatherRequestInterpolatedObservation without the altitude argument.
        /// </summary>
        public unsafe void WeatherRequestObservationAtNearestStation(
            [In ] Enum RequestID,
            [In ] Single lat,
            [In ] Single lon)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_WeatherRequestObservationAtNearestStation(__hSimConnect.ToPointer(), num, lat, lon);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// There are no enum arguments, so no conversion can throw before the call. The only
        /// failure path is a negative HRESULT from the native function.
        /// </summary>
        public unsafe void WeatherSetModeServer(
            [In ] UInt32 dwPort,
            [In ] UInt32 dwSeconds)
        {
            try
            {
                Int32 num1;
                num1 = Module1.SimConnect_WeatherSetModeServer(__hSimConnect.ToPointer(), dwPort, dwSeconds);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// The handle is the only argument.
        /// </summary>
        public unsafe void WeatherSetModeGlobal()
        {
            try
            {
                int num1;
                num1 = Module1.SimConnect_WeatherSetModeGlobal(__hSimConnect.ToPointer());
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// The handle is the only argument.
        /// </summary>
        public unsafe void WeatherSetModeCustom()
        {
            try
            {
                int num1;
                num1 = Module1.SimConnect_WeatherSetModeCustom(__hSimConnect.ToPointer());
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// dwRate passes through unchanged.
        /// </summary>
        public unsafe void WeatherSetDynamicUpdateRate(
            [In ] UInt32 dwRate)
        {
            try
            {
                int num1;
                num1 = Module1.SimConnect_WeatherSetDynamicUpdateRate(__hSimConnect.ToPointer(), dwRate);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// The six bounds go through as floats in min-lat, min-lon, min-alt, max-lat, max-lon,
        /// max-alt order, and dwFlags last. Nothing here checks that each min is below its max.
        /// </summary>
        public unsafe void WeatherRequestCloudState(
            [In] Enum RequestID,
            [In] Single minLat,
            [In] Single minLon,
            [In] Single minAlt,
            [In] Single maxLat,
            [In] Single maxLon,
            [In] Single maxAlt,
            [In] UInt32 dwFlags)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_WeatherRequestCloudState(__hSimConnect.ToPointer(), num, minLat, minLon, minAlt, maxLat, maxLon, maxAlt, dwFlags);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// The thirteen floats after RequestID go to the native call in declaration order. None is
        /// compared with MAX_THERMAL_SIZE or MAX_THERMAL_RATE here. Since they are all float,
        /// swapping two arguments compiles without error.
        /// </summary>
        public unsafe void WeatherCreateThermal(
            [In] Enum RequestID,
            [In] Single lat,
            [In] Single lon,
            [In] Single alt,
            [In] Single radius,
            [In] Single height,
            [In] Single coreRate,
            [In] Single coreTurbulence,
            [In] Single sinkRate,
            [In] Single sinkTurbulence,
            [In] Single coreSize,
            [In] Single coreTransitionSize,
            [In] Single sinkLayerSize,
            [In] Single sinkTransitionSize)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_WeatherCreateThermal(__hSimConnect.ToPointer(), num, lat, lon, alt, radius, height, coreRate, coreTurbulence, sinkRate, sinkTurbulence, coreSize, coreTransitionSize, sinkLayerSize, sinkTransitionSize);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// ObjectID is a plain UInt32 and goes through unchanged, so this method has no conversion
        /// step that could throw.
        /// </summary>
        public unsafe void WeatherRemoveThermal(
            [In] UInt32 ObjectID)
        {
            try
            {
                int num1;
                num1 = Module1.SimConnect_WeatherRemoveThermal(__hSimConnect.ToPointer(), ObjectID);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// ObjectID comes before the converted RequestID, matching the parameter order.
        /// </summary>
        public unsafe void AIReleaseControl(
            [In ] UInt32 ObjectID,
            [In] Enum RequestID)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_AIReleaseControl(__hSimConnect.ToPointer(), ObjectID, num);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Same argument shape as AIReleaseControl, calling the remove function instead.
        /// </summary>
        public unsafe void AIRemoveObject(
            [In] UInt32 ObjectID,
            [In] Enum RequestID)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_AIRemoveObject(__hSimConnect.ToPointer(), ObjectID, num);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// guidInstanceId is typed ValueType, so any boxed struct compiles. It is passed through
        /// Module1.gp, and the resulting _GUID goes to the native call.
        /// </summary>
        public unsafe void ExecuteMissionAction(
            [In ] ValueType guidInstanceId)
        {
            try
            {
                int num1;
                _GUID num = Module1.gp(guidInstanceId);
                num1 = Module1.SimConnect_ExecuteMissionAction(__hSimConnect.ToPointer(), num);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Same shape as ExecuteMissionAction: a ValueType through Module1.gp, then the _GUID to
        /// the native function.
        /// </summary>
        public unsafe void CompleteCustomMissionAction(
            [In] ValueType guidInstanceId)
        {
            try
            {
                int num1;
                _GUID num = Module1.gp(guidInstanceId);
                num1 = Module1.SimConnect_CompleteCustomMissionAction(__hSimConnect.ToPointer(), num);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Six floats in fixed order: the three deltas, then pitch, bank and heading in degrees.
        /// Because all six are float, a swapped pair compiles and reaches the native call
        /// unnoticed.
        /// </summary>
        public unsafe void CameraSetRelative6DOF(
            [In ] Single fDeltaX,
            [In ] Single fDeltaY,
            [In ] Single fDeltaZ,
            [In ] Single fPitchDeg,
            [In ] Single fBankDeg,
            [In ] Single fHeadingDeg)
        {
            try
            {
                Int32 num1;
                num1 = Module1.SimConnect_CameraSetRelative6DOF(__hSimConnect.ToPointer(), fDeltaX, fDeltaY, fDeltaZ, fPitchDeg, fBankDeg, fHeadingDeg);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Converts MenuEventID and passes it with the handle.
        /// </summary>
        public unsafe void MenuDeleteItem(
            [In] Enum MenuEventID)
        {
            try
            {
                Int32 num1;
                UInt32 num = Convert.ToUInt32(MenuEventID);
                num1 = Module1.SimConnect_MenuDeleteItem(__hSimConnect.ToPointer(), num);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// SubMenuEventID is converted into num and MenuEventID into num2, and the native call
        /// receives menu first, then sub-menu. A maintainer who renames these locals must keep that
        /// order.
        /// </summary>
        public unsafe void MenuDeleteSubItem(
            [In] Enum MenuEventID,
            [In ] Enum SubMenuEventID)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(SubMenuEventID);
                UInt32 num2 = Convert.ToUInt32(MenuEventID);
                num1 = Module1.SimConnect_MenuDeleteSubItem(__hSimConnect.ToPointer(), num2, num);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// dwSize goes through without a comparison against SIMCONNECT_CLIENTDATA_MAX_SIZE (8192),
        /// and Flags is cast to UInt32.
        /// </summary>
        public unsafe void CreateClientData(Enum ClientDataID, UInt32 dwSize, SIMCONNECT_CREATE_CLIENT_DATA_FLAG Flags)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(ClientDataID);
                num1 = Module1.SimConnect_CreateClientData(__hSimConnect.ToPointer(), num, dwSize, (UInt32)Flags);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// DatumID is a plain UInt32 while DefineID is an Enum, so only the define can throw
        /// OverflowException here. dwOffset may be SIMCONNECT_CLIENTDATAOFFSET_AUTO, and
        /// dwSizeOrType a byte count or one of the six type codes.
        /// </summary>
        public unsafe void AddToClientDataDefinition(Enum DefineID, UInt32 dwOffset, UInt32 dwSizeOrType, float fEpsilon, UInt32 DatumID)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(DefineID);
                num1 = Module1.SimConnect_AddToClientDataDefinition(__hSimConnect.ToPointer(),  num, dwOffset, dwSizeOrType, fEpsilon, DatumID);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Clears the native client-data definition. As with ClearDataDefinition, any registration
        /// in m_RegisteredStructs for this ID stays in place.
        /// </summary>
        public unsafe void ClearClientDataDefinition(Enum DefineID)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(DefineID);
                num1 = Module1.SimConnect_ClearClientDataDefinition(__hSimConnect.ToPointer(), num);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Three IDs are converted in reverse: num is the define, num2 the request and num3 the
        /// client data. The native call receives client data, request, define. Period is cast to
        /// the native client-data period enum and Flags to UInt32.
        /// </summary>
        public unsafe void RequestClientData(Enum ClientDataID, Enum RequestID, Enum DefineID, SIMCONNECT_CLIENT_DATA_PERIOD Period, SIMCONNECT_CLIENT_DATA_REQUEST_FLAG Flags, UInt32 origin, UInt32 interval, UInt32 limit)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(DefineID);
                UInt32 num2 = Convert.ToUInt32(RequestID);
                UInt32 num3 = Convert.ToUInt32(ClientDataID);
                num1 = Module1.SimConnect_RequestClientData(__hSimConnect.ToPointer(), num3, num2, num, (global::SIMCONNECT_CLIENT_DATA_PERIOD)Period, (UInt32)Flags, origin, interval, limit);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// The facility list type is cast to the native enum and passed before the converted
        /// RequestID.
        /// </summary>
        public unsafe void SubscribeToFacilities(SIMCONNECT_FACILITY_LIST_TYPE type, Enum RequestID)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_SubscribeToFacilities(__hSimConnect.ToPointer(), (global::SIMCONNECT_FACILITY_LIST_TYPE)type, num);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Takes only the facility list type, so there is no request ID to convert.
        /// </summary>
        public unsafe void UnsubscribeToFacilities(SIMCONNECT_FACILITY_LIST_TYPE type)
        {
            try
            {
                int num1;
                num1 = Module1.SimConnect_UnsubscribeToFacilities(__hSimConnect.ToPointer(), (global::SIMCONNECT_FACILITY_LIST_TYPE)type);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Same argument shape as SubscribeToFacilities: the type first, then the converted
        /// request.
        /// </summary>
        public unsafe void RequestFacilitiesList(SIMCONNECT_FACILITY_LIST_TYPE type, Enum RequestID)
        {
            try
            {
                Int32 num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_RequestFacilitiesList(__hSimConnect.ToPointer(), (global::SIMCONNECT_FACILITY_LIST_TYPE)type, num);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// guidCamera goes through Module1.gp, and dwFlags passes unchanged.
        /// </summary>
        public unsafe void SetCameraRenderSettings(ValueType guidCamera, UInt32 dwFlags)
        {
            try
            {
                int num1;
                _GUID num = Module1.gp(guidCamera);
                num1 = Module1.SimConnect_SetCameraRenderSettings(__hSimConnect.ToPointer(), num, dwFlags);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// eCommand is converted before guidCamera is processed, so a negative command enum throws
        /// before Module1.gp runs. The camera move constants 1 to 15 are the numbers a matching
        /// enum would carry.
        /// </summary>
        public unsafe void SendCameraCommand(ValueType guidCamera, Enum eCommand)
        {
            try
            {
                int num1;
                _GUID num;
                UInt32 num2 = Convert.ToUInt32(eCommand);
                num = Module1.gp(guidCamera);
                num1 = Module1.SimConnect_SendCameraCommand(__hSimConnect.ToPointer(), num, num2);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Bounds are doubles here, unlike the float bounds of WeatherRequestCloudState. Grid width
        /// and height pass unchanged, the two format enums are cast to their native types, and
        /// eSourceFlags is cast to UInt32.
        /// </summary>
        public unsafe void RequestGroundInfo(Enum RequestID, double minLat, double minLon, double minAlt, double maxLat, double maxLon, double maxAlt, UInt32 dwGridWidth, UInt32 dwGridHeight, SIMCONNECT_GROUND_INFO_LATLON_FORMAT eLatLonFormat, SIMCONNECT_GROUND_INFO_ALT_FORMAT eAltFormat, SIMCONNECT_GROUND_INFO_SOURCE_FLAG eSourceFlags)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_RequestGroundInfo(__hSimConnect.ToPointer(), num, minLat, minLon, minAlt, maxLat, maxLon, maxAlt, dwGridWidth, dwGridHeight, (global::SIMCONNECT_GROUND_INFO_LATLON_FORMAT)eLatLonFormat, (global::SIMCONNECT_GROUND_INFO_ALT_FORMAT)eAltFormat, (UInt32)eSourceFlags);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Fifteen positional arguments. The offsets are doubles, and the grid, format and source
        /// settings are handled as in RequestGroundInfo. The period and request-flag handling
        /// matches RequestDataOnSimObject, with origin, interval and limit unchanged.
        /// </summary>
        public unsafe void RequestGroundInfoOnSimObject(Enum RequestID, UInt32 ObjectID, double offLat, double offsetLon, double offsetAlt, UInt32 dwGridWidth, UInt32 dwGridHeight, SIMCONNECT_GROUND_INFO_LATLON_FORMAT eLatLonFormat, SIMCONNECT_GROUND_INFO_ALT_FORMAT eAltFormat, SIMCONNECT_GROUND_INFO_SOURCE_FLAG eSourceFlags, SIMCONNECT_PERIOD Period, SIMCONNECT_DATA_REQUEST_FLAG Flags, UInt32 origin, UInt32 interval, UInt32 limit)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_RequestGroundInfoOnSimObject(__hSimConnect.ToPointer(), num, ObjectID, offLat, offsetLon, offsetAlt, dwGridWidth, dwGridHeight, (global::SIMCONNECT_GROUND_INFO_LATLON_FORMAT)eLatLonFormat, (global::SIMCONNECT_GROUND_INFO_ALT_FORMAT)eAltFormat, (UInt32)eSourceFlags, (global::SIMCONNECT_PERIOD)Period, (UInt32)Flags, origin, interval, limit);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// DefineID is converted before the GUID is processed. CallbackMask is cast to UInt32, so
        /// combined callback flags keep all their bits.
        /// </summary>
        public unsafe void RegisterExternalSim(ValueType guidExternalSimID, SIMCONNECT_EXTERNAL_SIM_CALLBACK_FLAG CallbackMask, Enum DefineID)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(DefineID);
                _GUID num2 = Module1.gp(guidExternalSimID);
                num1 = Module1.SimConnect_RegisterExternalSim(__hSimConnect.ToPointer(), num2, (UInt32)CallbackMask, num);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Passes only the GUID result of Module1.gp with the handle.
        /// </summary>
        public unsafe void UnregisterExternalSim(ValueType guidExternalSimID)
        {
            try
            {
                int num1;
                _GUID num = Module1.gp(guidExternalSimID);
                num1 = Module1.SimConnect_UnregisterExternalSim(__hSimConnect.ToPointer(), num);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Same shape as RegisterExternalSim, calling the secondary registration function.
        /// </summary>
        public unsafe void RegisterExternalSecondarySim(ValueType guidExternalSecondarySimID, SIMCONNECT_EXTERNAL_SIM_CALLBACK_FLAG CallbackMask, Enum DefineID)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(DefineID);
                _GUID num2 = Module1.gp(guidExternalSecondarySimID);
                num1 = Module1.SimConnect_RegisterExternalSecondarySim(__hSimConnect.ToPointer(), num2, (UInt32)CallbackMask, num);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Same shape as UnregisterExternalSim for the secondary registration.
        /// </summary>
        public unsafe void UnregisterExternalSecondarySim(ValueType guidExternalSecondarySimID)
        {
            try
            {
                int num1;
                _GUID num = Module1.gp(guidExternalSecondarySimID);
                num1 = Module1.SimConnect_UnregisterExternalSecondarySim(__hSimConnect.ToPointer(), num);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// The object ID comes before the GUID, matching the parameter order.
        /// </summary>
        public unsafe void DetachExternalSecondarySimFromSimObject(UInt32 dwObjectID, ValueType guidExternalSecondarySimID)
        {
            try
            {
                int num1;
                _GUID num = Module1.gp(guidExternalSecondarySimID);
                num1 = Module1.SimConnect_DetachExternalSecondarySimFromSimObject(__hSimConnect.ToPointer(), dwObjectID, num);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// RequestID is converted, Period is cast to the native enum and Flags to UInt32. origin,
        /// interval and limit pass through as in RequestDataOnSimObject.
        /// </summary>
        public unsafe void RequestSynchronousBlock(Enum RequestID, SIMCONNECT_PERIOD Period, SIMCONNECT_DATA_REQUEST_FLAG Flags, UInt32 origin, UInt32 interval, UInt32 limit)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_RequestSynchronousBlock(__hSimConnect.ToPointer(), num, (global::SIMCONNECT_PERIOD)Period, (UInt32)Flags, origin, interval, limit);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// The handle is the only argument.
        /// </summary>
        public unsafe void SynchronousUnblock()
        {
            try
            {
                int num1;
                num1 = Module1.SimConnect_SynchronousUnblock(__hSimConnect.ToPointer());
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// fTimeSeconds is passed as a float number of seconds, with no check for zero or negative
        /// values here.
        /// </summary>
        public unsafe void SetSynchronousTimeout(float fTimeSeconds) {
            try
            {
                int num1;
                num1 = Module1.SimConnect_SetSynchronousTimeout(__hSimConnect.ToPointer(), fTimeSeconds);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// The two object IDs go through in parameter order. Swapping them compiles, because both
        /// are UInt32.
        /// </summary>
        public unsafe void ReleaseSimObjectFromSimObject(UInt32 dwObjectID1, UInt32 dwObjectID2)
        {
            try
            {
                int num1;
                num1 = Module1.SimConnect_ReleaseSimObjectFromSimObject(__hSimConnect.ToPointer(), dwObjectID1, dwObjectID2);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// bGroundClamp is received as a one-byte bool and sent as an int, 1 or 0.
        /// </summary>
        public unsafe void AISetGroundClamp(UInt32 ObjectID, [In, MarshalAs(UnmanagedType.U1)] Boolean bGroundClamp)
        {
            try
            {
                int num1;
                int num2 = bGroundClamp ? 1 : 0;
                num1 = Module1.SimConnect_AISetGroundClamp(__hSimConnect.ToPointer(), ObjectID, num2);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// effectId passes through unchanged, with no enum conversion.
        /// </summary>
        public unsafe void RemoveEffect([In ] UInt32 effectId)
        {
            try
            {
                int num1;
                num1 = Module1.SimConnect_RemoveEffect(__hSimConnect.ToPointer(), effectId);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// dwObjectID passes through unchanged.
        /// </summary>
        public unsafe void ClearWeapons([In] UInt32 dwObjectID)
        {
            try
            {
                int num1;
                num1 = Module1.SimConnect_ClearWeapons(__hSimConnect.ToPointer(), dwObjectID);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// The GUID result from Module1.gp comes before instanceId, which passes unchanged.
        /// </summary>
        public unsafe void DeleteCameraInstance(ValueType guidCamera, UInt32 instanceId)
        {
            try
            {
                int num1;
                _GUID num = Module1.gp(guidCamera);
                num1 = Module1.SimConnect_DeleteCameraInstance(__hSimConnect.ToPointer(), num, instanceId);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// eSensorMode is cast to the native enum of the same name, keeping its number.
        /// </summary>
        public unsafe void SetMainCameraSensorMode([In] SIMCONNECT_CAMERA_SENSOR_MODE eSensorMode)
        {
            try
            {
                int num1;
                num1 = Module1.SimConnect_SetMainCameraSensorMode(__hSimConnect.ToPointer(), (global::SIMCONNECT_CAMERA_SENSOR_MODE)eSensorMode);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// hFov passes through as a float.
        /// </summary>
        public unsafe void SetMainCameraHorizontalFov([In] float hFov)
        {
            try
            {
                int num1;
                num1 = Module1.SimConnect_SetMainCameraHorizontalFov(__hSimConnect.ToPointer(), hFov);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// vFov passes through as a float.
        /// </summary>
        public unsafe void SetMainCameraVerticalFov([In] float vFov)
        {
            try
            {
                int num1;
                num1 = Module1.SimConnect_SetMainCameraVerticalFov(__hSimConnect.ToPointer(), vFov);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Sends both values, horizontal first, in one native call rather than two separate calls.
        /// </summary>
        public unsafe void SetMainCameraFov([In] float hFov, [In] float vFov)
        {
            try
            {
                int num1;
                num1 = Module1.SimConnect_SetMainCameraFov(__hSimConnect.ToPointer(), hFov, vFov);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// The handle is the only argument.
        /// </summary>
        public unsafe void MainCameraZoomIn()
        {
            try
            {
                int num1;
                num1 = Module1.SimConnect_MainCameraZoomIn(__hSimConnect.ToPointer());
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// The handle is the only argument.
        /// </summary>
        public unsafe void MainCameraZoomOut()
        {
            try
            {
                int num1;
                num1 = Module1.SimConnect_MainCameraZoomOut(__hSimConnect.ToPointer());
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Same six values in the same order as CameraSetRelative6DOF, with fSmoothTime appended
        /// last.
        /// </summary>
        public unsafe void CameraSmoothRelative6DOF([In] float fDeltaX, [In] float fDeltaY, [In] float fDeltaZ, [In] float fPitchDeg, [In] float fBankDeg, [In] float fHeadingDeg, [In] float fSmoothTime)
        {
            try
            {
                int num1;
                num1 = Module1.SimConnect_CameraSmoothRelative6DOF(__hSimConnect.ToPointer(), fDeltaX, fDeltaY, fDeltaZ, fPitchDeg, fBankDeg, fHeadingDeg, fSmoothTime);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// destroyAI is turned into 1 or 0 first and RequestID is converted next. The native call
        /// receives object, request, flag.
        /// </summary>
        public unsafe void AIReleaseControlEx([In] UInt32 ObjectID, [In] Enum RequestID, [In,  MarshalAs(UnmanagedType.U1)] Boolean destroyAI)
        {
            try
            {
                Int32 num1;
                Int32 num2 = destroyAI ? 1 : 0;
                UInt32 num = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_AIReleaseControlEx(__hSimConnect.ToPointer(), ObjectID, num, num2);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Converts RequestID and passes it with the handle. When the reply arrives as dwID 38,
        /// OnReceiveMessage raises OnRecvVersion.
        /// </summary>
        public unsafe void RequestVersion(Enum RequestID)
        {
            try
            {
                Int32 num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_RequestVersion(__hSimConnect.ToPointer(), num);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Same single-request shape as RequestVersion, calling the scenery complexity function.
        /// </summary>
        public unsafe void RequestSceneryComplexity(Enum RequestID)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_RequestSceneryComplexity(__hSimConnect.ToPointer(), num);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Same single-request shape as RequestVersion, calling the shadow flags function.
        /// </summary>
        public unsafe void RequestShadowFlags(Enum RequestID)
        {
            try
            {
                Int32 num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_RequestShadowFlags(__hSimConnect.ToPointer(), num);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Same single-request shape as RequestVersion, calling the camera 6DOF function.
        /// </summary>
        public unsafe void RequestCameraRelative6DOF(Enum RequestID)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_RequestCameraRelative6DOF(__hSimConnect.ToPointer(), num);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Same single-request shape as RequestVersion, calling the main camera FOV function.
        /// </summary>
        public unsafe void RequestMainCameraFov(Enum RequestID)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_RequestMainCameraFov(__hSimConnect.ToPointer(), num);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Same single-request shape as RequestVersion, calling the main camera sensor mode
        /// function.
        /// </summary>
        public unsafe void RequestMainCameraSensorMode(Enum RequestID)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_RequestMainCameraSensorMode(__hSimConnect.ToPointer(), num);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// The request is converted first, then the GUID is obtained through Module1.gp. The native
        /// call receives them in that order.
        /// </summary>
        public unsafe void RequestGoalDataByGUID(Enum RequestID, ValueType guidInstanceID)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                _GUID num2 = Module1.gp(guidInstanceID);
                num1 = Module1.SimConnect_RequestGoalDataByGUID(__hSimConnect.ToPointer(), num, num2);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// goalIndex is an Int32 passed as is, so a negative index is not rejected here.
        /// </summary>
        public unsafe void RequestGoalDataByIndex(Enum RequestID, Int32 goalIndex)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_RequestGoalDataByIndex(__hSimConnect.ToPointer(), num, goalIndex);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// goalResolution is cast to the native enum, and the GUID comes from Module1.gp.
        /// </summary>
        public unsafe void ResolveGoal(ValueType guidInstanceID, SIMCONNECT_GOAL_RESOLUTION goalResolution)
        {
            try
            {
                int num1;
                _GUID num = Module1.gp(guidInstanceID);
                num1 = Module1.SimConnect_ResolveGoal(__hSimConnect.ToPointer(), num, (global::SIMCONNECT_GOAL_RESOLUTION)goalResolution);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Same single-request shape as RequestVersion, calling the goal count function.
        /// </summary>
        public unsafe void RequestGoalCount(Enum RequestID)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_RequestGoalCount(__hSimConnect.ToPointer(), num);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Same single-request shape as RequestVersion, calling the mission objective count
        /// function.
        /// </summary>
        public unsafe void RequestMissionObjectiveCount(Enum RequestID)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_RequestMissionObjectiveCount(__hSimConnect.ToPointer(), num);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Same request-then-GUID order as RequestGoalDataByGUID.
        /// </summary>
        public unsafe void RequestMissionObjectiveDataByGUID(Enum RequestID, ValueType guidInstanceID)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                _GUID num2 = Module1.gp(guidInstanceID);
                num1 = Module1.SimConnect_RequestMissionObjectiveDataByGUID(__hSimConnect.ToPointer(), num, num2);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// missionObjectiveIndex passes through as an Int32 with no range check.
        /// </summary>
        public unsafe void RequestMissionObjectiveDataByIndex(Enum RequestID, Int32 missionObjectiveIndex)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_RequestMissionObjectiveDataByIndex(__hSimConnect.ToPointer(), num, missionObjectiveIndex);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Same single-request shape as RequestVersion, calling the flight segment count function.
        /// </summary>
        public unsafe void RequestFlightSegmentCount(Enum RequestID)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_RequestFlightSegmentCount(__hSimConnect.ToPointer(), num);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Same request-then-GUID order as RequestGoalDataByGUID.
        /// </summary>
        public unsafe void RequestFlightSegmentDataByGUID(Enum RequestID, ValueType guidInstanceID)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                _GUID num2 = Module1.gp(guidInstanceID);
                num1 = Module1.SimConnect_RequestFlightSegmentDataByGUID(__hSimConnect.ToPointer(), num, num2);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// flightSegmentIndex passes through as an Int32.
        /// </summary>
        public unsafe void RequestFlightSegmentDataByIndex(Enum RequestID, Int32 flightSegmentIndex)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_RequestFlightSegmentDataByIndex(__hSimConnect.ToPointer(), num, flightSegmentIndex);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// The native arguments are request, GUID, then rangeIndex, matching the parameter order.
        /// </summary>
        public unsafe void RequestFlightSegmentRangeData(Enum RequestID, ValueType guidInstanceID, Int32 rangeIndex)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                _GUID num2 = Module1.gp(guidInstanceID);
                num1 = Module1.SimConnect_RequestFlightSegmentRangeData(__hSimConnect.ToPointer(), num, num2, rangeIndex);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Same request, GUID, index order as RequestFlightSegmentRangeData. Here the GUID comes
        /// from parentGuidInstanceID.
        /// </summary>
        public unsafe void RequestChildGoalDataByIndex(Enum RequestID, ValueType parentGuidInstanceID, Int32 goalIndex)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                _GUID num2 = Module1.gp(parentGuidInstanceID);
                num1 = Module1.SimConnect_RequestChildGoalDataByIndex(__hSimConnect.ToPointer(), num, num2, goalIndex);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// The handle is the only argument.
        /// </summary>
        public unsafe void GenerateFlightAnalysisDiagrams()
        {
            try
            {
                Int32 num1;
                num1 = Module1.SimConnect_GenerateFlightAnalysisDiagrams(__hSimConnect.ToPointer());
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Same single-request shape as RequestVersion, calling the landing trigger count function.
        /// </summary>
        public unsafe void RequestLandingTriggerCount(Enum RequestID)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_RequestLandingTriggerCount(__hSimConnect.ToPointer(), num);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// landingTriggerIndex passes through as an Int32 after the converted request.
        /// </summary>
        public unsafe void RequestLandingTriggerLandingInfoCount(Enum RequestID, Int32 landingTriggerIndex)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_RequestLandingTriggerLandingInfoCount(__hSimConnect.ToPointer(), num, landingTriggerIndex);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Request, GUID from Module1.gp, then landingIndex, in that order.
        /// </summary>
        public unsafe void RequestLandingTriggerLandingInfoByIndex(Enum RequestID, ValueType landingTriggerInstanceID, Int32 landingIndex)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                _GUID num2 = Module1.gp(landingTriggerInstanceID);
                num1 = Module1.SimConnect_RequestLandingTriggerLandingInfoByIndex(__hSimConnect.ToPointer(), num, num2, landingIndex);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Same single-request shape as RequestVersion, calling the session duration function.
        /// </summary>
        public unsafe void RequestSessionDuration(Enum RequestID)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_RequestSessionDuration(__hSimConnect.ToPointer(), num);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// The handle is the only argument.
        /// </summary>
        public unsafe void StartRecorder()
        {
            try
            {
                Int32 num1;
                num1 = Module1.SimConnect_StartRecorder(__hSimConnect.ToPointer());
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Same single-request shape as RequestVersion, calling the traffic settings function.
        /// </summary>
        public unsafe void RequestTrafficSettings(Enum RequestID)
        {
            try
            {
                Int32 num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_RequestTrafficSettings(__hSimConnect.ToPointer(), num);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// The five densities pass unchanged, eAirportVehicleDensity is cast to the native enum,
        /// and bIFROnly becomes 1 or 0. The native order matches the parameter order.
        /// </summary>
        public unsafe void SetTrafficSettings(UInt32 uAirlineDensity, UInt32 uGADensity, UInt32 uRoadTrafficDensity, UInt32 uShipsAndFerriesDensity, UInt32 uLeisureBoatDensity, SIMCONNECT_DYNAMIC_FREQUENCY eAirportVehicleDensity, [In, MarshalAs(UnmanagedType.U1)] Boolean bIFROnly)
        {
            try
            {
                int num1;
                int num2 = bIFROnly ? 1 : 0;
                num1 = Module1.SimConnect_SetTrafficSettings(__hSimConnect.ToPointer(), uAirlineDensity, uGADensity, uRoadTrafficDensity, uShipsAndFerriesDensity, uLeisureBoatDensity, (global::SIMCONNECT_DYNAMIC_FREQUENCY)eAirportVehicleDensity, num2);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Same single-request shape as RequestVersion, calling the joystick device info function.
        /// </summary>
        public unsafe void RequestJoystickDeviceInfo(Enum RequestID)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_RequestJoystickDeviceInfo(__hSimConnect.ToPointer(), num);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// dwRadiusMeters passes through unchanged after the converted request.
        /// </summary>
        public unsafe void RequestMobileSceneryInRadius(Enum RequestID, UInt32 dwRadiusMeters)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_RequestMobileSceneryInRadius(__hSimConnect.ToPointer(), num, dwRadiusMeters);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// ObjectID passes through unchanged after the converted request.
        /// </summary>
        public unsafe void RequestMobileSceneryDataByID(Enum RequestID, UInt32 ObjectID)
        {
            try
            {
                Int32 num1;
                UInt32 num = Convert.ToUInt32(RequestID);
                num1 = Module1.SimConnect_RequestMobileSceneryDataByID(__hSimConnect.ToPointer(), num, ObjectID);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// Same conversions and argument order as TransmitClientEvent, except that the data
        /// argument is a 64-bit qwData passed without narrowing.
        /// </summary>
        public unsafe void TransmitClientEvent64(UInt32 ObjectID, Enum EventID, UInt64 qwData, Enum GroupID, SIMCONNECT_EVENT_FLAG Flags)
        {
            try
            {
                int num1;
                UInt32 num = Convert.ToUInt32(GroupID);
                UInt32 num2 = Convert.ToUInt32(EventID);
                num1 = Module1.SimConnect_TransmitClientEvent64(__hSimConnect.ToPointer(), ObjectID, num2, qwData, num, (UInt32)Flags);
                if (num1 < 0)
                {
                    Marshal.ThrowExceptionForHR(num1);
                }
            }
            finally
            {
            }
            GC.KeepAlive(this);
            return;
        }

        /// <summary>
        /// With true, disposal goes through DisposeManaged, which defers while a dispatch runs.
        /// With false, it goes straight to DisposeInternal and ignores __bInDispatch.
        /// </summary>
        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] Boolean A_0)
        {
            if (A_0)
            {
                this.DisposeManaged();
            }
            else
            {
                this.DisposeInternal();
            }
        }

        /// <summary>
        /// Runs Dispose(true) and then GC.SuppressFinalize, so finalization does not run for an
        /// instance that has already been disposed. A deferred close leaves the handle open after
        /// this returns.
        /// </summary>
        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
            GC.KeepAlive(this);
        }

        /// <summary>
        /// Each delegate takes the SimConnect that raised it and one typed message.
        /// OnReceiveMessage always passes this as the sender. The delegates are declared in
        /// alphabetical order, not in dwID order.
        /// </summary>
        public delegate void RecvAirportListEventHandler(SimConnect sender, SIMCONNECT_RECV_AIRPORT_LIST data);
        public delegate void RecvAssignedObjectIdEventHandler(SimConnect sender, SIMCONNECT_RECV_ASSIGNED_OBJECT_ID data);
        public delegate void RecvAttachpointDataEventHandler(SimConnect sender, SIMCONNECT_RECV_ATTACHPOINT_DATA data);
        public delegate void RecvCamera6dofEventHandler(SimConnect sender, SIMCONNECT_RECV_CAMERA_6DOF data);
        public delegate void RecvCameraFovEventHandler(SimConnect sender, SIMCONNECT_RECV_CAMERA_FOV data);
        public delegate void RecvCameraSensorModeEventHandler(SimConnect sender, SIMCONNECT_RECV_CAMERA_SENSOR_MODE data);
        public delegate void RecvCameraWindowPositionEventHandler(SimConnect sender, SIMCONNECT_RECV_CAMERA_WINDOW_POSITION data);
        public delegate void RecvCameraWindowSizeEventHandler(SimConnect sender, SIMCONNECT_RECV_CAMERA_WINDOW_SIZE data);
        public delegate void RecvClientDataEventHandler(SimConnect sender, SIMCONNECT_RECV_CLIENT_DATA data);
        public delegate void RecvCloudStateEventHandler(SimConnect sender, SIMCONNECT_RECV_CLOUD_STATE data);
        public delegate void RecvCustomActionEventHandler(SimConnect sender, SIMCONNECT_RECV_CUSTOM_ACTION data);
        public delegate void RecvEvent64EventHandler(SimConnect sender, SIMCONNECT_RECV_EVENT_64 data);
        public delegate void RecvEventCountermeasureEventHandler(SimConnect sender, SIMCONNECT_RECV_EVENT_COUNTERMEASURE data);
        public delegate void RecvEventEventHandler(SimConnect sender, SIMCONNECT_RECV_EVENT data);
        public delegate void RecvEventFilenameEventHandler(SimConnect sender, SIMCONNECT_RECV_EVENT_FILENAME data);
        public delegate void RecvEventFilenameWEventHandler(SimConnect sender, SIMCONNECT_RECV_EVENT_FILENAME_W data);
        public delegate void RecvEventFlightAnalysisDiagramsEventHandler(SimConnect sender, SIMCONNECT_RECV_EVENT_FLIGHT_ANALYSIS_DIAGRAMS data);
        public delegate void RecvEventFrameEventHandler(SimConnect sender, SIMCONNECT_RECV_EVENT_FRAME data);
        public delegate void RecvEventMultiplayerClientStartedEventHandler(SimConnect sender, SIMCONNECT_RECV_EVENT_MULTIPLAYER_CLIENT_STARTED data);
        public delegate void RecvEventMultiplayerServerStartedEventHandler(SimConnect sender, SIMCONNECT_RECV_EVENT_MULTIPLAYER_SERVER_STARTED data);
        public delegate void RecvEventMultiplayerSessionEndedEventHandler(SimConnect sender, SIMCONNECT_RECV_EVENT_MULTIPLAYER_SESSION_ENDED data);
        public delegate void RecvEventObjectAddremoveEventHandler(SimConnect sender, SIMCONNECT_RECV_EVENT_OBJECT_ADDREMOVE data);
        public delegate void RecvEventObjectDamagedByWeaponEventHandler(SimConnect sender, SIMCONNECT_RECV_EVENT_OBJECT_DAMAGED_BY_WEAPON data);
        public delegate void RecvEventRaceEndEventHandler(SimConnect sender, SIMCONNECT_RECV_EVENT_RACE_END data);
        public delegate void RecvEventRaceLapEventHandler(SimConnect sender, SIMCONNECT_RECV_EVENT_RACE_LAP data);
        public delegate void RecvEventTextDestroyedEventHandler(SimConnect sender, SIMCONNECT_RECV_EVENT_TEXT_DESTROYED data);
        public delegate void RecvEventTextEventHandler(SimConnect sender, SIMCONNECT_RECV_EVENT_TEXT data);
        public delegate void RecvEventWeaponEventHandler(SimConnect sender, SIMCONNECT_RECV_EVENT_WEAPON data);
        public delegate void RecvEventWeatherModeEventHandler(SimConnect sender, SIMCONNECT_RECV_EVENT_WEATHER_MODE data);
        public delegate void RecvExceptionEventHandler(SimConnect sender, SIMCONNECT_RECV_EXCEPTION data);
        public delegate void RecvExternalSimCreateEventHandler(SimConnect sender, SIMCONNECT_RECV_EXTERNAL_SIM_CREATE data);
        public delegate void RecvExternalSimDestroyEventHandler(SimConnect sender, SIMCONNECT_RECV_EXTERNAL_SIM_DESTROY data);
        public delegate void RecvExternalSimEventEventHandler(SimConnect sender, SIMCONNECT_RECV_EXTERNAL_SIM_EVENT data);
        public delegate void RecvExternalSimLocationChangedEventHandler(SimConnect sender, SIMCONNECT_RECV_EXTERNAL_SIM_LOCATION_CHANGED data);
        public delegate void RecvExternalSimSimulateEventHandler(SimConnect sender, SIMCONNECT_RECV_EXTERNAL_SIM_SIMULATE data);
        public delegate void RecvFlightSegmentEventHandler(SimConnect sender, SIMCONNECT_RECV_FLIGHT_SEGMENT data);
        public delegate void RecvFlightSegmentReadyForGradingEventHandler(SimConnect sender, SIMCONNECT_RECV_FLIGHT_SEGMENT_READY_FOR_GRADING data);
        public delegate void RecvGoalEventHandler(SimConnect sender, SIMCONNECT_RECV_GOAL data);
        public delegate void RecvGoalPairEventHandler(SimConnect sender, SIMCONNECT_RECV_GOAL_PAIR data);
        public delegate void RecvGroundInfoEventHandler(SimConnect sender, SIMCONNECT_RECV_GROUND_INFO data);
        public delegate void RecvJoystickDeviceInfoEventHandler(SimConnect sender, SIMCONNECT_RECV_JOYSTICK_DEVICE_INFO data);
        public delegate void RecvLandingInfoEventHandler(SimConnect sender, SIMCONNECT_RECV_LANDING_INFO data);
        public delegate void RecvLandingTriggerInfoEventHandler(SimConnect sender, SIMCONNECT_RECV_LANDING_TRIGGER_INFO data);
        public delegate void RecvMissionObjectCountEventHandler(SimConnect sender, SIMCONNECT_RECV_MISSION_OBJECT_COUNT data);
        public delegate void RecvMissionObjectiveEventHandler(SimConnect sender, SIMCONNECT_RECV_MISSION_OBJECTIVE data);
        public delegate void RecvMobileSceneryDataEventHandler(SimConnect sender, SIMCONNECT_RECV_MOBILE_SCENERY_DATA data);
        public delegate void RecvMobileSceneryInRadiusEventHandler(SimConnect sender, SIMCONNECT_RECV_MOBILE_SCENERY_IN_RADIUS data);
        public delegate void RecvNdbListEventHandler(SimConnect sender, SIMCONNECT_RECV_NDB_LIST data);
        /// <summary>
        /// RecvNullEventHandler and RecvQuitEventHandler take the base SIMCONNECT_RECV, which
        /// matches the uncast pData that OnReceiveMessage passes for dwID 0 and 3.
        /// </summary>
        public delegate void RecvNullEventHandler(SimConnect sender, SIMCONNECT_RECV data);
        public delegate void RecvObserverDataEventHandler(SimConnect sender, SIMCONNECT_RECV_OBSERVER_DATA data);
        public delegate void RecvOpenEventHandler(SimConnect sender, SIMCONNECT_RECV_OPEN data);
        public delegate void RecvParameterRangeEventHandler(SimConnect sender, SIMCONNECT_RECV_PARAMETER_RANGE data);
        public delegate void RecvPlaybackStateChangedEventHandler(SimConnect sender, SIMCONNECT_RECV_PLAYBACK_STATE_CHANGED data);
        public delegate void RecvQuitEventHandler(SimConnect sender, SIMCONNECT_RECV data);
        public delegate void RecvRecorderStateChangedEventHandler(SimConnect sender, SIMCONNECT_RECV_RECORDER_STATE_CHANGED data);
        public delegate void RecvRecordingBookmarkInfoEventHandler(SimConnect sender, SIMCONNECT_RECV_RECORDING_BOOKMARK_INFO data);
        public delegate void RecvRecordingBookmarkInfoWEventHandler(SimConnect sender, SIMCONNECT_RECV_RECORDING_BOOKMARK_INFO_W data);
        public delegate void RecvRecordingInfoEventHandler(SimConnect sender, SIMCONNECT_RECV_RECORDING_INFO data);
        public delegate void RecvRecordingInfoWEventHandler(SimConnect sender, SIMCONNECT_RECV_RECORDING_INFO_W data);
        public delegate void RecvReservedKeyEventHandler(SimConnect sender, SIMCONNECT_RECV_RESERVED_KEY data);
        public delegate void RecvSceneryComplexityEventHandler(SimConnect sender, SIMCONNECT_RECV_SCENERY_COMPLEXITY data);
        public delegate void RecvSessionDurationEventHandler(SimConnect sender, SIMCONNECT_RECV_SESSION_DURATION data);
        public delegate void RecvShadowFlagsEventHandler(SimConnect sender, SIMCONNECT_RECV_SHADOW_FLAGS data);
        public delegate void RecvSimobjectDataBytypeEventHandler(SimConnect sender, SIMCONNECT_RECV_SIMOBJECT_DATA_BYTYPE data);
        public delegate void RecvSimobjectDataEventHandler(SimConnect sender, SIMCONNECT_RECV_SIMOBJECT_DATA data);
        public delegate void RecvSynchronousBlockEventHandler(SimConnect sender, SIMCONNECT_RECV_SYNCHRONOUS_BLOCK data);
        public delegate void RecvSystemStateEventHandler(SimConnect sender, SIMCONNECT_RECV_SYSTEM_STATE data);
        public delegate void RecvSystemStateWEventHandler(SimConnect sender, SIMCONNECT_RECV_SYSTEM_STATE_W data);
        public delegate void RecvTacanListEventHandler(SimConnect sender, SIMCONNECT_RECV_TACAN_LIST data);
        public delegate void RecvTrafficSettingsEventHandler(SimConnect sender, SIMCONNECT_RECV_TRAFFIC_SETTINGS data);
        public delegate void RecvVersionEventHandler(SimConnect sender, SIMCONNECT_RECV_VERSION data);
        public delegate void RecvVorListEventHandler(SimConnect sender, SIMCONNECT_RECV_VOR_LIST data);
        public delegate void RecvWaypointListEventHandler(SimConnect sender, SIMCONNECT_RECV_WAYPOINT_LIST data);
        /// <summary>
        /// The last of the 74 delegate types, one for each dwID from 0 to 73 handled in
        /// OnReceiveMessage.
        /// </summary>
        public delegate void RecvWeatherObservationEventHandler(SimConnect sender, SIMCONNECT_RECV_WEATHER_OBSERVATION data);
    }
}
