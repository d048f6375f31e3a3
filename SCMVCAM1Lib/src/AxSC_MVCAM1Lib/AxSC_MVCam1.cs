/*
 * Wraps a COM camera object in a Windows Forms control so that a form can call the camera and
 * handle its events as ordinary .NET events. The constructor creates the camera and subscribes
 * three private relay methods to its event provider. Each relay packs the camera's arguments into
 * an event object and raises the matching public event. Every other public method forwards one
 * call to the camera held in ocx, which is set once and shared by all of them.
 */
namespace AxSC_MVCAM1Lib
{
    using System.ComponentModel;
    using System.Windows.Forms;

    /// <summary>
    /// These handlers take a sender and an event object. Delegates with the same names in
    /// SC_MVCAM1Lib take the raw arguments instead, so the namespace decides which one a name
    /// means.
    /// </summary>
    public delegate void _DSC_MVCam1Events_ConnectionStatusChangedEventHandler(object sender, _DSC_MVCam1Events_ConnectionStatusChangedEvent e);
    public delegate void _DSC_MVCam1Events_NewObjectDetectedEventHandler(object sender, _DSC_MVCam1Events_NewObjectDetectedEvent e);
    public delegate void _DSC_MVCam1Events_NotifyImageReadyOnMemory2EventHandler(object sender, _DSC_MVCam1Events_NotifyImageReadyOnMemory2Event e);

    public class _DSC_MVCam1Events_ConnectionStatusChangedEvent
    {
        public int newStatus;
    }

    public class _DSC_MVCam1Events_NewObjectDetectedEvent
    {
        public int status;
        public int numValidCorners;
        public int objCounter;
    }

    /// <summary>
    /// The image itself lies in the shared memory "Landator_OCX_NotifyImage". A handler sets
    /// handled, which goes back to the camera.
    /// </summary>
    public class _DSC_MVCam1Events_NotifyImageReadyOnMemory2Event
    {
        public int bitperpixel;
        public int width;
        public int heigth;
        public int dPI;
        /// <summary>
        /// Starts as the camera's value, and whatever the last handler leaves here goes back to the
        /// camera.
        /// </summary>
        public bool handled;
    }

    /// <summary>
    /// The form's camera control. It creates the camera object by its ProgId, calls it through
    /// _DSC_MVCam1 and passes the camera's events on as the form's events; the camera object is the
    /// connection point container that _DSC_MVCam1Events_EventProvider advises.
    /// </summary>
    public class AxSC_MVCam1 : Control, ISupportInitialize
    {
        public const string CameraProgId = "SC_MVCAM1Lib.SC_MVCam1";

        private SC_MVCAM1Lib._DSC_MVCam1 ocx;
        private SC_MVCAM1Lib._DSC_MVCam1Events_EventProvider eventProvider;

        public event _DSC_MVCam1Events_ConnectionStatusChangedEventHandler ConnectionStatusChanged;
        public event _DSC_MVCam1Events_NewObjectDetectedEventHandler NewObjectDetected;
        public event _DSC_MVCam1Events_NotifyImageReadyOnMemory2EventHandler NotifyImageReadyOnMemory2;

        public AxSC_MVCam1()
        {
            // If the ProgId cannot be created, or the object does not implement _DSC_MVCam1, an
            // exception ends construction before any event is wired.
            this.ocx = (SC_MVCAM1Lib._DSC_MVCam1)Microsoft.VisualBasic.Interaction.CreateObject(CameraProgId, "");
            this.eventProvider = new SC_MVCAM1Lib._DSC_MVCam1Events_EventProvider(this.ocx);
            // Only three of the camera's seventeen events are subscribed. The method groups
            // convert to the SC_MVCAM1Lib delegate types that the add_ methods take.
            this.eventProvider.add_ConnectionStatusChanged(this.RaiseOnConnectionStatusChanged);
            this.eventProvider.add_NewObjectDetected(this.RaiseOnNewObjectDetected);
            this.eventProvider.add_NotifyImageReadyOnMemory2(this.RaiseOnNotifyImageReadyOnMemory2);
        }

        /// <summary>
        /// The control keeps no saved state; Nothing is accepted.
        /// </summary>
        public AxHost.State OcxState { get; set; }

