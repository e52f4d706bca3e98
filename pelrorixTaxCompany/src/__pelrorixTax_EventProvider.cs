/*
 * Connects .NET delegates to the events of a COM connectable object. The constructor only stores
 * the container, and the first add call runs Init to look up the connection point and create the
 * list of sink helpers. Each add creates a new sink helper that holds one delegate, registers it
 * with Advise and keeps the cookie that Advise returns. Each remove finds the matching helper and
 * calls Unadvise with its cookie. When the last helper goes, it releases the connection point, so
 * a later add starts over through Init. All add and remove calls lock on this instance, so they
 * never interleave.
 */
namespace pelrorixTaxCompany {
    
    
    /// <summary>
    ///Delegate class used to 
    ///subscribe/un-subscribe from a group of events defined in interface 
    ///__pelrorixTax_Event. 
    ///</summary>
    internal sealed partial class __pelrorixTax_EventProvider : __pelrorixTax_Event, 
            System.IDisposable {
        
        /// <summary>
        ///The IConnectionPointContainer for the connectable object.
        ///</summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        
        /// <summary>
        ///An arraylist for keeping track of the helper class objects
        ///corresponding to each event sink.
        ///</summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        
        /// <summary>
        ///The IConnectionPoint for the connectable object.
        ///</summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        ///Initializes all the class objects required for event-subscription.
        ///</summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint tmpConnectionPoint = null;
            // These 16 bytes form the interface identifier that FindConnectionPoint uses to pick
            // which outgoing interface of the container to connect to.
            System.Guid tmpIID = new System.Guid(new byte[] {
                        230,
                        133,
                        16,
                        70,
                        146,
                        116,
                        164,
                        78,
                        149,
                        162,
                        3,
                        113,
                        174,
                        31,
                        159,
                        14});
            this.m_ConnectionPointContainer.FindConnectionPoint(ref tmpIID, out tmpConnectionPoint);
            this.m_ConnectionPoint = tmpConnectionPoint;
            // The list is created fresh on each Init, so helpers from a connection point that was
            // released earlier are never carried over.
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        ///Subscribes a delegate of type 
        ///pelrorixTaxCompany.__pelrorixTax_CreateNewRelationshipEventHandler 
        ///to the connectable object.
        ///</summary>
        public void add_CreateNewRelationship(__pelrorixTax_CreateNewRelationshipEventHandler eventDelegate) {
            // Locks on this instance so that concurrent add and remove calls can't race on the
            // connection point, the helper list or the lazy Init.
            System.Threading.Monitor.Enter(this);
            try {
                // The connection point is null on the first subscription and again after the last
                // one was removed, so Init runs at those times to reconnect.
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                // Every subscription gets its own helper and its own Advise cookie, so adding the
                // same delegate twice advises twice and needs two removes.
                __pelrorixTax_SinkHelper eventSinkHelper = new __pelrorixTax_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
                // The cookie is stored on the helper because Unadvise needs it to detach exactly
                // this sink and no other.
                eventSinkHelper.m_dwCookie = cookie;
                eventSinkHelper.m_CreateNewRelationshipDelegate = eventDelegate;
                this.m_aEventSinkHelpers.Add(eventSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Unsubscribes a delegate of type 
        ///pelrorixTaxCompany.__pelrorixTax_CreateNewRelationshipEventHandler  
        ///that was previously subscribed to the connectable object.
        ///</summary>
        public void remove_CreateNewRelationship(__pelrorixTax_CreateNewRelationshipEventHandler eventDelegate) {
            System.Threading.Monitor.Enter(this);
            try {
                // The list is null before any add and after the last subscription was released, so
                // a remove at those times does nothing.
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpIndex = 0;
                    int tmpCount = this.m_aEventSinkHelpers.Count;
                    for (; (tmpIndex < tmpCount); tmpIndex = (tmpIndex + 1)) {
                        __pelrorixTax_SinkHelper tmpEventSinkHelper = ((__pelrorixTax_SinkHelper)(this.m_aEventSinkHelpers[tmpIndex]));
                        // Helpers created for the ShowRelationships event leave this field null,
                        // and the null check skips them.
                        if ((tmpEventSinkHelper.m_CreateNewRelationshipDelegate != null)) {
                            // Delegate equality compares target and method, and the loop stops
                            // after one match, so only the first matching helper is removed.
                            if ((tmpEventSinkHelper.m_CreateNewRelationshipDelegate.Equals(eventDelegate) == true)) {
                                this.m_aEventSinkHelpers.RemoveAt(tmpIndex);
                                this.m_ConnectionPoint.Unadvise(tmpEventSinkHelper.m_dwCookie);
                                // tmpCount was read before RemoveAt, so a value of 1 means the
                                // list is now empty. With two subscriptions, for example, tmpCount
                                // is 2 and the connection point is kept.
                                if ((tmpCount == 1)) {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                // The loop must end here because the list just shrank, so tmpCount
                                // is out of date and further indexing could run past the end.
                                break;
                            }
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Subscribes a delegate of type 
        ///pelrorixTaxCompany.__pelrorixTax_ShowRelationshipsEventHandler 
        ///to the connectable object.
        ///</summary>
        public void add_ShowRelationships(__pelrorixTax_ShowRelationshipsEventHandler eventDelegate) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                // Works like add_CreateNewRelationship; the only difference is which delegate
                // field is set on the helper.
                __pelrorixTax_SinkHelper eventSinkHelper = new __pelrorixTax_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
                eventSinkHelper.m_dwCookie = cookie;
                eventSinkHelper.m_ShowRelationshipsDelegate = eventDelegate;
                this.m_aEventSinkHelpers.Add(eventSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Unsubscribes a delegate of type 
        ///pelrorixTaxCompany.__pelrorixTax_ShowRelationshipsEventHandler  
        ///that was previously subscribed to the connectable object.
        ///</summary>
        public void remove_ShowRelationships(__pelrorixTax_ShowRelationshipsEventHandler eventDelegate) {
            System.Threading.Monitor.Enter(this);
            try {
                // Uses the same scan as remove_CreateNewRelationship but matches on the
                // ShowRelationships field. Helpers for the other event are skipped by the null
                // check below.
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpIndex = 0;
                    int tmpCount = this.m_aEventSinkHelpers.Count;
                    for (; (tmpIndex < tmpCount); tmpIndex = (tmpIndex + 1)) {
                        __pelrorixTax_SinkHelper tmpEventSinkHelper = ((__pelrorixTax_SinkHelper)(this.m_aEventSinkHelpers[tmpIndex]));
                        if ((tmpEventSinkHelper.m_ShowRelationshipsDelegate != null)) {
                            if ((tmpEventSinkHelper.m_ShowRelationshipsDelegate.Equals(eventDelegate) == true)) {
                                this.m_aEventSinkHelpers.RemoveAt(tmpIndex);
                                this.m_ConnectionPoint.Unadvise(tmpEventSinkHelper.m_dwCookie);
                                // The release happens only when this was the sole remaining helper
                                // of either event type, since the count covers both kinds.
                                if ((tmpCount == 1)) {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Constructor for the EventProvider.
        ///</summary>
        /// <param name="connectionPointContainerObj">The object to connect to.</param>
        public __pelrorixTax_EventProvider(object connectionPointContainerObj) {
            // The cast throws InvalidCastException if the object is not a connection point
            // container. No connection is made until the first add.
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(connectionPointContainerObj));
        }
        
        /// <summary>
        ///Cleanup helper.
        ///</summary>
        public void Dispose() {
            // Runs the Finalize cleanup directly, then tells the garbage collector not to finalize
            // this object later, so the cleanup does not run a second time.
            this.Finalize();
            System.GC.SuppressFinalize(this);
        }
    }
}
