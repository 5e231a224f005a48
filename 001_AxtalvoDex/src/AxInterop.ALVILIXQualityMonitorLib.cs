namespace AxtalvoDex {
    
    
    #region AxHost Setup
    
    /// <summary>
    ///This class contains the wrapper code for handling the incoming events
    ///from the ActiveX control.  This class is constructed by the 
    ///parent AxQualityMonitor class to pass the events it receives up to
    ///the client.  
    ///</summary>
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class AxQualityMonitorEventMulticaster : talvoDex.__QualityMonitor {
        
        private AxQualityMonitor parent;
        
        public AxQualityMonitorEventMulticaster(AxQualityMonitor parent) {
            // Parent must not be null, since every event method below raises through it.
            this.parent = parent;
        }
        
        public virtual void TreeItemClick() {
            System.EventArgs e = new System.EventArgs();
            // Handlers receive the parent wrapper as sender, not this multicaster. A tree-item
            // click carries no selection data, so a plain EventArgs is enough.
            this.parent.RaiseOnTreeItemClick(parent, e);
        }
        
        public virtual void DblClick(string process, string part, string test) {
            __QualityMonitor_DblClickEvent e = new 
                __QualityMonitor_DblClickEvent(process, part, test);
            this.parent.RaiseOnDblClick(parent, e);
        }
        
        public virtual void Click(string process, string part, string test) {
            __QualityMonitor_ClickEvent e = new 
                __QualityMonitor_ClickEvent(process, part, test);
            this.parent.RaiseOnClickEvent(parent, e);
        }
    }
    #endregion
}
