/*
 * Declares the packed, sequential layouts used to marshal several received SimConnect messages,
 * plus the enums, callback delegate and opaque 8-byte native holders that go with them. The three
 * list messages extend a shared facilities-list base and declare a one-element array whose real
 * length comes from the count member named in VariableSize. The weather message does the same for
 * its trailing string. With Pack=1, fields sit back to back with no padding, so field order and
 * sizes must match the native message exactly.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;
using System.Security.Permissions;

namespace MibeLix.Prepar3D.SimConnect
{
    [StructLayout(LayoutKind.Sequential, Pack=1)]
	public class SIMCONNECT_RECV_TACAN_LIST : SIMCONNECT_RECV_FACILITIES_LIST
	{
		/// <summary>
		/// SizeConst=1 only gives the marshaler a one-element placeholder; VariableSize names
		/// dwArraySize as the count member and SIMCONNECT_DATA_FACILITY_TACAN as the element type,
		/// so a count of 5 means five TACAN entries follow.
		/// </summary>
		[VariableSize(FixedType = typeof(SIMCONNECT_DATA_FACILITY_TACAN), CountMember = "dwArraySize")]
		[MarshalAs(UnmanagedType.ByValArray, SizeConst=1, ArraySubType=UnmanagedType.Struct)]
		public object[] rgData;
	}
	[StructLayout(LayoutKind.Sequential, Pack=1)]
	public class SIMCONNECT_RECV_TRAFFIC_SETTINGS : SIMCONNECT_RECV
	{
		public uint dwRequestID;
		public uint uAirlineDensity;
		public uint uGADensity;
		public uint uRoadTrafficDensity;
		public uint uShipsAndFerriesDensity;
		public uint uLeisureBoatDensity;
		public SIMCONNECT_DYNAMIC_FREQUENCY eAirportVehicleDensity;
		/// <summary>
		/// Declared as int rather than bool so it occupies four bytes in the packed layout.
		/// </summary>
		public int bIFROnly;
	}
    [StructLayout(LayoutKind.Sequential, Pack=1)]
	public class SIMCONNECT_RECV_VOR_LIST : SIMCONNECT_RECV_FACILITIES_LIST
	{
		[VariableSize(FixedType = typeof(SIMCONNECT_DATA_FACILITY_VOR), CountMember = "dwArraySize")]
		[MarshalAs(UnmanagedType.ByValArray, SizeConst=1, ArraySubType=UnmanagedType.Struct)]
		public object[] rgData;
	}
    [StructLayout(LayoutKind.Sequential, Pack=1)]
	public class SIMCONNECT_RECV_WAYPOINT_LIST : SIMCONNECT_RECV_FACILITIES_LIST
	{
		[VariableSize(FixedType = typeof(SIMCONNECT_DATA_FACILITY_WAYPOINT), CountMember = "dwArraySize")]
		[MarshalAs(UnmanagedType.ByValArray, SizeConst=1, ArraySubType=UnmanagedType.Struct)]
		public object[] rgData;
	}
    [StructLayout(LayoutKind.Sequential, Pack=1)]
	public class SIMCONNECT_RECV_WEATHER_OBSERVATION : SIMCONNECT_RECV
	{
		public uint dwRequestID;
        /// <summary>
        /// The text may be longer than the one character SizeConst declares; VariableSize marks it
        /// as a trailing field of varying length.
        /// </summary>
        [VariableSize]
		[MarshalAs(UnmanagedType.ByValTStr, SizeConst=1)]
		public string szMetar;
	}
    public enum SIMCONNECT_SCENERY_COMPLEXITY
    {
        VERY_SPARSE,
        SPARSE,
        NORMAL,
        DENSE,
        VERY_DENSE,
        EXTREMELY_DENSE
    }
    [Flags]
    public enum SIMCONNECT_SHADOW_FLAGS
    {
        /// <summary>
        /// Each member is a separate bit, so values combine with |; TERRAIN_CAST | TERRAIN_RECEIVE
        /// gives 0xC0.
        /// </summary>
        INTERIOR_CAST = 0x1,
        INTERIOR_RECEIVE = 0x2,
        EXTERIOR_CAST = 0x4,
        EXTERIOR_RECEIVE = 0x8,
        SIMOBJECTS_CAST = 0x10,
        SIMOBJECTS_RECEIVE = 0x20,
        TERRAIN_CAST = 0x40,
        TERRAIN_RECEIVE = 0x80,
        VEGETATION_CAST = 0x100,
        VEGETATION_RECEIVE = 0x200,
        BUILDINGS_CAST = 0x400,
        BUILDINGS_RECEIVE = 0x800,
        CLOUDS_CAST = 0x1000,
        PARTICLES_CAST = 0x2000
    }
    public enum SIMCONNECT_SIMOBJECT_TYPE
    {
        USER,
        ALL,
        AIRPLANE,
        /// <summary>
        /// AIRCRAFT is an alias with the same value as AIRPLANE (2), so HELICOPTER continues at 3.
        /// </summary>
        AIRCRAFT = 2,
        HELICOPTER,
        BOAT,
        GROUND,
        WEAPON,
        COUNTERMEASURE,
        ANIMAL,
        AVATAR,
        BLIMP,
        CONTROL_TOWER,
        EXTERNAL_SIM,
        SIMPLE_OBJECT,
        SUBMERSIBLE,
        VIEWER
    }
    [Flags]
    public enum SIMCONNECT_SOUND_SYSTEM_EVENT_DATA
    {
        MASTER = 0x1
    }
    public enum SIMCONNECT_STATE
    {
        OFF,
        ON
    }
    public enum SIMCONNECT_TEXT_ORIGIN
    {
        APPLICATION,
        SIMCONNECT
    }
    [Flags]
    public enum SIMCONNECT_VIEW_SYSTEM_EVENT_DATA
    {
        COCKPIT_2D = 0x1,
        COCKPIT_VIRTUAL = 0x2,
        ORTHOGONAL = 0x4
    }
    [Flags]
    public enum SIMCONNECT_VOR_FLAGS
    {
        SIMCONNECT_RECV_ID_VOR_LIST_HAS_NAV_SIGNAL = 0x1,
        SIMCONNECT_RECV_ID_VOR_LIST_HAS_LOCALIZER = 0x2,
        SIMCONNECT_RECV_ID_VOR_LIST_HAS_GLIDE_SLOPE = 0x4,
        SIMCONNECT_RECV_ID_VOR_LIST_HAS_DME = 0x8
    }
    [Flags]
    public enum SIMCONNECT_WAYPOINT_FLAGS
    {
        NONE = 0,
        SPEED_REQUESTED = 0x4,
        COMPUTE_VERTICAL_SPEED = 0x10,
        ALTITUDE_IS_AGL = 0x20,
        ON_GROUND = 0x100000,
        REVERSE = 0x200000,
        WRAP_TO_FIRST = 0x400000
    }
    public enum SIMCONNECT_WEATHER_MODE
    {
        THEME,
        RWW,
        CUSTOM,
        GLOBAL
    }
	/// <summary>
	/// cbData carries the message size in bytes alongside the received message.
	/// </summary>
	public delegate void SignalProcDelegate(SIMCONNECT_RECV pData, uint cbData);
	[StructLayout(LayoutKind.Sequential, Size=8)]
	[NativeCppClass]
	internal struct ToHGlobal
	{
		/// <summary>
		/// Only the 8-byte size matters here; the private long just fills that space.
		/// </summary>
		private long no;
	}
	[StructLayout(LayoutKind.Sequential, Size=8)]
	[NativeCppClass]
	internal struct ToHGlobalUni
	{
		private long np;
	}
}
