namespace pelrorixTaxCompany {
    
    
    internal sealed partial class __pelrorixTax_EventProvider {
        
        /// <summary>
        ///Called by Dispose. Unadvises every sink still in the list and releases the
        ///connection point. Failures are dropped, as the component may already be gone.
        ///</summary>
        public void Finalize() {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint != null)) {
                    int tmpCount = this.m_aEventSinkHelpers.Count;
                    for (int tmpIndex = 0; (tmpIndex < tmpCount); tmpIndex = (tmpIndex + 1)) {
                        __pelrorixTax_SinkHelper tmpEventSinkHelper = ((__pelrorixTax_SinkHelper)(this.m_aEventSinkHelpers[tmpIndex]));
                        this.m_ConnectionPoint.Unadvise(tmpEventSinkHelper.m_dwCookie);
                    }
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                }
            }
            catch (System.Exception) {
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
    }
}
