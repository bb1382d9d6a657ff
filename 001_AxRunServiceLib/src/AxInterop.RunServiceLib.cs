namespace AxRunServiceLib {
    
    
    /// <summary>
    /// Implements the control's event interface and forwards each callback to the wrapper's
    /// matching Raise method, so handlers see the wrapper as sender.
    /// </summary>
    public class AxRunServiceAxEventMulticaster : RunServiceLib._IRunServiceAxEvents {
        
        private AxRunServiceAx parent;
        
        public AxRunServiceAxEventMulticaster(AxRunServiceAx parent) {
            this.parent = parent;
        }
        
        public virtual void OnServiceStart() {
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
