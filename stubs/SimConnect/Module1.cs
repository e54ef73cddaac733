// Stand-in for the simulator's native SimConnect client library: the SimConnect_* entry points
// behind Module1 and the native header types their signatures name. The entry points
// the connectors call work against the in-process simulator in Simulator.cs; every other entry
// point returns E_NOTIMPL.
using System;
using System.Runtime.InteropServices;
using SimConnectStandIn;

/// <summary>
/// The native GUID as it crosses the boundary.
/// </summary>
internal struct _GUID
{
    internal Guid Value;
}

// Native enumerations of the header. Values cross the boundary unchanged; the stand-in reads
// only those of SIMCONNECT_DATATYPE.
internal enum SIMCONNECT_DATATYPE { INVALID, INT32, INT64, FLOAT32, FLOAT64 }
internal enum SIMCONNECT_TEXT_TYPE { }
internal enum SIMCONNECT_PERIOD { }
internal enum SIMCONNECT_SIMOBJECT_TYPE { }
internal enum SIMCONNECT_CLIENT_DATA_PERIOD { }
internal enum SIMCONNECT_FACILITY_LIST_TYPE { }
internal enum SIMCONNECT_GROUND_INFO_LATLON_FORMAT { }
internal enum SIMCONNECT_GROUND_INFO_ALT_FORMAT { }
internal enum SIMCONNECT_GOAL_RESOLUTION { }
internal enum SIMCONNECT_CAMERA_SENSOR_MODE { }
internal enum SIMCONNECT_STATE { }
internal enum SIMCONNECT_DYNAMIC_FREQUENCY { }

internal static unsafe partial class Module1
{
    internal const int S_OK = 0;
    internal const int E_FAIL = unchecked((int)0x80004005);
    internal const int E_NOTIMPL = unchecked((int)0x80004001);

    /// <summary>
    /// Allocates a native buffer; the caller frees it with Marshal.FreeHGlobal.
    /// </summary>
    internal static void* jx(uint cb) => Marshal.AllocHGlobal((int)cb).ToPointer();

    /// <summary>
    /// A managed Guid as the native GUID.
    /// </summary>
    internal static _GUID gp(ValueType guid) => new _GUID { Value = (Guid)guid };

    private static Connection Find(void* h) => (h == null) ? null : GCHandle.FromIntPtr(new IntPtr(h)).Target as Connection;

    private static int On(void* h, Action<Connection> request)
    {
        Connection c = Find(h);
        if (c == null) return E_FAIL;
        request(c);
        return S_OK;
    }

    /// <summary>
    /// Fails with E_FAIL while no simulator runs.
    /// </summary>
    internal static int SimConnect_Open(void** phSimConnect, sbyte* szName, void* hWnd, uint UserEventWin32, void* hEventHandle, uint ConfigIndex)
    {
        Connection c = Simulator.Open(new string(szName), new IntPtr(hWnd), UserEventWin32);
        if (c == null) return E_FAIL;
        *phSimConnect = GCHandle.ToIntPtr(GCHandle.Alloc(c)).ToPointer();
        return S_OK;
    }

    internal static int SimConnect_Close(void* p0)
    {
        Connection c = Find(p0);
        if (c == null) return E_FAIL;
        c.Close();
        Marshal.FreeHGlobal(c.Current);
        GCHandle.FromIntPtr(new IntPtr(p0)).Free();
        return S_OK;
    }

    /// <summary>
    /// Hands out the oldest waiting reply; the memory stays valid until the next call. E_FAIL
    /// when none is waiting.
    /// </summary>
    internal static int SimConnect_GetNextDispatch(void* p0, void** ppData, uint* pcbData)
    {
        Connection c = Find(p0);
        byte[] reply = c?.Next();
        if (reply == null) return E_FAIL;
        Marshal.FreeHGlobal(c.Current);
        c.Current = Marshal.AllocHGlobal(reply.Length);
        Marshal.Copy(reply, 0, c.Current, reply.Length);
        *ppData = c.Current.ToPointer();
        *pcbData = (uint)reply.Length;
        return S_OK;
    }

