/*
 * Wraps a COM component whose members describe a service (names, credentials, start type) and act
 * on it, so a Windows Forms form can use it as ordinary .NET properties, methods and events.
 * AxRunServiceAx holds the component interface obtained in AttachInterfaces, and each property and
 * method forwards to it with no checking or conversion. Events take the other direction:
 * CreateSink registers AxRunServiceAxEventMulticaster with the component's connection point, the
 * component calls the multicaster, and the multicaster calls the wrapper's Raise methods, which
 * fire the public .NET events.
 */
namespace AxRunServiceLib {
    
    
    /// <summary>
    /// Windows Forms wrapper of the component: every member of IRunServiceAx is forwarded to the
    /// component that GetOcx hands over, and its events reach this control through the multicaster.
    /// </summary>
    public class AxRunServiceAx : System.Windows.Forms.AxHost {
        
        /// <summary>
        /// Set only by AttachInterfaces and null until then, so any property or method used before
        /// the host has created the component throws NullReferenceException.
        /// </summary>
        private RunServiceLib.IRunServiceAx ocx;
        
        /// <summary>
        /// The sink object the component calls back on; it is created in CreateSink and holds this
        /// wrapper as its parent.
        /// </summary>
        private AxRunServiceAxEventMulticaster eventMulticaster;
        
        /// <summary>
        /// Registration handle returned when the sink is connected; DetachSink relies on CreateSink
        /// having set it, otherwise it is null.
        /// </summary>
        private System.Windows.Forms.AxHost.ConnectionPointCookie cookie;
        
        /// <summary>
        /// The string handed to AxHost is the class identifier the host uses to create the
        /// component.
        /// </summary>
        public AxRunServiceAx() : 
                base("a6b78a5c-2a64-4e8f-9174-863eb2547ada") {
        }
        
        /// <summary>
        /// Each property reads and writes the component directly; the wrapper caches nothing, so a
        /// get always reflects the component's current value.
        /// </summary>
        public virtual string ServiceName {
            get {
                return this.ocx.ServiceName;
            }
            set {
                this.ocx.ServiceName = value;
            }
        }
        
        public virtual string DisplayName {
            get {
                return this.ocx.DisplayName;
            }
            set {
                this.ocx.DisplayName = value;
            }
        }
        
        public virtual string Description {
            get {
                return this.ocx.Description;
            }
            set {
                this.ocx.Description = value;
            }
        }
        
        public virtual string LoadOrderGroup {
            get {
                return this.ocx.LoadOrderGroup;
            }
            set {
                this.ocx.LoadOrderGroup = value;
            }
        }
        
        public virtual string Dependencies {
            get {
                return this.ocx.Dependencies;
            }
            set {
                this.ocx.Dependencies = value;
            }
        }
        
        public virtual string ServiceStartName {
            get {
                return this.ocx.ServiceStartName;
            }
            set {
                this.ocx.ServiceStartName = value;
            }
        }
        
        public virtual string Password {
            get {
                return this.ocx.Password;
            }
            set {
                this.ocx.Password = value;
            }
        }
        
        /// <summary>
        /// StartType, AcceptedCommands, ErrorControl and ServiceCode are raw integers passed
        /// straight through; the wrapper neither validates nor maps them to names.
        /// </summary>
        public virtual int StartType {
            get {
                return this.ocx.StartType;
            }
            set {
                this.ocx.StartType = value;
            }
        }
        
        public virtual int AcceptedCommands {
            get {
                return this.ocx.AcceptedCommands;
            }
            set {
                this.ocx.AcceptedCommands = value;
            }
        }
        
        public virtual int ErrorControl {
            get {
                return this.ocx.ErrorControl;
            }
            set {
                this.ocx.ErrorControl = value;
            }
        }
        
        public virtual int ServiceCode {
            get {
                return this.ocx.ServiceCode;
            }
            set {
                this.ocx.ServiceCode = value;
            }
        }
        
        public virtual bool InteractWithDesktop {
            get {
                return this.ocx.InteractWithDesktop;
            }
            set {
                this.ocx.InteractWithDesktop = value;
            }
        }
        
        /// <summary>
        /// Read-only here, with each read going to the component, so the value can change between
        /// two reads without any call on the wrapper.
        /// </summary>
        public virtual bool IsCreate {
            get {
                return this.ocx.IsCreate;
            }
        }
        
        public virtual int CurrentState {
            get {
                return this.ocx.CurrentState;
            }
        }
        
        /// <summary>
        /// These events fire only through the Raise methods below, which the multicaster calls when
        /// the component fires the matching callback.
        /// </summary>
        public event System.EventHandler OnServiceStart;
        
        public event System.EventHandler OnServiceStop;
        
        public event System.EventHandler OnParamChange;
        
        public event _IRunServiceAxEvents_OnUserEventEventHandler OnUserEvent;
        
        public event System.EventHandler OnServicePause;
        
        /// <summary>
        /// Flags and the accept switch reach the component unchanged; the wrapper does not
        /// interpret or combine the bits.
        /// </summary>
        public virtual void AcceptControls(int flags, bool accept) {
            this.ocx.AcceptControls(flags, accept);
        }
        
        /// <summary>
        /// The action methods return the component's bool as-is; a false result is not turned into
        /// an exception here, so callers must check it.
        /// </summary>
        public virtual bool CreateService() {
            return this.ocx.CreateService();
        }
        
