/*
 * Exposes a COM camera control to managed code as a class that can be created with new, and whose
 * listed methods are all extern stubs with no managed body. Each call is routed by the runtime
 * into the COM object, and the DispId on each method ties it to the member number the control
 * exposes. Constructing the class asks COM to create the object registered under the class GUID,
 * and construction throws a COMException when nothing is registered there. ClassInterfaceType.None
 * means no class interface is produced, so the control is reached through _DSC_MVCam1 and
 * SC_MVCam1. ComSourceInterfaces names _DSC_MVCam1Events as the source of events the control
 * raises back. No state is kept on the managed side: settings such as brightness, selection and
 * image size live in the control, and these declarations impose no call order of their own.
 */
namespace SC_MVCAM1Lib
{
    #pragma warning disable 1591

    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("C237BBC6-2FB2-445E-A9DB-B40D2BCAD38A")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate | System.Runtime.InteropServices.TypeLibTypeFlags.FControl)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("SC_MVCAM1Lib._DSC_MVCam1Events\0\0")]
    public partial class SC_MVCam1Class : SC_MVCAM1Lib._DSC_MVCam1, SC_MVCam1, _DSC_MVCam1Events_Event
    {
        
        /// <summary>
        /// Each DispId, parameter type and MarshalAs setting has to agree with the control's type
        /// library. A changed one no longer matches the member the control exposes. The file name
        /// travels as a BSTR by reference, so whatever the control writes back replaces the
        /// caller's string variable.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(26)]
        public virtual extern int GetLastFrameExt([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string FileName, int AddParam);
        
        /// <summary>
        /// The file name is passed by reference as a BSTR, so the caller's variable may be
        /// replaced.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(27)]
        public virtual extern void pubFireNotifyImageReady([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string FileName);
        
        /// <summary>
        /// Takes no input and hands back the control's int as the method's result. PreserveSig
        /// keeps the signature exactly as declared, so the int that comes back is the value the
        /// control returns for this member. Nothing on the managed side interprets, clamps or
        /// caches it.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(28)]
        public virtual extern int GetAutoBrightnessSteadyState();
        
        /// <summary>
        /// The methods are virtual because they implement the control's interfaces, so calling
        /// through this class or through the _DSC_MVCam1 interface reaches the same member. Nothing
        /// in this declaration says which returned value means the calibration succeeded, so a
        /// caller should not assume that zero does.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(29)]
        public virtual extern int CalibrateCam();
        
        /// <summary>
        /// Every call crosses into the control again, because nothing is cached on the managed
        /// side. A loop that polls this status repeats the COM call each time, and the value can
        /// change between two reads.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(30)]
        public virtual extern int GetCalibrateAssistStatus();
        
        /// <summary>
        /// The argument order is Left, Right, Top, Bottom, not the common Left, Top, Right, Bottom.
        /// Swapping Right and Top passes a different rectangle without any compile error.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(31)]
        public virtual extern int SetSelection(int Left, int Right, int Top, int Bottom);
        
        /// <summary>
        /// Index chooses which selection is read. The four edges come back through ref in the same
        /// Left, Right, Top, Bottom order that SetSelection takes.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(32)]
        public virtual extern int GetSelection(int Index, ref int Left, ref int Right, ref int Top, ref int Bottom);
        
        /// <summary>
        /// Both arguments go in by value as 32-bit ints, and nothing comes back. A caller therefore
        /// cannot learn from this call whether the control accepted the time and direction it was
        /// given. Any out-of-range number is passed on as given.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(33)]
        public virtual extern void SetAnimation(int AnimationTime, int AnimationDirection);
        
        /// <summary>
        /// The ref int marshals as a pointer to one 32-bit int held by the caller, not to a buffer.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(34)]
        public virtual extern void SetMemoryBitmap(ref int ptrMemBitmap);
        
        /// <summary>
        /// Returns void, so it reports nothing about whether the setting took hold.
        /// GetAutoDetection, declared next, is the way these declarations offer to read back the
        /// value the control actually keeps after this call.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(35)]
        public virtual extern void SetAutoDetection(int status);
        
        /// <summary>
        /// Counterpart of SetAutoDetection. The value is read from the control afresh on each call
        /// rather than from a copy kept here, so it shows whatever the control now holds, not only
        /// what was last sent to it.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(36)]
        public virtual extern int GetAutoDetection();
        
        /// <summary>
        /// Status, Angle and FourPoints are all outputs through ref. C# requires each variable to
        /// be assigned before the call. FourPoints is a single int here, not an array.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(37)]
        public virtual extern void GetAutoSelection(ref int status, ref double Angle, ref int FourPoints);
        
        /// <summary>
        /// Takes and returns nothing, so neither success nor failure is reported through the
        /// signature. A caller who needs to check the control's state after the reset has to use
        /// one of the getters, such as GetStatus or GetConnectionStatus.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(38)]
        public virtual extern void PerformReset();
        
        /// <summary>
        /// The parameter can be named value because C# treats value as a keyword only inside
        /// property and indexer setters. The setting is sent as a plain 32-bit int with no range
        /// check on the managed side. GetContrast reads it back.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(39)]
        public virtual extern void SetContrast(int value);
        
        /// <summary>
        /// Read-back for SetContrast. Nothing here stores the value that was set, so the result
        /// always comes from the control. Comparing it with the value that was sent is the only way
        /// these declarations allow to see whether the control kept it.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(40)]
        public virtual extern int GetContrast();
        
        /// <summary>
        /// Both licence strings are passed as BSTR by reference, so the control may overwrite the
        /// caller's variables.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(41)]
        public virtual extern void InitCameraExt([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string LicenceName, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string LicenceNumber);
        
        /// <summary>
        /// The profile number passes through unchanged as a 32-bit int. No check happens on the
        /// managed side, so a number the control does not expect reaches it as given, and with a
        /// void return no result code reports back.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(42)]
        public virtual extern void SetLightProfile(int iLightProfile);
        
        /// <summary>
        /// The detected corners come back as four x/y pairs in p1 to p4, together with status and
        /// Angle, all through ref parameters.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(43)]
        public virtual extern void GetAutoSelection2(ref int status, ref double Angle, ref int p1x, ref int p1y, ref int p2x, ref int p2y, ref int p3x, ref int p3y, ref int p4x, ref int p4y);
        
        /// <summary>
        /// The licence string is passed by reference, so the control may replace it.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(44)]
        public virtual extern int RegisterUserLicence([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string UserLicence);
        
        /// <summary>
        /// One of several serial number readers. This method and GetLastConnectedSerialNumber
        /// return a 32-bit int. GetSerialNumber and GetLastConnectedSerialNumberString return text,
        /// and GetSerialNumberString fills a VARIANT. An int form cannot carry leading zeros or
        /// letters, so a serial like 00123 reads back as 123.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(45)]
        public virtual extern int GetSerialNum();
        
        /// <summary>
        /// All three sizes go in by value, and the int result is returned unchanged. Unlike
        /// SetAutoDetectionSensibility, which returns void, this setter hands a value back, so a
        /// caller can check its result instead of reading the setting again.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(46)]
        public virtual extern int SetAutoDetectionPauseObj(int width, int height, int tolerance);
        
        /// <summary>
        /// This returns nothing itself; all six values come back only through the ref parameters.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(47)]
        public virtual extern void GetServiceStatus(ref int nInstances, ref int ConnectionStatus, ref int ButtonStatus, ref int StreamRunning, ref int FrameCounter, ref int BadFrameCounter);
        
        /// <summary>
        /// Index and value are both plain ints, so the compiler cannot catch swapped arguments. For
        /// example, calling it with 1 and 5 where 5 and 1 were meant compiles cleanly and changes a
        /// different feature. There is no return value to reveal the mistake.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(48)]
        public virtual extern void SetSpecialFeatures(int Index, int value);
        
        /// <summary>
        /// Sets the LED state and returns nothing. GetLEDStatus reads the state back, and both use
        /// the same int type. A value read there can be passed straight back here without
        /// conversion, for example to restore an earlier state.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(49)]
        public virtual extern void LEDSwitch(int state);
        
        /// <summary>
        /// Read-back for the laser state, which LaserSwitch and EnableAutoLaser both change without
        /// returning anything. This int is the only laser result these declarations expose, and it
        /// is fetched from the control on each call.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(50)]
        public virtual extern int GetLaserStatus();
        
        /// <summary>
        /// Counterpart of LEDSwitch. It returns an int rather than a bool, so a caller comparing
        /// the result with on and off has to decide which numbers count as each. It should not
        /// treat any nonzero value as a known state without checking.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(51)]
        public virtual extern int GetLEDStatus();
        
        /// <summary>
        /// The three identifiers come back only through the ref parameters.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(52)]
        public virtual extern void GetCameraDetails(ref int P_ID, ref int Firmware, ref int Serialnumber);
        
        /// <summary>
        /// The count of repeating frames goes in as a 32-bit int. The declaration does not reject
        /// zero or negative numbers; they are sent as given. Because the method returns void, any
        /// rejection by the control is not reported here.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(53)]
        public virtual extern void SetAutoDetectionSensibility(int RepeatingFrames);
        
        /// <summary>
        /// Returns the value that SetAutoDetectionSensibility writes, read from the control on each
        /// call. A caller can use it after setting the value to confirm what the control kept,
        /// since the setter itself reports nothing.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(54)]
        public virtual extern int GetAutoDetectionSensibility();
        
        /// <summary>
        /// UnmanagedType.Struct on an object marshals as a VARIANT, here passed in and out by
        /// reference. The serial number comes back as whatever type the control stores in it, so
        /// check the object's runtime type before casting.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(55)]
        public virtual extern int GetSerialNumberString([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object pvSerialNumberString);
        
        /// <summary>
        /// Int form of the last connected serial number, next to
        /// GetLastConnectedSerialNumberString, which returns text. Because an int holds only a
        /// 32-bit signed number, a caller needing the exact characters should use the string form.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(56)]
        public virtual extern int GetLastConnectedSerialNumber();
        
        /// <summary>
        /// Returns the firmware as an int result. GetCameraDetails instead delivers a Firmware
        /// value through a ref parameter, together with P_ID and Serialnumber. A caller who wants
        /// only the firmware can use this method and needs no variables prepared for ref arguments.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(57)]
        public virtual extern int GetLastConnectedFirmware();
        
        /// <summary>
        /// The returned BSTR is converted to a managed string and released by the marshaller, so
        /// the caller has nothing to free.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(58)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string GetLastConnectedSerialNumberString();
        
        /// <summary>
        /// iQueryType selects what is read. Results arrive in eight ints, two BSTR strings and two
        /// doubles, all by reference. The string arguments are also sent in, so their starting
        /// contents reach the control.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(59)]
        public virtual extern void GetInternalState(int iQueryType, ref int iRetVal1, ref int iRetVal2, ref int iRetVal3, ref int iRetVal4, ref int iRetVal5, ref int iRetVal6, ref int iRetVal7, ref int iRetVal8, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string strRetVal1, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string strRetVal2, ref double dRetVal1, ref double dRetVal2);
        
        /// <summary>
        /// iType and the eight ints are inputs. The two ref ints carry the results back.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(60)]
        public virtual extern void SetInternalState(int iType, int iVal1, int iVal2, int iVal3, int iVal4, int iVal5, int iVal6, int iVal7, int iVal8, ref int iRetVal1, ref int iRetVal2);
        
        /// <summary>
        /// Unlike GetLastFrameExt, the file name is passed by value. Any change the control makes
        /// to it is never seen by the caller.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(61)]
        public virtual extern int GetLastFrameExt2([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string strFilename, int AddParam);
        
        /// <summary>
        /// The status is returned through the ref parameter; the method has no return value.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(62)]
        public virtual extern void GetFastModeStatus(ref int iFastModeStatus);
        
        /// <summary>
        /// Width and height come back through ref, separately from the int the method returns.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(63)]
        public virtual extern int GetPreScanImage(int iType, ref int iWidth, ref int iHeight);
        
        /// <summary>
        /// The configuration path is passed by value; nothing is written back to the caller.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(64)]
        public virtual extern int SetBarcodeConfiguration([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string strConfigFilePath, int iOptions);
        
        /// <summary>
        /// The barcode result text comes back through the ref string, replacing whatever the caller
        /// passed in.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(65)]
        public virtual extern int GetBarcodeResult([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string strJsonBarcodeResult);
        
        /// <summary>
        /// DispIds 1 to 25 start here, although they come after 26 to 65 in this class. The control
        /// matches each member by DispId, not by where it is declared, so reordering these
        /// declarations changes nothing. Changing a DispId number would call a different member.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        public virtual extern void StartLive();
        
        /// <summary>
        /// Counterpart of StartLive. Both return void, so whether a stream is running cannot be
        /// learned from either call. The StreamRunning output of GetServiceStatus is the value
        /// these declarations offer for checking that state.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        public virtual extern void StopLive();
        
        /// <summary>
        /// Takes no arguments and returns an int, unlike InitCameraExt, which takes two licence
        /// strings by reference and returns void. A caller that needs a result code from
        /// initialisation therefore gets one only from this form.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        public virtual extern int InitCamera();
        
        /// <summary>
        /// The file name is a BSTR passed by reference, so the control can replace the caller's
        /// string.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        public virtual extern int GetLastFrame([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string FileName);
        
        /// <summary>
        /// Sends the brightness as a 32-bit int with no managed-side range check and returns void.
        /// GetBrightness reads back the value the control actually holds, which is the only
        /// confirmation these declarations provide.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        public virtual extern void SetBrightness(int brightness);
        
        /// <summary>
        /// Returns the brightness held by the control, fetched on every call. Nothing here
        /// remembers the last value passed to SetBrightness, so this always reflects the control's
        /// own state.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        public virtual extern int GetBrightness();
        
        /// <summary>
        /// A general status int. It is a separate member from GetConnectionStatus and from the
        /// ConnectionStatus output of GetServiceStatus. The three have distinct DispIds, so a
        /// caller should not assume that one equals another.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        public virtual extern int GetStatus();
        
        /// <summary>
        /// As with the other string return, the marshaller converts and releases the BSTR.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string GetSerialNumber();
        
        /// <summary>
        /// A plain call into the control that takes and returns nothing. It does not release the
        /// managed wrapper around the COM object. That wrapper lets go of the object when it is
        /// collected, or when Marshal.ReleaseComObject or Marshal.FinalReleaseComObject is called
        /// on it.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        public virtual extern void ExitControl();
        
        /// <summary>
        /// Takes an int rather than a bool, so a caller passes a number, and C# will not convert
        /// true or false implicitly. The result of the change can be read back through
        /// GetLaserStatus, since this call returns nothing.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        public virtual extern void EnableAutoLaser(int autoLED);
        
        /// <summary>
        /// Sets the laser state directly and returns void. GetLaserStatus is how a caller confirms
        /// what the control now holds, because neither this method nor EnableAutoLaser hands
        /// anything back.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        public virtual extern void LaserSwitch(int state);
        
        /// <summary>
        /// DispId 12 makes this a different member from SetSaveColorMode, which has DispId 24 and
        /// returns an int. Calling one does not call the other, and the two take their mode numbers
        /// separately.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        public virtual extern void SetColorMode(int colormode);
        
        /// <summary>
        /// Returns a 32-bit int read from the control on each call, with no managed-side cache. Its
        /// type differs from the short that SetShutterWidth accepts.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(13)]
        public virtual extern int GetShutterWidth();
        
        /// <summary>
        /// This takes a 16-bit short while GetShutterWidth returns an int, so callers must narrow
        /// explicitly. An unchecked cast of 40000 gives -25536, so values outside -32768 to 32767
        /// need checking before the cast.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(14)]
        public virtual extern void SetShutterWidth(short value);
        
        /// <summary>
        /// Returns void, so GetImageHeight is how a caller checks the height the control holds.
        /// Height and width are set by separate calls here, with no single method that sets both
        /// together.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        public virtual extern void SetImageHeight(int nNewValue);
        
        /// <summary>
        /// Same shape as SetImageHeight: one int in, nothing out, no range check on the managed
        /// side. GetImageWidth reads the width back.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        public virtual extern void SetImageWidth(int nNewValue);
        
        /// <summary>
        /// Returns the width held by the control, fetched on each call, as the counterpart of
        /// SetImageWidth.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        public virtual extern int GetImageWidth();
        
        /// <summary>
        /// Returns the height held by the control, fetched on each call, as the counterpart of
        /// SetImageHeight.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(18)]
        public virtual extern int GetImageHeight();
        
        /// <summary>
        /// Connection state as an int, separate from GetStatus. Because nothing is cached on the
        /// managed side, repeated calls poll the control, and successive results can differ if the
        /// connection changes between them.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(19)]
        public virtual extern int GetConnectionStatus();
        
        /// <summary>
        /// Paired with ProceedStream. Both take no arguments and return void, so neither reports
        /// whether the stream actually paused or resumed. A caller has to check through a getter
        /// such as GetServiceStatus.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(20)]
        public virtual extern void PauseStream();
        
        /// <summary>
        /// Counterpart of PauseStream, with the same empty signature and no result.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(21)]
        public virtual extern void ProceedStream();
        
        /// <summary>
        /// The zoom value goes in as a 32-bit int with no managed-side range check, and the method
        /// returns nothing, so a value the control does not accept goes unreported here.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(22)]
        public virtual extern void SetLensZoom(int value);
        
        /// <summary>
        /// Returns an int, unlike most of the plain setters here, such as SetBrightness or
        /// SetColorMode, which return void. A caller can inspect this result directly rather than
        /// reading the setting back.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(23)]
        public virtual extern int SetSaveDPI(int SaveDPI);
        
        /// <summary>
        /// Like SetSaveDPI, this returns an int result. It is a separate member from SetColorMode,
        /// which has its own DispId and returns void.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(24)]
        public virtual extern int SetSaveColorMode(int SaveColorMode);
        
        /// <summary>
        /// The parameter has the same name as the method. C# allows this, and inside the
        /// declaration the name refers to the parameter. Since the call is dispatched by DispId 25,
        /// renaming the parameter changes only the name that C# named arguments must use.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(25)]
        public virtual extern int SetSaveAddParam(int SetSaveAddParam);
    }

    #pragma warning restore 1591
}