    internal static int SimConnect_AddToDataDefinition(void* p0, uint p1, sbyte* p2, sbyte* p3, SIMCONNECT_DATATYPE p4, float p5, uint p6)
    {
        string datum = new string(p2);
        return On(p0, c => c.AddToDataDefinition(p1, datum, (int)p4));
    }

    internal static int SimConnect_RequestSystemState(void* p0, uint p1, sbyte* p2)
    {
        string state = new string(p2);
        return On(p0, c => c.RequestSystemState(p1, state));
    }

    internal static int SimConnect_RequestDataOnSimObjectType(void* p0, uint p1, uint p2, uint p3, SIMCONNECT_SIMOBJECT_TYPE p4) => On(p0, c => c.RequestDataOnSimObjectType(p1, p2));

    internal static int SimConnect_WeatherSetModeGlobal(void* p0) => On(p0, c => Simulator.SetMode("GLOBAL", Simulator.Theme));

    internal static int SimConnect_WeatherSetModeCustom(void* p0) => On(p0, c => Simulator.SetMode("CUSTOM", Simulator.Theme));

    internal static int SimConnect_WeatherSetModeTheme(void* p0, sbyte* p1)
    {
        string theme = new string(p1);
        return On(p0, c => Simulator.SetMode("THEME", theme));
    }

    internal static int SimConnect_WeatherSetDynamicUpdateRate(void* p0, uint p1) => On(p0, c => Simulator.DynamicUpdateRate = p1);

    internal static int SimConnect_WeatherSetObservation(void* p0, uint p1, sbyte* p2)
    {
        string metar = new string(p2);
        return On(p0, c => c.WeatherSetObservation(metar));
    }

    internal static int SimConnect_WeatherRequestObservationAtStation(void* p0, uint p1, sbyte* p2)
    {
        string icao = new string(p2);
        return On(p0, c => c.WeatherRequestObservationAtStation(p1, icao));
    }

    internal static int SimConnect_WeatherCreateStation(void* p0, uint p1, sbyte* p2, sbyte* p3, float p4, float p5, float p6)
    {
        string icao = new string(p2);
        Station station = new Station { Name = new string(p3), Latitude = p4, Longitude = p5, Elevation = p6 };
        return On(p0, c => c.WeatherCreateStation(icao, station));
    }

    internal static int SimConnect_WeatherRemoveStation(void* p0, uint p1, sbyte* p2)
    {
        string icao = new string(p2);
        return On(p0, c => c.WeatherRemoveStation(icao));
    }

    internal static int SimConnect_MenuAddItem(void* p0, sbyte* p1, uint p2, uint p3)
    {
        string text = new string(p1);
        return On(p0, c => c.MenuAdd(null, text, p2, p3));
    }

    internal static int SimConnect_MenuAddSubItem(void* p0, uint p1, sbyte* p2, uint p3, uint p4)
    {
        string text = new string(p2);
        return On(p0, c => c.MenuAdd(p1, text, p3, p4));
    }

    internal static int SimConnect_MenuDeleteItem(void* p0, uint p1) => On(p0, c => c.MenuDelete(null, p1));

    internal static int SimConnect_MenuDeleteSubItem(void* p0, uint p1, uint p2) => On(p0, c => c.MenuDelete(p1, p2));

    /// <summary>
    /// The data set is the text, ANSI with its zero byte.
    /// </summary>
    internal static int SimConnect_Text(void* p0, SIMCONNECT_TEXT_TYPE p1, float p2, uint p3, uint p4, void* p5)
    {
        string text = Marshal.PtrToStringAnsi(new IntPtr(p5), (int)p4).TrimEnd('\0');
        return On(p0, c => Simulator.ShowText(text, p2));
    }