        /// <summary>
        /// Empty, like EndInit, because the control has nothing to defer while designer code sets
        /// properties.
        /// </summary>
        public void BeginInit()
        {
        }

        public void EndInit()
        {
        }

        private void RaiseOnConnectionStatusChanged(int newStatus)
        {
            // With no subscribers the event is dropped.
            this.ConnectionStatusChanged?.Invoke(this, new _DSC_MVCam1Events_ConnectionStatusChangedEvent { newStatus = newStatus });
        }

        private void RaiseOnNewObjectDetected(int status, int numValidCorners, int objCounter)
        {
            this.NewObjectDetected?.Invoke(this, new _DSC_MVCam1Events_NewObjectDetectedEvent { status = status, numValidCorners = numValidCorners, objCounter = objCounter });
        }

        private void RaiseOnNotifyImageReadyOnMemory2(int bitperpixel, int width, int heigth, int dPI, ref bool handled)
        {
            // One event object goes to every handler, so a later handler sees, and may overwrite,
            // the handled value an earlier one set. For example, handlers that set true and then
            // false leave false.
            _DSC_MVCam1Events_NotifyImageReadyOnMemory2Event e = new _DSC_MVCam1Events_NotifyImageReadyOnMemory2Event { bitperpixel = bitperpixel, width = width, heigth = heigth, dPI = dPI, handled = handled };
            this.NotifyImageReadyOnMemory2?.Invoke(this, e);
            // This copy back is how the form's answer reaches the camera. With no subscribers the
            // camera's own value returns unchanged.
            handled = e.handled;
        }

        public virtual void InitCameraExt(string licenceName, string licenceNumber)
        {
            // The ref strings are this method's own copies, so anything the camera writes into
            // them is not seen by the caller.
            this.ocx.InitCameraExt(ref licenceName, ref licenceNumber);
        }

        public virtual void SetSpecialFeatures(int index, int value)
        {
            this.ocx.SetSpecialFeatures(index, value);
        }

        public virtual void SetAutoDetection(int status)
        {
            this.ocx.SetAutoDetection(status);
        }

        public virtual void LaserSwitch(int state)
        {
            this.ocx.LaserSwitch(state);
        }

        public virtual void LEDSwitch(int state)
        {
            this.ocx.LEDSwitch(state);
        }

        public virtual string GetSerialNumber()
        {
            return this.ocx.GetSerialNumber();
        }

        /// <summary>
        /// The edges go in the order left, right, top, bottom, and the camera's result is returned
        /// unchanged.
        /// </summary>
        public virtual int SetSelection(int left, int right, int top, int bottom)
        {
            return this.ocx.SetSelection(left, right, top, bottom);
        }

        public virtual void GetInternalState(int iQueryType, ref int iRetVal1, ref int iRetVal2, ref int iRetVal3, ref int iRetVal4, ref int iRetVal5, ref int iRetVal6, ref int iRetVal7, ref int iRetVal8, ref string strRetVal1, ref string strRetVal2, ref double dRetVal1, ref double dRetVal2)
        {
            // Here every ref parameter is the caller's own variable, so values the camera writes
            // reach the caller.
            this.ocx.GetInternalState(iQueryType, ref iRetVal1, ref iRetVal2, ref iRetVal3, ref iRetVal4, ref iRetVal5, ref iRetVal6, ref iRetVal7, ref iRetVal8, ref strRetVal1, ref strRetVal2, ref dRetVal1, ref dRetVal2);
        }

        public virtual int GetConnectionStatus()
        {
            return this.ocx.GetConnectionStatus();
        }

        public virtual int SetSaveDPI(int saveDPI)
        {
            return this.ocx.SetSaveDPI(saveDPI);
        }

        public virtual int SetSaveColorMode(int saveColorMode)
        {
            return this.ocx.SetSaveColorMode(saveColorMode);
        }

        public virtual int SetSaveAddParam(int saveAddParam)
        {
            return this.ocx.SetSaveAddParam(saveAddParam);
        }

        public virtual int GetLastFrameExt(string fileName, int addParam)
        {
            // As in InitCameraExt, fileName reaches the camera by ref only as a local copy.
            return this.ocx.GetLastFrameExt(ref fileName, addParam);
        }

        public virtual void SetColorMode(int colormode)
        {
            this.ocx.SetColorMode(colormode);
        }
    }
}