        /// <summary>
        /// Arguments pass positionally in this order; binaryPathName reaches the component only
        /// through this call, since the wrapper has no matching property.
        /// </summary>
        public virtual bool ChangeServiceConfig(string displayName, string description, string binaryPathName, string loadOrderGroup, string dependencies, string serviceStartName, string password, bool interactWithDesktop, int startType) {
            return this.ocx.ChangeServiceConfig(displayName, description, binaryPathName, loadOrderGroup, dependencies, serviceStartName, password, interactWithDesktop, startType);
        }
        
        public virtual bool StartService() {
            return this.ocx.StartService();
        }
        
        public virtual bool StopService() {
            return this.ocx.StopService();
        }
        
        public virtual bool PauseService() {
            return this.ocx.PauseService();
        }
        
        public virtual bool Service() {
            return this.ocx.Service();
        }
        
        public virtual bool DeleteService() {
            return this.ocx.DeleteService();
        }
        
        public virtual void NewThreadService() {
            this.ocx.NewThreadService();
        }
        
        /// <summary>
        /// AxHost calls this when event sinks are needed. It reads this.ocx, so AttachInterfaces
        /// must already have run; passing this wrapper as parent routes every callback into the
        /// Raise methods.
        /// </summary>
        protected override void CreateSink() {
            this.eventMulticaster = new AxRunServiceAxEventMulticaster(this);
            this.cookie = new System.Windows.Forms.AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(RunServiceLib._IRunServiceAxEvents));
        }
        
        /// <summary>
        /// Unregisters the sink from the component's connection point; after this, component
        /// callbacks no longer reach the .NET events.
        /// </summary>
        protected override void DetachSink() {
            this.cookie.Disconnect();
        }
        
        protected override void AttachInterfaces() {
            // GetOcx returns the created component as object; the cast throws InvalidCastException
            // if it does not support IRunServiceAx.
            this.ocx = ((RunServiceLib.IRunServiceAx)(this.GetOcx()));
        }
        
        internal void RaiseOnOnServiceStart(object sender, System.EventArgs e) {
            // With no subscribers the event field is null and the callback is dropped without
            // error; the same pattern holds for every Raise method.
            if ((this.OnServiceStart != null)) {
                this.OnServiceStart(sender, e);
            }
        }
        
        internal void RaiseOnOnServiceStop(object sender, System.EventArgs e) {
            if ((this.OnServiceStop != null)) {
                this.OnServiceStop(sender, e);
            }
        }
        
        internal void RaiseOnOnParamChange(object sender, System.EventArgs e) {
            if ((this.OnParamChange != null)) {
                this.OnParamChange(sender, e);
            }
        }
        
        internal void RaiseOnOnUserEvent(object sender, _IRunServiceAxEvents_OnUserEventEvent e) {
            if ((this.OnUserEvent != null)) {
                this.OnUserEvent(sender, e);
            }
        }
        
        internal void RaiseOnOnServicePause(object sender, System.EventArgs e) {
            if ((this.OnServicePause != null)) {
                this.OnServicePause(sender, e);
            }
        }
    }
    
    /// <summary>
    /// Handler type for OnUserEvent, whose argument carries the two integer codes.
    /// </summary>
    public delegate void _IRunServiceAxEvents_OnUserEventEventHandler(object sender, _IRunServiceAxEvents_OnUserEventEvent e);
    
    /// <summary>
    /// Plain holder for the OnUserEvent codes. The fields are public and writable, and all handlers
    /// of one event receive the same instance, so a change made by one handler is seen by those
    /// that run after it.
    /// </summary>
    public class _IRunServiceAxEvents_OnUserEventEvent {
        
        public int eventCode;
        
        public int subCode;
        
        public _IRunServiceAxEvents_OnUserEventEvent(int eventCode, int subCode) {
            this.eventCode = eventCode;
            this.subCode = subCode;
        }
    }
    
        /// <summary>
    /// Implements the control's event interface and forwards each callback to the wrapper's
    /// matching Raise method, so handlers see the wrapper as sender.
    /// </summary>
    public class AxRunServiceAxEventMulticaster : RunServiceLib._IRunServiceAxEvents {
        
        /// <summary>
        /// The wrapper whose Raise methods receive every callback; it is also passed as sender, so
        /// handlers never see the multicaster.
        /// </summary>
        private AxRunServiceAx parent;
        
        public AxRunServiceAxEventMulticaster(AxRunServiceAx parent) {
            this.parent = parent;
        }
        
        public virtual void OnServiceStart() {
            // A new empty EventArgs is made per callback because the component's callback carries
            // no data.
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnServiceStart(parent, e);
        }
        
        public virtual void OnServiceStop() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnServiceStop(parent, e);
        }
        
        public virtual void OnParamChange() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnParamChange(parent, e);
        }
        
        /// <summary>
        /// Only this callback carries data; both codes pass through unchanged in the event args.
        /// </summary>
        public virtual void OnUserEvent(int eventCode, int subCode) {
            _IRunServiceAxEvents_OnUserEventEvent e = new _IRunServiceAxEvents_OnUserEventEvent(eventCode, subCode);
            this.parent.RaiseOnOnUserEvent(parent, e);
        }
        
        public virtual void OnServicePause() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnServicePause(parent, e);
        }
    }
}