    // Entry points the connectors do not call.
    internal static int SimConnect_AIReleaseControl(void* p0, uint p1, uint p2) => E_NOTIMPL;
    internal static int SimConnect_AIReleaseControlEx(void* p0, uint p1, uint p2, int p3) => E_NOTIMPL;
    internal static int SimConnect_AIRemoveObject(void* p0, uint p1, uint p2) => E_NOTIMPL;
    internal static int SimConnect_AISetGroundClamp(void* p0, uint p1, int p2) => E_NOTIMPL;
    internal static int SimConnect_AddClientEventToNotificationGroup(void* p0, uint p1, uint p2, int p3) => E_NOTIMPL;
    internal static int SimConnect_AddToClientDataDefinition(void* p0, uint p1, uint p2, uint p3, float p4, uint p5) => E_NOTIMPL;
    internal static int SimConnect_CameraSetRelative6DOF(void* p0, float p1, float p2, float p3, float p4, float p5, float p6) => E_NOTIMPL;
    internal static int SimConnect_CameraSmoothRelative6DOF(void* p0, float p1, float p2, float p3, float p4, float p5, float p6, float p7) => E_NOTIMPL;
    internal static int SimConnect_ClearClientDataDefinition(void* p0, uint p1) => E_NOTIMPL;
    internal static int SimConnect_ClearDataDefinition(void* p0, uint p1) => E_NOTIMPL;
    internal static int SimConnect_ClearInputGroup(void* p0, uint p1) => E_NOTIMPL;
    internal static int SimConnect_ClearNotificationGroup(void* p0, uint p1) => E_NOTIMPL;
    internal static int SimConnect_ClearWeapons(void* p0, uint p1) => E_NOTIMPL;
    internal static int SimConnect_CompleteCustomMissionAction(void* p0, _GUID p1) => E_NOTIMPL;
    internal static int SimConnect_CreateClientData(void* p0, uint p1, uint p2, uint p3) => E_NOTIMPL;
    internal static int SimConnect_DeleteCameraInstance(void* p0, _GUID p1, uint p2) => E_NOTIMPL;
    internal static int SimConnect_DetachExternalSecondarySimFromSimObject(void* p0, uint p1, _GUID p2) => E_NOTIMPL;
    internal static int SimConnect_ExecuteMissionAction(void* p0, _GUID p1) => E_NOTIMPL;
    internal static int SimConnect_GenerateFlightAnalysisDiagrams(void* p0) => E_NOTIMPL;
    internal static int SimConnect_MainCameraZoomIn(void* p0) => E_NOTIMPL;
    internal static int SimConnect_MainCameraZoomOut(void* p0) => E_NOTIMPL;
    internal static int SimConnect_RegisterExternalSecondarySim(void* p0, _GUID p1, uint p2, uint p3) => E_NOTIMPL;
    internal static int SimConnect_RegisterExternalSim(void* p0, _GUID p1, uint p2, uint p3) => E_NOTIMPL;
    internal static int SimConnect_ReleaseSimObjectFromSimObject(void* p0, uint p1, uint p2) => E_NOTIMPL;
    internal static int SimConnect_RemoveClientEvent(void* p0, uint p1, uint p2) => E_NOTIMPL;
    internal static int SimConnect_RemoveEffect(void* p0, uint p1) => E_NOTIMPL;
    internal static int SimConnect_RequestCameraRelative6DOF(void* p0, uint p1) => E_NOTIMPL;
    internal static int SimConnect_RequestChildGoalDataByIndex(void* p0, uint p1, _GUID p2, int p3) => E_NOTIMPL;
    internal static int SimConnect_RequestClientData(void* p0, uint p1, uint p2, uint p3, SIMCONNECT_CLIENT_DATA_PERIOD p4, uint p5, uint p6, uint p7, uint p8) => E_NOTIMPL;
    internal static int SimConnect_RequestDataOnSimObject(void* p0, uint p1, uint p2, uint p3, SIMCONNECT_PERIOD p4, uint p5, uint p6, uint p7, uint p8) => E_NOTIMPL;
    internal static int SimConnect_RequestFacilitiesList(void* p0, SIMCONNECT_FACILITY_LIST_TYPE p1, uint p2) => E_NOTIMPL;
    internal static int SimConnect_RequestFlightSegmentCount(void* p0, uint p1) => E_NOTIMPL;
    internal static int SimConnect_RequestFlightSegmentDataByGUID(void* p0, uint p1, _GUID p2) => E_NOTIMPL;
    internal static int SimConnect_RequestFlightSegmentDataByIndex(void* p0, uint p1, int p2) => E_NOTIMPL;
    internal static int SimConnect_RequestFlightSegmentRangeData(void* p0, uint p1, _GUID p2, int p3) => E_NOTIMPL;
    internal static int SimConnect_RequestGoalCount(void* p0, uint p1) => E_NOTIMPL;
    internal static int SimConnect_RequestGoalDataByGUID(void* p0, uint p1, _GUID p2) => E_NOTIMPL;
    internal static int SimConnect_RequestGoalDataByIndex(void* p0, uint p1, int p2) => E_NOTIMPL;
    internal static int SimConnect_RequestGroundInfo(void* p0, uint p1, double p2, double p3, double p4, double p5, double p6, double p7, uint p8, uint p9, SIMCONNECT_GROUND_INFO_LATLON_FORMAT p10, SIMCONNECT_GROUND_INFO_ALT_FORMAT p11, uint p12) => E_NOTIMPL;
    internal static int SimConnect_RequestGroundInfoOnSimObject(void* p0, uint p1, uint p2, double p3, double p4, double p5, uint p6, uint p7, SIMCONNECT_GROUND_INFO_LATLON_FORMAT p8, SIMCONNECT_GROUND_INFO_ALT_FORMAT p9, uint p10, SIMCONNECT_PERIOD p11, uint p12, uint p13, uint p14, uint p15) => E_NOTIMPL;
    internal static int SimConnect_RequestJoystickDeviceInfo(void* p0, uint p1) => E_NOTIMPL;
    internal static int SimConnect_RequestLandingTriggerCount(void* p0, uint p1) => E_NOTIMPL;
    internal static int SimConnect_RequestLandingTriggerLandingInfoByIndex(void* p0, uint p1, _GUID p2, int p3) => E_NOTIMPL;
    internal static int SimConnect_RequestLandingTriggerLandingInfoCount(void* p0, uint p1, int p2) => E_NOTIMPL;
    internal static int SimConnect_RequestMainCameraFov(void* p0, uint p1) => E_NOTIMPL;
    internal static int SimConnect_RequestMainCameraSensorMode(void* p0, uint p1) => E_NOTIMPL;
    internal static int SimConnect_RequestMissionObjectiveCount(void* p0, uint p1) => E_NOTIMPL;
    internal static int SimConnect_RequestMissionObjectiveDataByGUID(void* p0, uint p1, _GUID p2) => E_NOTIMPL;
    internal static int SimConnect_RequestMissionObjectiveDataByIndex(void* p0, uint p1, int p2) => E_NOTIMPL;
    internal static int SimConnect_RequestMobileSceneryDataByID(void* p0, uint p1, uint p2) => E_NOTIMPL;
    internal static int SimConnect_RequestMobileSceneryInRadius(void* p0, uint p1, uint p2) => E_NOTIMPL;
    internal static int SimConnect_RequestNotificationGroup(void* p0, uint p1, uint p2, uint p3) => E_NOTIMPL;
    internal static int SimConnect_RequestSceneryComplexity(void* p0, uint p1) => E_NOTIMPL;
    internal static int SimConnect_RequestSessionDuration(void* p0, uint p1) => E_NOTIMPL;
    internal static int SimConnect_RequestShadowFlags(void* p0, uint p1) => E_NOTIMPL;
    internal static int SimConnect_RequestSynchronousBlock(void* p0, uint p1, SIMCONNECT_PERIOD p2, uint p3, uint p4, uint p5, uint p6) => E_NOTIMPL;
    internal static int SimConnect_RequestTrafficSettings(void* p0, uint p1) => E_NOTIMPL;
    internal static int SimConnect_RequestVersion(void* p0, uint p1) => E_NOTIMPL;
    internal static int SimConnect_ResolveGoal(void* p0, _GUID p1, SIMCONNECT_GOAL_RESOLUTION p2) => E_NOTIMPL;
    internal static int SimConnect_SendCameraCommand(void* p0, _GUID p1, uint p2) => E_NOTIMPL;
    internal static int SimConnect_SetCameraRenderSettings(void* p0, _GUID p1, uint p2) => E_NOTIMPL;
    internal static int SimConnect_SetInputGroupPriority(void* p0, uint p1, uint p2) => E_NOTIMPL;
    internal static int SimConnect_SetInputGroupState(void* p0, uint p1, uint p2) => E_NOTIMPL;
    internal static int SimConnect_SetMainCameraFov(void* p0, float p1, float p2) => E_NOTIMPL;
    internal static int SimConnect_SetMainCameraHorizontalFov(void* p0, float p1) => E_NOTIMPL;
    internal static int SimConnect_SetMainCameraSensorMode(void* p0, SIMCONNECT_CAMERA_SENSOR_MODE p1) => E_NOTIMPL;
    internal static int SimConnect_SetMainCameraVerticalFov(void* p0, float p1) => E_NOTIMPL;
    internal static int SimConnect_SetNotificationGroupPriority(void* p0, uint p1, uint p2) => E_NOTIMPL;
    internal static int SimConnect_SetSynchronousTimeout(void* p0, float p1) => E_NOTIMPL;
    internal static int SimConnect_SetSystemEventState(void* p0, uint p1, SIMCONNECT_STATE p2) => E_NOTIMPL;
    internal static int SimConnect_SetTrafficSettings(void* p0, uint p1, uint p2, uint p3, uint p4, uint p5, SIMCONNECT_DYNAMIC_FREQUENCY p6, int p7) => E_NOTIMPL;
    internal static int SimConnect_StartRecorder(void* p0) => E_NOTIMPL;
    internal static int SimConnect_SubscribeToFacilities(void* p0, SIMCONNECT_FACILITY_LIST_TYPE p1, uint p2) => E_NOTIMPL;
    internal static int SimConnect_SynchronousUnblock(void* p0) => E_NOTIMPL;
    internal static int SimConnect_TransmitClientEvent(void* p0, uint p1, uint p2, uint p3, uint p4, uint p5) => E_NOTIMPL;
    internal static int SimConnect_TransmitClientEvent64(void* p0, uint p1, uint p2, ulong p3, uint p4, uint p5) => E_NOTIMPL;
    internal static int SimConnect_UnregisterExternalSecondarySim(void* p0, _GUID p1) => E_NOTIMPL;
    internal static int SimConnect_UnregisterExternalSim(void* p0, _GUID p1) => E_NOTIMPL;
    internal static int SimConnect_UnsubscribeFromSystemEvent(void* p0, uint p1) => E_NOTIMPL;
    internal static int SimConnect_UnsubscribeToFacilities(void* p0, SIMCONNECT_FACILITY_LIST_TYPE p1) => E_NOTIMPL;
    internal static int SimConnect_WeatherCreateThermal(void* p0, uint p1, float p2, float p3, float p4, float p5, float p6, float p7, float p8, float p9, float p10, float p11, float p12, float p13, float p14) => E_NOTIMPL;
    internal static int SimConnect_WeatherRemoveThermal(void* p0, uint p1) => E_NOTIMPL;
    internal static int SimConnect_WeatherRequestCloudState(void* p0, uint p1, float p2, float p3, float p4, float p5, float p6, float p7, uint p8) => E_NOTIMPL;
    internal static int SimConnect_WeatherRequestInterpolatedObservation(void* p0, uint p1, float p2, float p3, float p4) => E_NOTIMPL;
    internal static int SimConnect_WeatherRequestObservationAtNearestStation(void* p0, uint p1, float p2, float p3) => E_NOTIMPL;
    internal static int SimConnect_WeatherSetModeServer(void* p0, uint p1, uint p2) => E_NOTIMPL;
}
