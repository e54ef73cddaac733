internal partial class Module1 {
    /// <summary>
    /// Set to 1 by DomainUnload through Interlocked.Exchange. The exchange returns the previous
    /// value, so only the first caller that sees 0 runs the teardown; any later or concurrent call
    /// finds 1 and does nothing. ResetUninitialized puts it back to 0, which re-arms that one-time
    /// teardown.
    /// </summary>
    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static int uninitialized;
    /// <summary>
    /// Progress marker that ResetInitProgress1 returns to b.Progress.NotStarted.
    /// FixedAddressValueType keeps each static marked with it at one address for its whole
    /// lifetime, so native code that holds the field's address keeps seeing the same storage.
    /// </summary>
    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static b.Progress initProgress1;
    /// <summary>
    /// Second progress marker, reset by ResetInitProgress2. It is separate from the other three, so
    /// resetting one marker leaves the others as they were.
    /// </summary>
    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static b.Progress initProgress2;
    /// <summary>
    /// Nonzero means initialization has been recorded. DomainUnload checks this first and skips all
    /// teardown while it is 0, so an unload before initialization neither flips uninitialized nor
    /// decrements dd. ResetInitialized sets it back to 0.
    /// </summary>
    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static int initialized;
    /// <summary>
    /// Third progress marker, set to b.Progress.NotStarted by ResetInitProgress3.
    /// </summary>
    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static b.Progress initProgress3;
    /// <summary>
    /// Fourth progress marker, set to b.Progress.NotStarted by ResetInitProgress4.
    /// </summary>
    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static b.Progress initProgress4;
    /// <summary>
    /// End of the per-domain exit list, held in encoded form like the begin pointer.
    /// _initatexit_app_domain sets it equal to __onexitbegin_app_domain, so a list whose end equals
    /// its begin holds no entries. Pass it through DecodePointer before any dereference.
    /// </summary>
    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static unsafe delegate*<void>* __onexitend_app_domain;
    /// <summary>
    /// Raw integer form of a GCHandle, or null when none is stored. GetLockHandle rebuilds a
    /// GCHandle from it with FromIntPtr. SetLockObject clears it to null before handing the new
    /// object to jj.
    /// </summary>
    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static unsafe void* lockHandle;
    /// <summary>
    /// Number of references taken through AddLockReference and not yet given back. When
    /// AddLockReference creates a new lock object it resets this to 0 and then adds one.
    /// RemoveLockReference calls jl once the count drops back to 0.
    /// </summary>
    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static int lockRefCount;
    /// <summary>
    /// Capacity of the per-domain exit list in entries. _initatexit_app_domain allocates 256 bytes
    /// and records 32 here, which gives 8 bytes for each function pointer slot.
    /// </summary>
    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static ulong __exit_list_size_app_domain;
    /// <summary>
    /// Start of the per-domain exit list. It holds a pointer that went through EncodePointer, not a
    /// directly usable address, so reading entries requires DecodePointer first.
    /// </summary>
    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static unsafe delegate*<void>* __onexitbegin_app_domain;
    /// <summary>
    /// Flag that ResetDefaultDomainFlag clears to false. No code shown here sets it to true.
    /// </summary>
    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static bool isDefaultDomain;
    /// <summary>
    /// Kernel32 DecodePointer reverses EncodePointer within the same process and turns a stored
    /// encoded value back into the real address. The reliability contract declares that it will not
    /// corrupt state, so it may be called inside constrained execution regions.
    /// </summary>
    [System.Runtime.InteropServices.DllImport("KERNEL32.dll", EntryPoint = "DecodePointer")]
    [System.Security.SecurityCritical]
    [System.Runtime.ConstrainedExecution.ReliabilityContract(System.Runtime.ConstrainedExecution.Consistency.WillNotCorruptState, System.Runtime.ConstrainedExecution.Cer.Success)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    public static extern unsafe void* DecodePointer(void* _Ptr);
    /// <summary>
    /// Kernel32 EncodePointer mixes a pointer with a per-process value, so the stored result is not
    /// directly a usable address. Both _initatexit functions keep their 256-byte blocks only in
    /// this encoded form.
    /// </summary>
    [System.Runtime.InteropServices.DllImport("KERNEL32.dll", EntryPoint = "EncodePointer")]
    [System.Security.SecurityCritical]
    [System.Runtime.ConstrainedExecution.ReliabilityContract(System.Runtime.ConstrainedExecution.Consistency.WillNotCorruptState, System.Runtime.ConstrainedExecution.Cer.Success)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    public static extern unsafe void* EncodePointer(void* _Ptr);
    /// <summary>
    /// StringCbCopyA from strsafe copies a null-terminated ANSI string into a buffer whose size p1
    /// is given in bytes, and it null-terminates within that size. A source longer than the buffer
    /// is truncated and reported through a failing HRESULT instead of overrunning the buffer.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int StringCbCopyA(sbyte* p0, ulong p1, sbyte* p2);
    /// <summary>
    /// This and the SimConnect_ declarations that follow are implemented in native code
    /// (MethodImplOptions.Unmanaged). PreserveSig keeps each HRESULT as the plain int return, so a
    /// failure comes back as a value and is not thrown. Their void* first argument is the
    /// connection handle that SimConnect_Open writes through its void** argument.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_CompleteCustomMissionAction(void* p0, _GUID p1);
    /// <summary>
    /// The sbyte* arguments expect null-terminated ANSI strings, such as those built by
    /// CreateToHGlobal and read with GetToHGlobalPointer. SIMCONNECT_DATA_INITPOSITION is passed by
    /// value, so the struct is copied into the call and later changes to the caller's copy do not
    /// reach it.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_AICreateNonATCAircraft(void* p0, sbyte* p1, sbyte* p2, SIMCONNECT_DATA_INITPOSITION p3, uint p4);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_DockView(void* p0, sbyte* p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SetCameraSensorMode(void* p0, sbyte* p1, SIMCONNECT_CAMERA_SENSOR_MODE p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestLandingTriggerLandingInfoByIndex(void* p0, uint p1, _GUID p2, int p3);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SetMainCameraVerticalFov(void* p0, float p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SetInputGroupState(void* p0, uint p1, uint p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_MainCameraPanToView(void* p0, sbyte* p1, float p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_AICreateParkedATCAircraft(void* p0, sbyte* p1, sbyte* p2, sbyte* p3, uint p4);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestJoystickDeviceInfo(void* p0, uint p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_ObserverTrackLocationOn(void* p0, sbyte* p1, SIMCONNECT_DATA_LATLONALT p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SetObserverFocusFixed(void* p0, sbyte* p1, int p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestChildGoalDataByIndex(void* p0, uint p1, _GUID p2, int p3);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestLandingTriggerLandingInfoCount(void* p0, uint p1, int p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_AIReleaseControl(void* p0, uint p1, uint p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_WeatherSetModeTheme(void* p0, sbyte* p1);
    /// <summary>
    /// The SIMCONNECT_PERIOD argument chooses how often data is sent, alongside plain uint
    /// identifiers. The requested data arrives later through the connection's message dispatch. The
    /// int return only reports whether the request was accepted.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestDataOnSimObject(void* p0, uint p1, uint p2, uint p3, SIMCONNECT_PERIOD p4, uint p5, uint p6, uint p7, uint p8);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_CameraPanToView(void* p0, sbyte* p1, sbyte* p2, float p3);
    /// <summary>
    /// p3 carries the 32-bit event data alongside the object, event and group identifiers. Values
    /// that do not fit in a uint need SimConnect_TransmitClientEvent64 further down.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_TransmitClientEvent(void* p0, uint p1, uint p2, uint p3, uint p4, uint p5);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_ClearWeapons(void* p0, uint p1);
    /// <summary>
    /// Binds the client event id p1 to the simulator event named by the null-terminated ANSI string
    /// p2. Later event calls that use the same id then act on that simulator event.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_MapClientEventToSimEvent(void* p0, uint p1, sbyte* p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_UnregisterExternalSim(void* p0, _GUID p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestBookmarkInfo(void* p0, uint p1, sbyte* p2, int p3);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_WeatherRequestObservationAtNearestStation(void* p0, uint p1, float p2, float p3);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestSessionDuration(void* p0, uint p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RemovePostProcessMainCamera(void* p0, sbyte* p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestAttachPointData(void* p0, uint p1, uint p2, sbyte* p3, int p4);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SetObserverZoomLevels(void* p0, sbyte* p1, uint p2);
    /// <summary>
    /// The W suffix marks the wide-character variant. Its char* argument expects a null-terminated
    /// UTF-16 string like those from CreateToHGlobalUni and GetToHGlobalUniPointer, whereas
    /// SimConnect_SubscribeToSystemEvent further down takes an ANSI sbyte*.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SubscribeToSystemEventW(void* p0, uint p1, char* p2, uint p3);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestReservedKey(void* p0, uint p1, sbyte* p2, sbyte* p3, sbyte* p4);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RegisterExternalSecondarySim(void* p0, _GUID p1, uint p2, uint p3);
    /// <summary>
    /// p6 points at the raw data block sent to the simulator. The memory must stay valid and hold
    /// at least as many bytes as the count and unit size passed just before it describe, for the
    /// whole duration of the call.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SetDataOnSimObject(void* p0, uint p1, uint p2, uint p3, uint p4, uint p5, void* p6);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestShadowFlags(void* p0, uint p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_ObserverAttachToEntityOff(void* p0, sbyte* p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_AIReleaseControlEx(void* p0, uint p1, uint p2, int p3);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SetMainCameraHorizontalFov(void* p0, float p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_FlightLoad(void* p0, sbyte* p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_MapInputEventToClientEvent(void* p0, uint p1, sbyte* p2, uint p3, uint p4, uint p5, uint p6, int p7);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_AddClientEventToNotificationGroup(void* p0, uint p1, uint p2, int p3);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RemoveInputEvent(void* p0, uint p1, sbyte* p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SetSystemState(void* p0, sbyte* p1, uint p2, float p3, sbyte* p4);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SetTrafficSettings(void* p0, uint p1, uint p2, uint p3, uint p4, uint p5, SIMCONNECT_DYNAMIC_FREQUENCY p6, int p7);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_ReportWeaponDamage(void* p0, SIMCONNECT_DATA_OBJECT_DAMAGED_BY_WEAPON p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestMissionObjectiveCount(void* p0, uint p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_AICreateSimulatedObjectEx(void* p0, sbyte* p1, SIMCONNECT_DATA_INITPOSITION p2, uint p3, int p4, int p5);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_PlaybackRecording(void* p0, sbyte* p1, int p2, double p3, int p4);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SetObserverRegime(void* p0, sbyte* p1, uint p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_DeleteCameraInstance(void* p0, _GUID p1, uint p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_MoveObserver(void* p0, sbyte* p1, SIMCONNECT_DATA_XYZ p2);
    /// <summary>
    /// Wide variant of SimConnect_AICreateEnrouteATCAircraft further down. The argument order is
    /// the same, but the three strings are UTF-16 char* instead of ANSI sbyte*.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_AICreateEnrouteATCAircraftW(void* p0, char* p1, char* p2, int p3, char* p4, double p5, int p6, uint p7);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SetCameraWindowPosition(void* p0, sbyte* p1, uint p2, uint p3);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_CameraSmoothRelative6DofByName(void* p0, sbyte* p1, float p2, float p3, float p4, float p5, float p6, float p7, float p8);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_AddPostProcess(void* p0, sbyte* p1, sbyte* p2);
    /// <summary>
    /// p2 is a float buffer that the native side fills. The caller must supply storage for as many
    /// floats as the count p1 announces.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestResponseTimes(void* p0, uint p1, float* p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SetObserverStepSize(void* p0, sbyte* p1, float p2, float p3);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestMainCameraSensorMode(void* p0, uint p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SetObserverFieldOfView(void* p0, sbyte* p1, float p2, float p3);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_FlightSave(void* p0, sbyte* p1, sbyte* p2, sbyte* p3, uint p4);
    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern int __CxxQueryExceptionSize();
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestMissionObjectiveDataByGUID(void* p0, uint p1, _GUID p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_WeatherSetObservation(void* p0, uint p1, sbyte* p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SetMainCameraSensorMode(void* p0, SIMCONNECT_CAMERA_SENSOR_MODE p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SetCameraHorizontalFov(void* p0, sbyte* p1, float p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestSynchronousBlock(void* p0, uint p1, SIMCONNECT_PERIOD p2, uint p3, uint p4, uint p5, uint p6);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestFlightSegmentDataByGUID(void* p0, uint p1, _GUID p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SetObserverSceneryOrigin(void* p0, sbyte* p1, uint p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_WeatherCreateStation(void* p0, uint p1, sbyte* p2, sbyte* p3, float p4, float p5, float p6);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_GenerateFlightAnalysisDiagrams(void* p0);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestSceneryComplexity(void* p0, uint p1);
    /// <summary>
    /// Unlike its neighbours, this takes no connection handle. It works on a caller-owned byte
    /// buffer p0 of size p1 and a source ANSI string p4, and reports results through the two out
    /// pointers p2 and p3.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_InsertString(byte* p0, uint p1, byte** p2, uint* p3, sbyte* p4);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_AttachObjectToSimObject(void* p0, uint p1, SIMCONNECT_DATA_XYZ p2, SIMCONNECT_DATA_PBH p3, sbyte* p4, SIMCONNECT_DATA_XYZ p5, SIMCONNECT_DATA_PBH p6, uint p7);
    /// <summary>
    /// Native allocation of p0 bytes that returns a raw pointer. The pointer is not tracked by the
    /// garbage collector, so whoever receives it owns it.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void* AllocateNative(ulong p0);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_ClearClientDataDefinition(void* p0, uint p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_FlightPlanLoadW(void* p0, char* p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestMobileSceneryInRadius(void* p0, uint p1, uint p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestGroundInfoOnSimObject(void* p0, uint p1, uint p2, double p3, double p4, double p5, uint p6, uint p7, SIMCONNECT_GROUND_INFO_LATLON_FORMAT p8, SIMCONNECT_GROUND_INFO_ALT_FORMAT p9, uint p10, SIMCONNECT_PERIOD p11, uint p12, uint p13, uint p14, uint p15);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_ObserverAttachToEntityOn(void* p0, sbyte* p1, uint p2, SIMCONNECT_DATA_XYZ p3);
    /// <summary>
    /// Ends the connection for the given handle. The handle should not be passed to any other
    /// SimConnect_ call after this.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_Close(void* p0);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SetObserverPosition(void* p0, sbyte* p1, SIMCONNECT_DATA_LATLONALT p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_CreateCameraInstance(void* p0, _GUID p1, sbyte* p2, uint p3, uint p4);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestNotificationGroup(void* p0, uint p1, uint p2, uint p3);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SetObserverRotation(void* p0, sbyte* p1, SIMCONNECT_DATA_PBH p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_CreateEffect(void* p0, sbyte* p1, SIMCONNECT_DATA_LATLONALT p2, SIMCONNECT_DATA_XYZ p3, int p4, uint p5, uint p6, int p7);
    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int __CxxDetectRethrow(void* p0);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_WeatherSetDynamicUpdateRate(void* p0, uint p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_ExecuteMissionAction(void* p0, _GUID p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SetSystemEventState(void* p0, uint p1, SIMCONNECT_STATE p2);
    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void __CxxUnregisterExceptionObject(void* p0, int p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestVersion(void* p0, uint p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_MenuAddSubItem(void* p0, uint p1, sbyte* p2, uint p3, uint p4);
    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int __CxxExceptionFilter(void* p0, void* p1, int p2, void* p3);
    /// <summary>
    /// Opens a connection and writes its handle through p0; every other SimConnect_ call then takes
    /// that handle as its first argument. p1 is the ANSI client name, p2 a window handle, p3 a user
    /// message number, p4 an event handle and p5 a configuration index. The int result is the
    /// HRESULT.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_Open(void** p0, sbyte* p1, HWND__* p2, uint p3, void* p4, uint p5);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestRecordingInfoW(void* p0, uint p1, char* p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_WeatherRequestInterpolatedObservation(void* p0, uint p1, float p2, float p3, float p4);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestRecordingInfo(void* p0, uint p1, sbyte* p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_ChangeVehicleWithExternalSim(void* p0, sbyte* p1, _GUID p2, sbyte* p3, uint p4);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_AISetAircraftFlightPlan(void* p0, uint p1, sbyte* p2, uint p3);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestFlightSegmentRangeData(void* p0, uint p1, _GUID p2, int p3);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestFlightSegmentCount(void* p0, uint p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_WeatherCreateThermal(void* p0, uint p1, float p2, float p3, float p4, float p5, float p6, float p7, float p8, float p9, float p10, float p11, float p12, float p13, float p14);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_MainCameraZoomOut(void* p0);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_UndockView(void* p0, sbyte* p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_ObserverTrackEntityOn(void* p0, sbyte* p1, uint p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_AICreateSimulatedObject(void* p0, sbyte* p1, SIMCONNECT_DATA_INITPOSITION p2, uint p3);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SetCameraRenderSettings(void* p0, _GUID p1, uint p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_OpenView(void* p0, sbyte* p1, sbyte* p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_WeatherSetModeCustom(void* p0);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RotateObserver(void* p0, sbyte* p1, uint p2, double p3);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SetSynchronousTimeout(void* p0, float p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SynchronousUnblock(void* p0);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_ClearNotificationGroup(void* p0, uint p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SetObserverLookAt(void* p0, sbyte* p1, SIMCONNECT_DATA_LATLONALT p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_CreateCameraDefinition(void* p0, _GUID p1, SIMCONNECT_CAMERA_TYPE p2, sbyte* p3, SIMCONNECT_DATA_XYZ p4, SIMCONNECT_DATA_PBH p5);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RemoveClientEvent(void* p0, uint p1, uint p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestDataOnSimObjectType(void* p0, uint p1, uint p2, uint p3, SIMCONNECT_SIMOBJECT_TYPE p4);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_UnsubscribeFromSystemEvent(void* p0, uint p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestCameraWindowSize(void* p0, sbyte* p1, uint p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SetCameraWindowSize(void* p0, sbyte* p1, uint p2, uint p3);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_ReleaseSimObjectFromSimObject(void* p0, uint p1, uint p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestBookmarkInfoW(void* p0, uint p1, char* p2, int p3);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SetCameraFov(void* p0, sbyte* p1, float p2, float p3);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_AttachExternalSecondarySimToSimObject(void* p0, uint p1, _GUID p2, sbyte* p3, uint p4);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_StopRecorderAndSaveRecording(void* p0, sbyte* p1, sbyte* p2, int p3);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestCameraWindowPosition(void* p0, sbyte* p1, uint p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_BeginVideoStream(void* p0, sbyte* p1, SIMCONNECT_DATA_VIDEO_STREAM_INFO p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_WeatherSetModeServer(void* p0, uint p1, uint p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_UnsubscribeToFacilities(void* p0, SIMCONNECT_FACILITY_LIST_TYPE p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_AICreateEnrouteATCAircraft(void* p0, sbyte* p1, sbyte* p2, int p3, sbyte* p4, double p5, int p6, uint p7);
    /// <summary>
    /// Native delete of p0. The pointer must not be used after this call.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void delete(void* p0);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestMobileSceneryDataByID(void* p0, uint p1, uint p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_AICreateObjectWithExternalSim(void* p0, sbyte* p1, SIMCONNECT_DATA_INITPOSITION p2, uint p3, _GUID p4, sbyte* p5, uint p6);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestFacilitiesList(void* p0, SIMCONNECT_FACILITY_LIST_TYPE p1, uint p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_FlightLoadW(void* p0, char* p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_MenuDeleteItem(void* p0, uint p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_CameraZoomIn(void* p0, sbyte* p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_ResolveGoal(void* p0, _GUID p1, SIMCONNECT_GOAL_RESOLUTION p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestMainCameraFov(void* p0, uint p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestObserverData(void* p0, uint p1, sbyte* p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SetObserverLookAtEx(void* p0, sbyte* p1, SIMCONNECT_DATA_LATLONALT p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_CloseView(void* p0, sbyte* p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SubscribeToSystemEventEx(void* p0, uint p1, sbyte* p2, uint p3);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_DetachExternalSecondarySimFromSimObject(void* p0, uint p1, _GUID p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_ObserverTrackEntityOff(void* p0, sbyte* p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestCameraRelative6DofByName(void* p0, sbyte* p1, uint p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RemoveEffect(void* p0, uint p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SubscribeToSystemEvent(void* p0, uint p1, sbyte* p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_WeatherRequestCloudState(void* p0, uint p1, float p2, float p3, float p4, float p5, float p6, float p7, uint p8);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SendCameraCommand(void* p0, _GUID p1, uint p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestGoalDataByGUID(void* p0, uint p1, _GUID p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SetMainCameraFov(void* p0, float p1, float p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_FlightSaveW(void* p0, char* p1, char* p2, char* p3, uint p4);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SetNotificationGroupPriority(void* p0, uint p1, uint p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_MainCameraZoomIn(void* p0);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestCameraFov(void* p0, sbyte* p1, uint p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_AddToClientDataDefinition(void* p0, uint p1, uint p2, uint p3, float p4, uint p5);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SetInputGroupPriority(void* p0, uint p1, uint p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_CaptureImageW(void* p0, char* p1, char* p2, uint p3, char* p4, int p5);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_WeatherRequestObservationAtStation(void* p0, uint p1, sbyte* p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SetCameraVerticalFov(void* p0, sbyte* p1, float p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestLandingTriggerCount(void* p0, uint p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_AttachWeaponToObject(void* p0, sbyte* p1, uint p2, int p3, int p4);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestTrafficSettings(void* p0, uint p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestMissionObjectiveDataByIndex(void* p0, uint p1, int p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestCameraRelative6DOF(void* p0, uint p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SubscribeToFacilities(void* p0, SIMCONNECT_FACILITY_LIST_TYPE p1, uint p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_StartRecorder(void* p0);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestGoalCount(void* p0, uint p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_WeatherSetModeGlobal(void* p0);
    /// <summary>
    /// 64-bit variant of SimConnect_MenuAddItem further down. It is identical except that the final
    /// user data argument is a ulong instead of a uint.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_MenuAddItem64(void* p0, sbyte* p1, uint p2, ulong p3);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestGroundInfo(void* p0, uint p1, double p2, double p3, double p4, double p5, double p6, double p7, uint p8, uint p9, SIMCONNECT_GROUND_INFO_LATLON_FORMAT p10, SIMCONNECT_GROUND_INFO_ALT_FORMAT p11, uint p12);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestClientData(void* p0, uint p1, uint p2, uint p3, SIMCONNECT_CLIENT_DATA_PERIOD p4, uint p5, uint p6, uint p7, uint p8);
    /// <summary>
    /// Appends one variable to data definition p1. p2 is the ANSI variable name and p3 its units,
    /// p4 the SIMCONNECT_DATATYPE it travels as, p5 the epsilon change threshold and p6 a datum id.
    /// The order of these calls for one definition fixes the byte layout of the data exchanged
    /// under it.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_AddToDataDefinition(void* p0, uint p1, sbyte* p2, sbyte* p3, SIMCONNECT_DATATYPE p4, float p5, uint p6);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_WeatherRemoveStation(void* p0, uint p1, sbyte* p2);
    /// <summary>
    /// Writes p5 bytes from p6 into the client data area p1 using definition p2. The buffer must
    /// hold at least that many bytes while the call runs.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SetClientData(void* p0, uint p1, uint p2, uint p3, uint p4, uint p5, void* p6);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestCameraSensorMode(void* p0, sbyte* p1, uint p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_EndVideoStream(void* p0, sbyte* p1, SIMCONNECT_DATA_VIDEO_STREAM_INFO p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_ClearDataDefinition(void* p0, uint p1);
    /// <summary>
    /// Same as SimConnect_TransmitClientEvent except that the event data p3 is a ulong, so a value
    /// wider than 32 bits, such as 0x100000001, can be sent; the uint version cannot carry it.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_TransmitClientEvent64(void* p0, uint p1, uint p2, ulong p3, uint p4, uint p5);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_ObserverTrackLocationOff(void* p0, sbyte* p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_UnregisterExternalSecondarySim(void* p0, _GUID p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_AISetGroundClamp(void* p0, uint p1, int p2);
    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int __CxxRegisterExceptionObject(void* p0, void* p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_ChangeView(void* p0, sbyte* p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RegisterExternalSim(void* p0, _GUID p1, uint p2, uint p3);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_AIRemoveObject(void* p0, uint p1, uint p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_PlaybackRecordingW(void* p0, char* p1, int p2, double p3, int p4);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_AttachSimObjectToSimObject(void* p0, uint p1, SIMCONNECT_DATA_XYZ p2, SIMCONNECT_DATA_PBH p3, uint p4, SIMCONNECT_DATA_XYZ p5, SIMCONNECT_DATA_PBH p6);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_CameraSetRelative6DOF(void* p0, float p1, float p2, float p3, float p4, float p5, float p6);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestGoalDataByIndex(void* p0, uint p1, int p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestSystemStateW(void* p0, uint p1, char* p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_MenuDeleteSubItem(void* p0, uint p1, uint p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_CameraZoomOut(void* p0, sbyte* p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_CreateObserver(void* p0, sbyte* p1, SIMCONNECT_DATA_OBSERVER p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RemovePostProcess(void* p0, sbyte* p1, sbyte* p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestSystemState(void* p0, uint p1, sbyte* p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_RequestFlightSegmentDataByIndex(void* p0, uint p1, int p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_AISetAircraftFlightPlanW(void* p0, uint p1, char* p2, uint p3);
    /// <summary>
    /// Creates client data area p1 of p2 bytes with flags p3. SimConnect_MapClientDataNameToID is
    /// what ties a name to such an id.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_CreateClientData(void* p0, uint p1, uint p2, uint p3);
    /// <summary>
    /// 64-bit counterpart of SimConnect_MenuAddSubItem: the last argument is a ulong instead of a
    /// uint.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_MenuAddSubItem64(void* p0, uint p1, sbyte* p2, uint p3, ulong p4);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_ClearInputGroup(void* p0, uint p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_CameraSmoothRelative6DOF(void* p0, float p1, float p2, float p3, float p4, float p5, float p6, float p7);
    /// <summary>
    /// Associates the null-terminated ANSI name p1 with the client data id p2, so later client data
    /// calls can refer to that name by the id.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_MapClientDataNameToID(void* p0, sbyte* p1, uint p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SetObserverFocalLength(void* p0, sbyte* p1, float p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_FlightPlanLoad(void* p0, sbyte* p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_CaptureImage(void* p0, sbyte* p1, sbyte* p2, uint p3, sbyte* p4, int p5);
    /// <summary>
    /// Shows text in the simulator. p1 selects the text type, p2 is a duration in seconds and p3 an
    /// event identifier. p5 points at p4 bytes of text data that must stay readable during the
    /// call.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_Text(void* p0, SIMCONNECT_TEXT_TYPE p1, float p2, uint p3, uint p4, void* p5);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void FreeNative(void* p0);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_CameraSetRelative6DofByName(void* p0, sbyte* p1, float p2, float p3, float p4, float p5, float p6, float p7);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_MenuAddItem(void* p0, sbyte* p1, uint p2, uint p3);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_ChangeVehicle(void* p0, sbyte* p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_WeatherRemoveThermal(void* p0, uint p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_AddPostProcessMainCamera(void* p0, sbyte* p1);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SimConnect_SetCameraColorizationMode(void* p0, sbyte* p1, int p2);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void* _getFiberPtrId();
    /// <summary>
    /// _cexit from the C runtime runs registered atexit and onexit handlers and flushes streams
    /// without ending the process. NativeExitCallback calls it only while df is set.
    /// </summary>
    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern void _cexit();
    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern void Sleep(uint p0);
    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern void abort();
    /// <summary>
    /// __security_init_cookie from the C runtime initialises the value used by stack buffer-overrun
    /// checks. It has to run before functions that rely on that value are entered.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern void __security_init_cookie();
    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int __FrameUnwindFilter(_EXCEPTION_POINTERS* p0);

    internal static unsafe System.Guid ToGuid(_GUID* guid) {
        return go(guid);
    }

    /// <summary>
    /// Converts text to a null-terminated ANSI string in memory from Marshal.StringToHGlobalAnsi
    /// and stores the raw address in the first pointer-sized slot of target. It returns target so
    /// calls can be chained. The caller owns that memory until FreeToHGlobal. A null text stores a
    /// zero pointer, and characters outside the system ANSI code page are replaced during
    /// conversion.
    /// </summary>
    internal static unsafe MibeLix.Prepar3D.SimConnect.ToHGlobal* CreateToHGlobal(MibeLix.Prepar3D.SimConnect.ToHGlobal* target, string text) {
        System.IntPtr buffer = System.Runtime.InteropServices.Marshal.StringToHGlobalAnsi(text);
        *(void**)target = buffer.ToPointer();
        return target;
    }

    /// <summary>
    /// Releases the block stored by CreateToHGlobal, reading the slot as a 64-bit value. Call it
    /// once for each CreateToHGlobal: the slot keeps its old value afterwards, so a later
    /// GetToHGlobalPointer on the same target would hand out freed memory. FreeHGlobal ignores a
    /// zero value, as stored for a null string.
    /// </summary>
    internal static unsafe void FreeToHGlobal(MibeLix.Prepar3D.SimConnect.ToHGlobal* source) {
        System.Runtime.InteropServices.Marshal.FreeHGlobal(new System.IntPtr(*(long*)source));
    }

    /// <summary>
    /// Returns the stored address as an ANSI pointer without copying. This is the form the sbyte*
    /// parameters of the SimConnect_ declarations take, and it is valid only between
    /// CreateToHGlobal and FreeToHGlobal on the same target.
    /// </summary>
    internal static unsafe sbyte* GetToHGlobalPointer(MibeLix.Prepar3D.SimConnect.ToHGlobal* source) {
        return *(sbyte**)source;
    }

    /// <summary>
    /// UTF-16 counterpart of CreateToHGlobal. Marshal.StringToHGlobalUni copies text as two-byte
    /// characters plus a two-byte terminator, so a 5-character string takes 12 bytes, and no
    /// characters are replaced. The memory belongs to the caller until FreeToHGlobalUni.
    /// </summary>
    internal static unsafe MibeLix.Prepar3D.SimConnect.ToHGlobalUni* CreateToHGlobalUni(MibeLix.Prepar3D.SimConnect.ToHGlobalUni* target, string text) {
        System.IntPtr buffer = System.Runtime.InteropServices.Marshal.StringToHGlobalUni(text);
        *(void**)target = buffer.ToPointer();
        return target;
    }

    /// <summary>
    /// Releases the UTF-16 block stored by CreateToHGlobalUni. The same once-per-create rule as
    /// FreeToHGlobal applies, because the slot is left unchanged.
    /// </summary>
    internal static unsafe void FreeToHGlobalUni(MibeLix.Prepar3D.SimConnect.ToHGlobalUni* source) {
        System.Runtime.InteropServices.Marshal.FreeHGlobal(new System.IntPtr(*(long*)source));
    }

    /// <summary>
    /// Returns the stored UTF-16 address as char*, the form the W-suffixed SimConnect_ declarations
    /// take. It is valid only until FreeToHGlobalUni runs on the same source.
    /// </summary>
    internal static unsafe char* GetToHGlobalUniPointer(MibeLix.Prepar3D.SimConnect.ToHGlobalUni* source) {
        return *(char**)source;
    }

    /// <summary>
    /// Reinterprets the memory at source as a SIMCONNECT_DATA_VIDEO_STREAM_INFO without copying.
    /// Reads and writes through the result touch the same bytes that SetVideoStreamInfo filled, and
    /// dereferencing it gives the by-value struct that SimConnect_BeginVideoStream and
    /// SimConnect_EndVideoStream take.
    /// </summary>
    internal static unsafe SIMCONNECT_DATA_VIDEO_STREAM_INFO* GetVideoStreamInfo(MibeLix.Prepar3D.SimConnect.o* source) {
        return (SIMCONNECT_DATA_VIDEO_STREAM_INFO*)source;
    }

    /// <summary>
    /// Marshals obj into the memory at target with Marshal.StructureToPtr and returns target for
    /// chaining. Passing false for fDeleteOld means anything already stored there is overwritten
    /// without being freed first. Nothing checks that obj is a video stream info structure, so the
    /// caller must pass that type, and its marshaled size must fit at target. A null obj throws.
    /// </summary>
    internal static unsafe MibeLix.Prepar3D.SimConnect.o* SetVideoStreamInfo(MibeLix.Prepar3D.SimConnect.o* target, object obj) {
        System.Runtime.InteropServices.Marshal.StructureToPtr(obj, new System.IntPtr(target), false);
        return target;
    }

    /// <summary>
    /// Reinterprets the memory at source as SIMCONNECT_DATA_OBJECT_DAMAGED_BY_WEAPON in place.
    /// Dereferencing the result yields the by-value argument of SimConnect_ReportWeaponDamage.
    /// </summary>
    internal static unsafe SIMCONNECT_DATA_OBJECT_DAMAGED_BY_WEAPON* GetDamagedByWeapon(MibeLix.Prepar3D.SimConnect.p* source) {
        return (SIMCONNECT_DATA_OBJECT_DAMAGED_BY_WEAPON*)source;
    }

    /// <summary>
    /// Fills target from obj with the same StructureToPtr rules as SetVideoStreamInfo: no freeing
    /// of old contents, no type check on obj, and the marshaled size must fit at target.
    /// </summary>
    internal static unsafe MibeLix.Prepar3D.SimConnect.p* SetDamagedByWeapon(MibeLix.Prepar3D.SimConnect.p* target, object obj) {
        System.Runtime.InteropServices.Marshal.StructureToPtr(obj, new System.IntPtr(target), false);
        return target;
    }

    /// <summary>
    /// Views the memory at source as a SIMCONNECT_DATA_PBH without copying. Its dereferenced value
    /// is what SimConnect_SetObserverRotation and the attach declarations receive by value.
    /// </summary>
    internal static unsafe SIMCONNECT_DATA_PBH* GetPbh(MibeLix.Prepar3D.SimConnect.q* source) {
        return (SIMCONNECT_DATA_PBH*)source;
    }

    /// <summary>
    /// Copies obj into target as its marshaled layout and returns target. A later GetPbh on the
    /// same memory sees these bytes directly.
    /// </summary>
    internal static unsafe MibeLix.Prepar3D.SimConnect.q* SetPbh(MibeLix.Prepar3D.SimConnect.q* target, object obj) {
        System.Runtime.InteropServices.Marshal.StructureToPtr(obj, new System.IntPtr(target), false);
        return target;
    }

    /// <summary>
    /// Views the memory at source as SIMCONNECT_DATA_LATLONALT in place. Observer position, look-at
    /// and track-location declarations take this struct by value, so the dereferenced copy is what
    /// they get.
    /// </summary>
    internal static unsafe SIMCONNECT_DATA_LATLONALT* GetLatLonAlt(MibeLix.Prepar3D.SimConnect.r* source) {
        return (SIMCONNECT_DATA_LATLONALT*)source;
    }

    /// <summary>
    /// Marshals obj into target for later use through GetLatLonAlt. obj must be the
    /// latitude-longitude-altitude structure, since nothing here checks its type.
    /// </summary>
    internal static unsafe MibeLix.Prepar3D.SimConnect.r* SetLatLonAlt(MibeLix.Prepar3D.SimConnect.r* target, object obj) {
        System.Runtime.InteropServices.Marshal.StructureToPtr(obj, new System.IntPtr(target), false);
        return target;
    }

    /// <summary>
    /// Views the memory at source as SIMCONNECT_DATA_XYZ without copying. SimConnect_MoveObserver,
    /// SimConnect_CreateEffect and the attach declarations take this struct by value.
    /// </summary>
    internal static unsafe SIMCONNECT_DATA_XYZ* GetXyz(MibeLix.Prepar3D.SimConnect.u* source) {
        return (SIMCONNECT_DATA_XYZ*)source;
    }

    /// <summary>
    /// Fills target with the marshaled bytes of obj and returns target, following the same rules as
    /// the other Set helpers.
    /// </summary>
    internal static unsafe MibeLix.Prepar3D.SimConnect.u* SetXyz(MibeLix.Prepar3D.SimConnect.u* target, object obj) {
        System.Runtime.InteropServices.Marshal.StructureToPtr(obj, new System.IntPtr(target), false);
        return target;
    }

    /// <summary>
    /// Views the memory at source as SIMCONNECT_DATA_OBSERVER in place. SimConnect_CreateObserver
    /// receives the dereferenced copy by value.
    /// </summary>
    internal static unsafe SIMCONNECT_DATA_OBSERVER* GetObserver(MibeLix.Prepar3D.SimConnect.v* source) {
        return (SIMCONNECT_DATA_OBSERVER*)source;
    }

    /// <summary>
    /// Marshals obj into target. A struct that contains pointers is not freed before being
    /// overwritten, because fDeleteOld is false.
    /// </summary>
    internal static unsafe MibeLix.Prepar3D.SimConnect.v* SetObserver(MibeLix.Prepar3D.SimConnect.v* target, object obj) {
        System.Runtime.InteropServices.Marshal.StructureToPtr(obj, new System.IntPtr(target), false);
        return target;
    }

    /// <summary>
    /// Views the memory at source as SIMCONNECT_DATA_INITPOSITION without copying. The AI creation
    /// declarations take this struct by value.
    /// </summary>
    internal static unsafe SIMCONNECT_DATA_INITPOSITION* GetInitPosition(MibeLix.Prepar3D.SimConnect.w* source) {
        return (SIMCONNECT_DATA_INITPOSITION*)source;
    }

    /// <summary>
    /// Copies obj into target as its marshaled layout, then returns target so creation, filling and
    /// reading can be chained.
    /// </summary>
    internal static unsafe MibeLix.Prepar3D.SimConnect.w* SetInitPosition(MibeLix.Prepar3D.SimConnect.w* target, object obj) {
        System.Runtime.InteropServices.Marshal.StructureToPtr(obj, new System.IntPtr(target), false);
        return target;
    }

    /// <summary>
    /// Reads the 64-bit GCHandle value at root and returns its Target cast to SimConnect. It is
    /// only valid between AllocSimConnectHandle and FreeSimConnectHandle. After the free, the slot
    /// is 0 and GCHandle.FromIntPtr throws.
    /// </summary>
    [System.Security.SecuritySafeCritical]
    internal static unsafe MibeLix.Prepar3D.SimConnect.SimConnect GetSimConnect(aa* root) {
        System.Runtime.InteropServices.GCHandle handle = System.Runtime.InteropServices.GCHandle.FromIntPtr(new System.IntPtr(*(long*)root));
        return (MibeLix.Prepar3D.SimConnect.SimConnect)handle.Target;
    }

    /// <summary>
    /// Frees the handle, so it no longer keeps the SimConnect object alive, then zeroes the slot.
    /// Because of the zero, a repeated free or a later GetSimConnect fails in FromIntPtr instead of
    /// reaching a released handle.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe void FreeSimConnectHandle(aa* root) {
        System.Runtime.InteropServices.GCHandle handle = System.Runtime.InteropServices.GCHandle.FromIntPtr(new System.IntPtr(*(long*)root));
        handle.Free();
        *(long*)root = 0L;
    }

    /// <summary>
    /// Wraps value in a normal GCHandle, which keeps it reachable but lets the collector move it,
    /// and stores the handle's integer form in root so native memory can refer to a managed object.
    /// Each call makes a new handle, so call FreeSimConnectHandle before reusing root, or the
    /// earlier handle is never freed.
    /// </summary>
    internal static unsafe aa* AllocSimConnectHandle(aa* root, MibeLix.Prepar3D.SimConnect.SimConnect value) {
        System.IntPtr handle = System.Runtime.InteropServices.GCHandle.ToIntPtr(System.Runtime.InteropServices.GCHandle.Alloc(value));
        *(void**)root = handle.ToPointer();
        return root;
    }

    /// <summary>
    /// Same lookup as GetSimConnect but for a SignalProcDelegate. It throws if the slot has already
    /// been freed, or if the handle targets another type.
    /// </summary>
    [System.Security.SecuritySafeCritical]
    internal static unsafe MibeLix.Prepar3D.SimConnect.SignalProcDelegate GetSignalProc(ab* root) {
        System.Runtime.InteropServices.GCHandle handle = System.Runtime.InteropServices.GCHandle.FromIntPtr(new System.IntPtr(*(long*)root));
        return (MibeLix.Prepar3D.SimConnect.SignalProcDelegate)handle.Target;
    }

    /// <summary>
    /// Releases the delegate's handle and zeroes the slot. After this the delegate is no longer
    /// kept alive by root, and GetSignalProc on that root throws.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe void FreeSignalProcHandle(ab* root) {
        System.Runtime.InteropServices.GCHandle handle = System.Runtime.InteropServices.GCHandle.FromIntPtr(new System.IntPtr(*(long*)root));
        handle.Free();
        *(long*)root = 0L;
    }

    /// <summary>
    /// Keeps a SignalProcDelegate reachable for as long as the handle exists, and stores the handle
    /// in root with the same one-handle-per-root rule as AllocSimConnectHandle.
    /// </summary>
    internal static unsafe ab* AllocSignalProcHandle(ab* root, MibeLix.Prepar3D.SimConnect.SignalProcDelegate value) {
        System.IntPtr handle = System.Runtime.InteropServices.GCHandle.ToIntPtr(System.Runtime.InteropServices.GCHandle.Alloc(value));
        *(void**)root = handle.ToPointer();
        return root;
    }

    /// <summary>
    /// Throws a load exception that carries both failures: innerException is the first one, and
    /// nestedException the one raised while cleaning up after it. CleanupAfterFailure passes null
    /// for nestedException when the second throw was not an Exception.
    /// </summary>
    internal static void ThrowNestedModuleLoadException(System.Exception innerException, System.Exception nestedException) {
        throw new b.ModuleLoadExceptionHandlerException("A nested exception occurred after the primary exception that caused the C++ module to fail to load.\n", innerException, nestedException);
    }

    /// <summary>
    /// Throws unconditionally; callers never get control back from it.
    /// </summary>
    internal static void ThrowModuleLoadException(string errorMessage) {
        throw new b.ModuleLoadException(errorMessage);
    }

    /// <summary>
    /// Throws unconditionally with innerException attached. InitializeLanguageSupport passes the
    /// error message last stored for the failing stage.
    /// </summary>
    internal static void ThrowModuleLoadException(string errorMessage, System.Exception innerException) {
        throw new b.ModuleLoadException(errorMessage, innerException);
    }

    /// <summary>
    /// Hands handler to b.ModuleUninitializer._ModuleUninitializer.AddHandler.
    /// RegisterUnloadHandler uses it to hook DomainUnload.
    /// </summary>
    internal static void AddUninitializeHandler(System.EventHandler handler) {
        b.ModuleUninitializer._ModuleUninitializer.AddHandler(handler);
    }

    /// <summary>
    /// Returns false only while __scrt_native_dllmain_reason is 0 or 1, and true for every other
    /// value.
    /// </summary>
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static bool __scrt_is_safe_for_managed_code() {
        switch (__scrt_native_dllmain_reason) {
        case 0:
        case 1:
            return false;
        }
        return true;
    }

    /// <summary>
    /// Boxes a constant into GC.KeepAlive and returns 0. The cookie argument is ignored; the
    /// signature matches NativeExitCallback, which also takes a cookie and returns an int.
    /// </summary>
    [System.Security.SecuritySafeCritical]
    internal static unsafe int KeepAliveCallback(void* cookie) {
        System.GC.KeepAlive(int.MaxValue);
        return 0;
    }

    /// <summary>
    /// True when hz() holds and dc is still false, or when ia() holds, di is false and the native
    /// startup state is uninitialized. NativeExitCallback clears dc and di, and resets the state
    /// when df was set, so after it has run this can report true again.
    /// </summary>
    [System.Security.SecuritySafeCritical]
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static bool NeedsInitialization() {
        return (hz() && !dc) || (ia() && !di && __scrt_current_native_startup_state == __scrt_native_startup_state.uninitialized);
    }

    /// <summary>
    /// Returns da unchanged.
    /// </summary>
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static bool GetStartupFlag() {
        return da;
    }

    /// <summary>
    /// Clears initialized, so a later DomainUnload does nothing until initialized is set again.
    /// </summary>
    internal static void ResetInitialized() {
        initialized = 0;
    }

    /// <summary>
    /// Re-arms the one-time teardown in DomainUnload by putting the exchange flag back to 0.
    /// </summary>
    internal static void ResetUninitialized() {
        uninitialized = 0;
    }

    internal static void ResetDefaultDomainFlag() {
        isDefaultDomain = false;
    }

    /// <summary>
    /// Each ResetInitProgress method writes only its own marker, so the four can be reset
    /// independently and in any order.
    /// </summary>
    internal static void ResetInitProgress3() {
        initProgress3 = b.Progress.NotStarted;
    }

    internal static void ResetInitProgress1() {
        initProgress1 = b.Progress.NotStarted;
    }

    internal static void ResetInitProgress4() {
        initProgress4 = b.Progress.NotStarted;
    }

    internal static void ResetInitProgress2() {
        initProgress2 = b.Progress.NotStarted;
    }

    /// <summary>
    /// Stores the default-domain failure text before calling id, so if id throws, GetErrorMessage
    /// returns text that names this stage. The cast treats the start of support as the error
    /// message slot, so CreateLanguageSupport must have run on it first.
    /// </summary>
    [System.Security.SecuritySafeCritical]
    internal static unsafe void InitializeDefaultDomain(b.LanguageSupport* support) {
        SetErrorMessage((ak*)support, "The C++ module failed to load while attempting to initialize the default appdomain.\n");
        id();
    }

    /// <summary>
    /// Stores this stage's failure text, then registers DomainUnload through
    /// AddUninitializeHandler. A failure while registering is therefore reported with the
    /// unload-registration message.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe void RegisterUnloadHandler(b.LanguageSupport* support) {
        SetErrorMessage((ak*)support, "The C++ module failed to load during registration for the unload events.\n");
        AddUninitializeHandler(new System.EventHandler(DomainUnload));
    }

    /// <summary>
    /// Runs _app_exit_callback. DomainUnload and CleanupAfterFailure both call this after
    /// decrementing dd and before they act on whether they were the last.
    /// </summary>
    [System.Security.SecurityCritical]
    internal static void CallAppExitCallback() {
        _app_exit_callback();
    }

    /// <summary>
    /// Runs _exit_callback, then clears dc. _cexit runs only while df is set, and the startup state
    /// is reset after _cexit returns, so exit handlers still see the old state. df is cleared there
    /// too, which keeps a second call from running _cexit again. di is cleared on every call, and
    /// the method returns 0.
    /// </summary>
    [System.Security.SecurityCritical]
    internal static unsafe int NativeExitCallback(void* cookie) {
        _exit_callback();
        dc = false;
        if (df) {
            _cexit();
            __scrt_current_native_startup_state = __scrt_native_startup_state.uninitialized;
            df = false;
        }
        di = false;
        return 0;
    }

    /// <summary>
    /// Runs at most once while initialized is nonzero: the exchange lets only the first caller
    /// through. Example: with dd at 1, the call lowers it to 0 and runs both CallAppExitCallback
    /// and ix; with dd at 2, it leaves 1 and runs only the callback.
    /// </summary>
    [System.Runtime.ConstrainedExecution.PrePrepareMethod]
    [System.Runtime.ConstrainedExecution.ReliabilityContract(System.Runtime.ConstrainedExecution.Consistency.WillNotCorruptState, System.Runtime.ConstrainedExecution.Cer.Success)]
    [System.Security.SecurityCritical]
    internal static void DomainUnload(object sender, System.EventArgs e) {
        if (initialized != 0 && System.Threading.Interlocked.Exchange(ref uninitialized, 1) == 0) {
            bool lastDomain = System.Threading.Interlocked.Decrement(ref dd) == 0;
            CallAppExitCallback();
            if (lastDomain) {
                ix();
            }
        }
    }

    /// <summary>
    /// Undoes the increment of dd made in InitializeLanguageSupport and runs the same exit steps as
    /// DomainUnload, including ix when dd reaches 0. If cleanup succeeds it returns normally and
    /// the caller throws the load exception. If cleanup throws, the original and the new failure
    /// are combined into one nested load exception.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    [System.Runtime.ConstrainedExecution.ReliabilityContract(System.Runtime.ConstrainedExecution.Consistency.WillNotCorruptState, System.Runtime.ConstrainedExecution.Cer.Success)]
    [System.Security.SecurityCritical]
    internal static unsafe void CleanupAfterFailure(b.LanguageSupport* support, System.Exception innerException) {
        try {
            bool lastDomain = System.Threading.Interlocked.Decrement(ref dd) == 0;
            CallAppExitCallback();
            if (lastDomain) {
                ix();
            }
        } catch (System.Exception nestedException) {
            ThrowNestedModuleLoadException(innerException, nestedException);
        } catch {
            ThrowNestedModuleLoadException(innerException, null);
        }
    }

    /// <summary>
    /// Allocates an empty message handle in the first slot of support and returns support. This
    /// must run before any SetErrorMessage or GetErrorMessage on it, and DestroyLanguageSupport
    /// must later release the handle.
    /// </summary>
    [System.Security.SecurityCritical]
    internal static unsafe b.LanguageSupport* CreateLanguageSupport(b.LanguageSupport* support) {
        AllocErrorMessage((ak*)support);
        return support;
    }

    /// <summary>
    /// Frees the message handle and zeroes the slot. After this, support must not be used with
    /// SetErrorMessage or GetErrorMessage.
    /// </summary>
    [System.Security.SecurityCritical]
    internal static unsafe void DestroyLanguageSupport(b.LanguageSupport* support) {
        FreeErrorMessage((ak*)support);
    }

    /// <summary>
    /// Sets a generic failure text, counts this load in dd, then runs iu. On any failure it undoes
    /// the count only if it was taken, and rethrows as a load exception carrying the last stored
    /// message. A successful run leaves dd raised by one, to be lowered later by DomainUnload.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    [System.Runtime.ConstrainedExecution.ReliabilityContract(System.Runtime.ConstrainedExecution.Consistency.WillNotCorruptState, System.Runtime.ConstrainedExecution.Cer.Success)]
    [System.Security.SecurityCritical]
    internal static unsafe void InitializeLanguageSupport(b.LanguageSupport* support) {
        bool counted = false;
        // Prepares the catch handlers of the following try ahead of time, so they can still run
        // when resources are short.
        System.Runtime.CompilerServices.RuntimeHelpers.PrepareConstrainedRegions();
        try {
            SetErrorMessage((ak*)support, "The C++ module failed to load.\n");
            System.Runtime.CompilerServices.RuntimeHelpers.PrepareConstrainedRegions();
            // The empty try with the work in finally means the increment and the counted flag
            // change together, because a thread abort is not delivered in the middle of a finally
            // block.
            try {
            } finally {
                System.Threading.Interlocked.Increment(ref dd);
                counted = true;
            }
            // Any exception from iu, or from the steps above it, reaches the handlers below with
            // counted showing whether dd was raised.
            iu(support);
        } catch (System.Exception ex) {
            // Only undo the count if it was taken; decrementing dd for a failure that came before
            // the increment would leave it too low.
            if (counted) {
                CleanupAfterFailure(support, ex);
            }
            // The message is whatever SetErrorMessage stored last. For example, if
            // InitializeDefaultDomain had set its text before failing, the default-domain message
            // is reported, not the generic one set at the start.
            ThrowModuleLoadException(GetErrorMessage((ak*)support), ex);
        } catch {
            if (counted) {
                CleanupAfterFailure(support, null);
            }
            ThrowModuleLoadException(GetErrorMessage((ak*)support), null);
        }
    }

    /// <summary>
    /// Returns the string currently targeted by the message handle. This is null if nothing has
    /// been set since AllocErrorMessage. It throws if the slot was already freed and zeroed.
    /// </summary>
    [System.Security.SecuritySafeCritical]
    internal static unsafe string GetErrorMessage(ak* message) {
        System.Runtime.InteropServices.GCHandle handle = System.Runtime.InteropServices.GCHandle.FromIntPtr(new System.IntPtr(*(long*)message));
        return (string)handle.Target;
    }

    /// <summary>
    /// Replaces the handle's target in place. The handle value does not change, so the slot holding
    /// it needs no rewrite and every reader sees the new text.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe ak* SetErrorMessage(ak* message, string text) {
        System.Runtime.InteropServices.GCHandle handle = System.Runtime.InteropServices.GCHandle.FromIntPtr(new System.IntPtr(*(long*)message));
        handle.Target = text;
        return message;
    }

    /// <summary>
    /// Frees the message handle, then zeroes the slot, so any later access through it fails in
    /// FromIntPtr instead of using a released handle.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe void FreeErrorMessage(ak* message) {
        System.Runtime.InteropServices.GCHandle handle = System.Runtime.InteropServices.GCHandle.FromIntPtr(new System.IntPtr(*(long*)message));
        handle.Free();
        *(long*)message = 0L;
    }

    /// <summary>
    /// Allocates a normal GCHandle with no target and stores its integer form in message.
    /// SetErrorMessage fills in the text later, and FreeErrorMessage must release it.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecuritySafeCritical]
    internal static unsafe ak* AllocErrorMessage(ak* message) {
        System.IntPtr handle = System.Runtime.InteropServices.GCHandle.ToIntPtr(System.Runtime.InteropServices.GCHandle.Alloc(null));
        *(void**)message = handle.ToPointer();
        return message;
    }

    /// <summary>
    /// Returns a boxed GCHandle rebuilt from lockHandle, or null when none is stored. Callers must
    /// unbox it and check for null.
    /// </summary>
    [System.Security.SecurityCritical]
    [System.Diagnostics.DebuggerStepThrough]
    internal static unsafe System.ValueType GetLockHandle() {
        if (lockHandle != null) {
            return System.Runtime.InteropServices.GCHandle.FromIntPtr(new System.IntPtr(lockHandle));
        }
        return null;
    }

    /// <summary>
    /// Clears lockHandle first, then passes value to jj.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe void SetLockObject(object value) {
        lockHandle = null;
        jj(value);
    }

    /// <summary>
    /// Reports whether jk returns an object. Every lock operation below consults this instead of
    /// lockHandle.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static bool LockExists() {
        return jk() != null;
    }

    /// <summary>
    /// Creates a lock object on first use and restarts the count, then adds one. Example: from no
    /// lock, one call leaves 1 and a second leaves 2. Each call should be matched by one
    /// RemoveLockReference.
    /// </summary>
    [System.Security.SecurityCritical]
    [System.Diagnostics.DebuggerStepThrough]
    internal static void AddLockReference() {
        if (!LockExists()) {
            SetLockObject(new object());
            lockRefCount = 0;
        }
        lockRefCount = lockRefCount + 1;
    }

    /// <summary>
    /// Drops one reference and calls jl once the count reaches 0. Example: with 2 references, the
    /// first call leaves 1 and the second reaches 0 and calls jl. Calls must be balanced with
    /// AddLockReference.
    /// </summary>
    [System.Security.SecurityCritical]
    [System.Diagnostics.DebuggerStepThrough]
    internal static void RemoveLockReference() {
        lockRefCount = lockRefCount - 1;
        if (lockRefCount == 0) {
            jl();
        }
    }

    /// <summary>
    /// Blocks until the current thread owns the monitor of the object returned by jk. Monitor.Enter
    /// throws on null, so use TryEnterLock when the lock may not exist yet.
    /// </summary>
    [System.Security.SecurityCritical]
    [System.Diagnostics.DebuggerStepThrough]
    internal static void EnterLock() {
        System.Threading.Monitor.Enter(jk());
    }

    /// <summary>
    /// Releases the monitor on jk's object. Monitor.Exit throws if the calling thread does not hold
    /// it, so this must follow a matching EnterLock on the same thread.
    /// </summary>
    [System.Security.SecurityCritical]
    [System.Diagnostics.DebuggerStepThrough]
    internal static void ExitLock() {
        System.Threading.Monitor.Exit(jk());
    }

    /// <summary>
    /// Enters only when a lock object exists. The result tells the caller whether a matching
    /// TryExitLock or ExitLock is owed.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static bool TryEnterLock() {
        bool entered = false;
        if (LockExists()) {
            EnterLock();
            entered = true;
        }
        return entered;
    }

    /// <summary>
    /// Exits only when a lock object exists and reports whether it did. Pair it with a TryEnterLock
    /// that returned true.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static bool TryExitLock() {
        bool exited = false;
        if (LockExists()) {
            ExitLock();
            exited = true;
        }
        return exited;
    }

    /// <summary>
    /// Adds a reference in every case, creating the lock on first use, and then reports whether a
    /// lock object is present. Each call should later be balanced by one ReleaseLock.
    /// </summary>
    [System.Security.SecurityCritical]
    [System.Diagnostics.DebuggerStepThrough]
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static bool EnsureLock() {
        AddLockReference();
        return LockExists();
    }

    /// <summary>
    /// Gives back one reference taken by EnsureLock. The last release calls jl through
    /// RemoveLockReference.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static void ReleaseLock() {
        RemoveLockReference();
    }

    /// <summary>
    /// When EnsureLock succeeds, allocates a 256-byte block, stores it encoded in both fg and fk so
    /// they start equal, sets fh to 32, and returns 1. When EnsureLock reports no lock, nothing is
    /// allocated and the result is 0.
    /// </summary>
    [System.Security.SecurityCritical]
    [System.Diagnostics.DebuggerStepThrough]
    internal static unsafe int _initatexit_m() {
        int result = 0;
        if (EnsureLock()) {
            // Marshal.AllocHGlobal throws OutOfMemoryException instead of returning zero, so the
            // code that follows never encodes a null block.
            System.IntPtr block = System.Runtime.InteropServices.Marshal.AllocHGlobal(256);
            // The block is kept only in encoded form, so DecodePointer is needed before it can be
            // dereferenced or freed.
            fg = (delegate*<void>*)EncodePointer(block.ToPointer());
            fk = fg;
            fh = 32ul;
            result = 1;
        }
        return result;
    }

    /// <summary>
    /// Same setup as _initatexit_m for the per-domain list: begin and end share one encoded
    /// 256-byte block, and the size is 32 slots. Unlike _initatexit_m, it returns 1 even when
    /// EnsureLock reports no lock, and in that case the three fields keep their old values.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe int _initatexit_app_domain() {
        if (EnsureLock()) {
            System.IntPtr block = System.Runtime.InteropServices.Marshal.AllocHGlobal(256);
            __onexitbegin_app_domain = (delegate*<void>*)EncodePointer(block.ToPointer());
            __onexitend_app_domain = __onexitbegin_app_domain;
            __exit_list_size_app_domain = 32ul;
        }
        return 1;
    }

    /// <summary>
    /// Handle of the module that contains b.ThisModule. ResolveMethodPointer resolves its tokens in
    /// that module, so a token from another module would not match.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    internal static System.ModuleHandle GetThisModuleHandle() {
        return typeof(b.ThisModule).Module.ModuleHandle;
    }

    /// <summary>
    /// Treats the incoming function pointer value as a metadata method token, resolves it to a
    /// method in this module, and returns the address of that method's code as a callable function
    /// pointer.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe delegate*<void*> ResolveMethodPointer(delegate*<void*> methodToken) {
        System.ModuleHandle module = GetThisModuleHandle();
        // The (int)(nint) conversion keeps only the low 32 bits, which is the width of a metadata
        // token. A value that is not a method token in this module makes the resolve call throw.
        System.RuntimeMethodHandle method = module.ResolveMethodHandle((int)(nint)methodToken);
        // GetFunctionPointer returns the address of the method's code, preparing it if needed, so
        // the returned pointer can be called without another lookup.
        System.IntPtr pointer = method.GetFunctionPointer();
        return (delegate*<void*>)pointer.ToPointer();
    }
}
