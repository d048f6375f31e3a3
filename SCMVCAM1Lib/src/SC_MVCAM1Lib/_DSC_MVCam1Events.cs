/*
 * Declares the camera's COM-facing types: the methods the program calls on the camera, the source
 * interface the camera calls back to report events, a delegate for each event, a sink that turns
 * those callbacks into delegate calls, and the class members that add and remove handlers. An
 * event travels from the camera into one _DSC_MVCam1Events_SinkHelper method, which calls that
 * sink's stored delegate if it is set. Each of the seventeen events has a matching source method,
 * delegate type, sink field, sink method and two add/remove pairs, all sharing one name and
 * argument list. A change to one event's arguments must therefore be made in every one of these
 * places.
 */
namespace SC_MVCAM1Lib
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The camera control's dispatch interface, with the members that the program calls. They keep
    /// the signatures of SC_MVCam1Class, which implements it.
    /// </summary>
    public interface _DSC_MVCam1
    {
        /// <summary>
        /// Both strings go by ref, so the camera may write to them. AxSC_MVCam1 passes its own
        /// local copies here.
        /// </summary>
        void InitCameraExt(ref string LicenceName, ref string LicenceNumber);
        /// <summary>
        /// Both ints go to the camera as given, and no range check happens on the .NET side.
        /// </summary>
        void SetSpecialFeatures(int Index, int value);
        void SetAutoDetection(int status);
        void LaserSwitch(int state);
        void LEDSwitch(int state);
        /// <summary>
        /// The only member whose return type is string.
        /// </summary>
        string GetSerialNumber();
        int SetSelection(int Left, int Right, int Top, int Bottom);
        /// <summary>
        /// The camera returns its results through eight ints, two strings and two doubles, all by
        /// ref, for a query given as iQueryType.
        /// </summary>
        void GetInternalState(int iQueryType, ref int iRetVal1, ref int iRetVal2, ref int iRetVal3, ref int iRetVal4, ref int iRetVal5, ref int iRetVal6, ref int iRetVal7, ref int iRetVal8, ref string strRetVal1, ref string strRetVal2, ref double dRetVal1, ref double dRetVal2);
        int GetConnectionStatus();
        /// <summary>
        /// Each of the three SetSave methods takes one int and returns an int, which AxSC_MVCam1
        /// passes back unchanged.
        /// </summary>
        int SetSaveDPI(int SaveDPI);
        int SetSaveColorMode(int SaveColorMode);
        int SetSaveAddParam(int SetSaveAddParam);
        int GetLastFrameExt(ref string FileName, int AddParam);
        void SetColorMode(int colormode);
    }

    /// <summary>
    /// The control's class interface: its methods and its events.
    /// </summary>
    public interface SC_MVCam1 : _DSC_MVCam1, _DSC_MVCam1Events_Event
    {
    }

    /// <summary>
    /// The source interface through which the control reports its events, one method per event.
    /// Its GUID is the one that _DSC_MVCam1Events_EventProvider asks the connection point for.
    /// </summary>
    [Guid("41A452D4-2D0C-4A1C-A3DA-326139F774FD")]
    public interface _DSC_MVCam1Events
    {
        /// <summary>
        /// The ten events from here to DblClick carry no arguments, so a handler learns only that
        /// the event fired.
        /// </summary>
        void Initialized();
        void CamError();
        void LiveStreamOn();
        void LiveStreamOff();
        void CamClosed();
        void CamOpen();
        void MouseDown();
        void MouseUp();
        void NotifyImageReady();
        void DblClick();
        /// <summary>
        /// One of only three events with arguments. The order of its parameters must match the
        /// delegate and sink method of the same name, which pass them on by position.
        /// </summary>
        void ConnectionStatusChanged(int newStatus);
        void ReRegisterUserLicence();
        void NewObjectDetected(int status, int numValidCorners, int objCounter);
        void NotifyImageReadyOnMemory();
        void SinglePageReady();
        void CaptureProgress();
        /// <summary>
        /// The only event with a result. Because handled is by ref, whatever the sink's delegate
        /// writes into it returns to the camera when this method returns.
        /// </summary>
        void NotifyImageReadyOnMemory2(int bitperpixel, int width, int heigth, int dPI, ref bool handled);
    }

    /// <summary>
    /// The events as add and remove pairs. They are plain methods, which
    /// _DSC_MVCam1Events_EventProvider implements as written.
    /// </summary>
    public interface _DSC_MVCam1Events_Event
    {
        /// <summary>
        /// A_1 is the handler to attach or detach. Each pair takes its own event's delegate type,
        /// so a handler for one event cannot be attached to another.
        /// </summary>
        void add_Initialized(_DSC_MVCam1Events_InitializedEventHandler A_1);
        void remove_Initialized(_DSC_MVCam1Events_InitializedEventHandler A_1);
        void add_CamError(_DSC_MVCam1Events_CamErrorEventHandler A_1);
        void remove_CamError(_DSC_MVCam1Events_CamErrorEventHandler A_1);
        void add_LiveStreamOn(_DSC_MVCam1Events_LiveStreamOnEventHandler A_1);
        void remove_LiveStreamOn(_DSC_MVCam1Events_LiveStreamOnEventHandler A_1);
        void add_LiveStreamOff(_DSC_MVCam1Events_LiveStreamOffEventHandler A_1);
        void remove_LiveStreamOff(_DSC_MVCam1Events_LiveStreamOffEventHandler A_1);
        void add_CamClosed(_DSC_MVCam1Events_CamClosedEventHandler A_1);
        void remove_CamClosed(_DSC_MVCam1Events_CamClosedEventHandler A_1);
        void add_CamOpen(_DSC_MVCam1Events_CamOpenEventHandler A_1);
        void remove_CamOpen(_DSC_MVCam1Events_CamOpenEventHandler A_1);
        void add_MouseDown(_DSC_MVCam1Events_MouseDownEventHandler A_1);
        void remove_MouseDown(_DSC_MVCam1Events_MouseDownEventHandler A_1);
        void add_MouseUp(_DSC_MVCam1Events_MouseUpEventHandler A_1);
        void remove_MouseUp(_DSC_MVCam1Events_MouseUpEventHandler A_1);
        void add_NotifyImageReady(_DSC_MVCam1Events_NotifyImageReadyEventHandler A_1);
        void remove_NotifyImageReady(_DSC_MVCam1Events_NotifyImageReadyEventHandler A_1);
        void add_DblClick(_DSC_MVCam1Events_DblClickEventHandler A_1);
        void remove_DblClick(_DSC_MVCam1Events_DblClickEventHandler A_1);
        void add_ConnectionStatusChanged(_DSC_MVCam1Events_ConnectionStatusChangedEventHandler A_1);
        void remove_ConnectionStatusChanged(_DSC_MVCam1Events_ConnectionStatusChangedEventHandler A_1);
        void add_ReRegisterUserLicence(_DSC_MVCam1Events_ReRegisterUserLicenceEventHandler A_1);
        void remove_ReRegisterUserLicence(_DSC_MVCam1Events_ReRegisterUserLicenceEventHandler A_1);
        void add_NewObjectDetected(_DSC_MVCam1Events_NewObjectDetectedEventHandler A_1);
        void remove_NewObjectDetected(_DSC_MVCam1Events_NewObjectDetectedEventHandler A_1);
        void add_NotifyImageReadyOnMemory(_DSC_MVCam1Events_NotifyImageReadyOnMemoryEventHandler A_1);
        void remove_NotifyImageReadyOnMemory(_DSC_MVCam1Events_NotifyImageReadyOnMemoryEventHandler A_1);
        void add_SinglePageReady(_DSC_MVCam1Events_SinglePageReadyEventHandler A_1);
        void remove_SinglePageReady(_DSC_MVCam1Events_SinglePageReadyEventHandler A_1);
        void add_CaptureProgress(_DSC_MVCam1Events_CaptureProgressEventHandler A_1);
        void remove_CaptureProgress(_DSC_MVCam1Events_CaptureProgressEventHandler A_1);
        void add_NotifyImageReadyOnMemory2(_DSC_MVCam1Events_NotifyImageReadyOnMemory2EventHandler A_1);
        void remove_NotifyImageReadyOnMemory2(_DSC_MVCam1Events_NotifyImageReadyOnMemory2EventHandler A_1);
    }

    /// <summary>
    /// These parameterless delegates mirror the argument-free events; fourteen of the seventeen
    /// delegates here take nothing.
    /// </summary>
    public delegate void _DSC_MVCam1Events_InitializedEventHandler();
    public delegate void _DSC_MVCam1Events_CamErrorEventHandler();
    public delegate void _DSC_MVCam1Events_LiveStreamOnEventHandler();
    public delegate void _DSC_MVCam1Events_LiveStreamOffEventHandler();
    public delegate void _DSC_MVCam1Events_CamClosedEventHandler();
    public delegate void _DSC_MVCam1Events_CamOpenEventHandler();
    public delegate void _DSC_MVCam1Events_MouseDownEventHandler();
    public delegate void _DSC_MVCam1Events_MouseUpEventHandler();
    public delegate void _DSC_MVCam1Events_NotifyImageReadyEventHandler();
    public delegate void _DSC_MVCam1Events_DblClickEventHandler();
    /// <summary>
    /// A raw-argument delegate. AxSC_MVCam1's namespace declares a different delegate with this
    /// same name that takes a sender and an event object.
    /// </summary>
    public delegate void _DSC_MVCam1Events_ConnectionStatusChangedEventHandler(int newStatus);
    public delegate void _DSC_MVCam1Events_ReRegisterUserLicenceEventHandler();
    public delegate void _DSC_MVCam1Events_NewObjectDetectedEventHandler(int status, int numValidCorners, int objCounter);
    public delegate void _DSC_MVCam1Events_NotifyImageReadyOnMemoryEventHandler();
    public delegate void _DSC_MVCam1Events_SinglePageReadyEventHandler();
    public delegate void _DSC_MVCam1Events_CaptureProgressEventHandler();
    /// <summary>
    /// Here too handled is by ref, so each link from sink to handler writes into the camera's own
    /// variable.
    /// </summary>
    public delegate void _DSC_MVCam1Events_NotifyImageReadyOnMemory2EventHandler(int bitperpixel, int width, int heigth, int dPI, ref bool handled);

    /// <summary>
    /// The sink that _DSC_MVCam1Events_EventProvider advises for each subscription: it carries the
    /// subscription's cookie and one delegate, and passes the event of that delegate on to it.
    /// </summary>
    public sealed class _DSC_MVCam1Events_SinkHelper : _DSC_MVCam1Events
    {
        /// <summary>
        /// Set by whoever advises the sink; nothing in this class reads or changes it.
        /// </summary>
        public int m_dwCookie;
        /// <summary>
        /// Any field left null makes its event a no-op for this sink, since each method below
        /// checks its own field first.
        /// </summary>
        public _DSC_MVCam1Events_InitializedEventHandler m_InitializedDelegate;
        public _DSC_MVCam1Events_CamErrorEventHandler m_CamErrorDelegate;
        public _DSC_MVCam1Events_LiveStreamOnEventHandler m_LiveStreamOnDelegate;
        public _DSC_MVCam1Events_LiveStreamOffEventHandler m_LiveStreamOffDelegate;
        public _DSC_MVCam1Events_CamClosedEventHandler m_CamClosedDelegate;
        public _DSC_MVCam1Events_CamOpenEventHandler m_CamOpenDelegate;
        public _DSC_MVCam1Events_MouseDownEventHandler m_MouseDownDelegate;
        public _DSC_MVCam1Events_MouseUpEventHandler m_MouseUpDelegate;
        public _DSC_MVCam1Events_NotifyImageReadyEventHandler m_NotifyImageReadyDelegate;
        public _DSC_MVCam1Events_DblClickEventHandler m_DblClickDelegate;
        public _DSC_MVCam1Events_ConnectionStatusChangedEventHandler m_ConnectionStatusChangedDelegate;
        public _DSC_MVCam1Events_ReRegisterUserLicenceEventHandler m_ReRegisterUserLicenceDelegate;
        public _DSC_MVCam1Events_NewObjectDetectedEventHandler m_NewObjectDetectedDelegate;
        public _DSC_MVCam1Events_NotifyImageReadyOnMemoryEventHandler m_NotifyImageReadyOnMemoryDelegate;
        public _DSC_MVCam1Events_SinglePageReadyEventHandler m_SinglePageReadyDelegate;
        public _DSC_MVCam1Events_CaptureProgressEventHandler m_CaptureProgressDelegate;
        /// <summary>
        /// The only field whose delegate has a ref parameter, so calling it lets the handler write
        /// back into the caller's variable.
        /// </summary>
        public _DSC_MVCam1Events_NotifyImageReadyOnMemory2EventHandler m_NotifyImageReadyOnMemory2Delegate;

        /// <summary>
        /// Calls the Initialized delegate if one is set. A call for this event on a sink holding a
        /// different delegate returns without doing anything.
        /// </summary>
        public void Initialized()
        {
            if (this.m_InitializedDelegate != null)
            {
                this.m_InitializedDelegate();
            }
        }

        public void CamError()
        {
            if (this.m_CamErrorDelegate != null)
            {
                this.m_CamErrorDelegate();
            }
        }

        /// <summary>
        /// LiveStreamOn and LiveStreamOff are separate callbacks, so a sink subscribed to one never
        /// runs for the other.
        /// </summary>
        public void LiveStreamOn()
        {
            if (this.m_LiveStreamOnDelegate != null)
            {
                this.m_LiveStreamOnDelegate();
            }
        }

        public void LiveStreamOff()
        {
            if (this.m_LiveStreamOffDelegate != null)
            {
                this.m_LiveStreamOffDelegate();
            }
        }

        /// <summary>
        /// CamClosed and CamOpen follow the same pattern, and nothing here tracks whether the
        /// camera is open.
        /// </summary>
        public void CamClosed()
        {
            if (this.m_CamClosedDelegate != null)
            {
                this.m_CamClosedDelegate();
            }
        }

        public void CamOpen()
        {
            if (this.m_CamOpenDelegate != null)
            {
                this.m_CamOpenDelegate();
            }
        }

        /// <summary>
        /// Mouse events arrive without coordinates or buttons, so a handler gets no position.
        /// </summary>
        public void MouseDown()
        {
            if (this.m_MouseDownDelegate != null)
            {
                this.m_MouseDownDelegate();
            }
        }

        public void MouseUp()
        {
            if (this.m_MouseUpDelegate != null)
            {
                this.m_MouseUpDelegate();
            }
        }

        /// <summary>
        /// NotifyImageReady carries no image values; NotifyImageReadyOnMemory2 is the variant that
        /// reports bit depth, size and dPI.
        /// </summary>
        public void NotifyImageReady()
        {
            if (this.m_NotifyImageReadyDelegate != null)
            {
                this.m_NotifyImageReadyDelegate();
            }
        }

        public void DblClick()
        {
            if (this.m_DblClickDelegate != null)
            {
                this.m_DblClickDelegate();
            }
        }

        /// <summary>
        /// newStatus is passed on unchanged, and AxSC_MVCam1 wraps it in its event object.
        /// </summary>
        public void ConnectionStatusChanged(int newStatus)
        {
            if (this.m_ConnectionStatusChangedDelegate != null)
            {
                this.m_ConnectionStatusChangedDelegate(newStatus);
            }
        }

        public void ReRegisterUserLicence()
        {
            if (this.m_ReRegisterUserLicenceDelegate != null)
            {
                this.m_ReRegisterUserLicenceDelegate();
            }
        }

        /// <summary>
        /// The arguments pass through in the order status, numValidCorners, objCounter. Because all
        /// three are int, swapping two of them would compile without complaint.
        /// </summary>
        public void NewObjectDetected(int status, int numValidCorners, int objCounter)
        {
            if (this.m_NewObjectDetectedDelegate != null)
            {
                this.m_NewObjectDetectedDelegate(status, numValidCorners, objCounter);
            }
        }

        /// <summary>
        /// Takes no arguments, unlike its Memory2 counterpart below.
        /// </summary>
        public void NotifyImageReadyOnMemory()
        {
            if (this.m_NotifyImageReadyOnMemoryDelegate != null)
            {
                this.m_NotifyImageReadyOnMemoryDelegate();
            }
        }

        /// <summary>
        /// Like the other argument-free events, it gives the handler no page data.
        /// </summary>
        public void SinglePageReady()
        {
            if (this.m_SinglePageReadyDelegate != null)
            {
                this.m_SinglePageReadyDelegate();
            }
        }

        /// <summary>
        /// CaptureProgress passes no progress value, so handlers only learn that the event fired.
        /// </summary>
        public void CaptureProgress()
        {
            if (this.m_CaptureProgressDelegate != null)
            {
                this.m_CaptureProgressDelegate();
            }
        }

        /// <summary>
        /// handled goes to the delegate by ref, so its write reaches the caller. With no delegate
        /// set, handled comes back exactly as it arrived.
        /// </summary>
        public void NotifyImageReadyOnMemory2(int bitperpixel, int width, int heigth, int dPI, ref bool handled)
        {
            if (this.m_NotifyImageReadyOnMemory2Delegate != null)
            {
                this.m_NotifyImageReadyOnMemory2Delegate(bitperpixel, width, heigth, dPI, ref handled);
            }
        }
    }

    /// <summary>
    /// The control's events as add and remove pairs, as _DSC_MVCam1Events_Event declares them.
    /// </summary>
    public partial class SC_MVCam1Class
    {
        /// <summary>
        /// The bodies are supplied by the runtime, as InternalCall with MethodCodeType.Runtime
        /// marks, so these declarations have no C# code behind them.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void add_Initialized(_DSC_MVCam1Events_InitializedEventHandler A_1);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void remove_Initialized(_DSC_MVCam1Events_InitializedEventHandler A_1);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void add_CamError(_DSC_MVCam1Events_CamErrorEventHandler A_1);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void remove_CamError(_DSC_MVCam1Events_CamErrorEventHandler A_1);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void add_LiveStreamOn(_DSC_MVCam1Events_LiveStreamOnEventHandler A_1);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void remove_LiveStreamOn(_DSC_MVCam1Events_LiveStreamOnEventHandler A_1);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void add_LiveStreamOff(_DSC_MVCam1Events_LiveStreamOffEventHandler A_1);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void remove_LiveStreamOff(_DSC_MVCam1Events_LiveStreamOffEventHandler A_1);
        /// <summary>
        /// The add and remove pairs follow the interface order, and each pair takes the delegate
        /// type of its event.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void add_CamClosed(_DSC_MVCam1Events_CamClosedEventHandler A_1);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void remove_CamClosed(_DSC_MVCam1Events_CamClosedEventHandler A_1);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void add_CamOpen(_DSC_MVCam1Events_CamOpenEventHandler A_1);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void remove_CamOpen(_DSC_MVCam1Events_CamOpenEventHandler A_1);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void add_MouseDown(_DSC_MVCam1Events_MouseDownEventHandler A_1);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void remove_MouseDown(_DSC_MVCam1Events_MouseDownEventHandler A_1);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void add_MouseUp(_DSC_MVCam1Events_MouseUpEventHandler A_1);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void remove_MouseUp(_DSC_MVCam1Events_MouseUpEventHandler A_1);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void add_NotifyImageReady(_DSC_MVCam1Events_NotifyImageReadyEventHandler A_1);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void remove_NotifyImageReady(_DSC_MVCam1Events_NotifyImageReadyEventHandler A_1);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void add_DblClick(_DSC_MVCam1Events_DblClickEventHandler A_1);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void remove_DblClick(_DSC_MVCam1Events_DblClickEventHandler A_1);
        /// <summary>
        /// This takes the raw-argument delegate from this namespace, not the sender-based one that
        /// AxSC_MVCam1 exposes to the form.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void add_ConnectionStatusChanged(_DSC_MVCam1Events_ConnectionStatusChangedEventHandler A_1);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void remove_ConnectionStatusChanged(_DSC_MVCam1Events_ConnectionStatusChangedEventHandler A_1);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void add_ReRegisterUserLicence(_DSC_MVCam1Events_ReRegisterUserLicenceEventHandler A_1);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void remove_ReRegisterUserLicence(_DSC_MVCam1Events_ReRegisterUserLicenceEventHandler A_1);
        /// <summary>
        /// A handler attached here receives status, numValidCorners and objCounter as plain ints.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void add_NewObjectDetected(_DSC_MVCam1Events_NewObjectDetectedEventHandler A_1);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void remove_NewObjectDetected(_DSC_MVCam1Events_NewObjectDetectedEventHandler A_1);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void add_NotifyImageReadyOnMemory(_DSC_MVCam1Events_NotifyImageReadyOnMemoryEventHandler A_1);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void remove_NotifyImageReadyOnMemory(_DSC_MVCam1Events_NotifyImageReadyOnMemoryEventHandler A_1);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void add_SinglePageReady(_DSC_MVCam1Events_SinglePageReadyEventHandler A_1);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void remove_SinglePageReady(_DSC_MVCam1Events_SinglePageReadyEventHandler A_1);
        /// <summary>
        /// Argument-free events such as CaptureProgress take a delegate with an empty parameter
        /// list.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void add_CaptureProgress(_DSC_MVCam1Events_CaptureProgressEventHandler A_1);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void remove_CaptureProgress(_DSC_MVCam1Events_CaptureProgressEventHandler A_1);
        /// <summary>
        /// Takes a delegate with a ref parameter, so the handler it attaches can answer the camera
        /// through handled.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void add_NotifyImageReadyOnMemory2(_DSC_MVCam1Events_NotifyImageReadyOnMemory2EventHandler A_1);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void remove_NotifyImageReadyOnMemory2(_DSC_MVCam1Events_NotifyImageReadyOnMemory2EventHandler A_1);
    }
}
