/*
 * Lets C# drive a COM account picker control: it reads and writes account and object ids, a
 * connection string and two flags, shows the control with or without a caption, and collects two
 * clause strings. Members have no managed body; the runtime makes the COM call, converts strings
 * through BSTR and bool through VARIANT_BOOL, and throws when an HRESULT reports failure. Without
 * an InterfaceType attribute the interface is taken as dual, so vtable slot order follows
 * declaration order for early-bound calls. Late-bound calls use the dispatch ids instead.
 */
namespace BriveVia {
    /// <summary>
    /// Imported COM interface. The runtime uses this GUID as the interface id in QueryInterface, so
    /// it must stay equal to the one the control object answers to. Members and dispatch ids match
    /// BelrovioAccountPicker___v1 and BelrovioAccountPicker___v0 exactly; only the GUID differs.
    /// Casting a control object to this type throws InvalidCastException if the object does not
    /// support this GUID.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [System.Runtime.InteropServices.GuidAttribute("33FE587E-A4E9-43A6-8DC6-13BE6E04D0A5")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface BelrovioAccountPicker___v2 {
        
        /// <summary>
        /// Member order defines the vtable. After the seven IUnknown and IDispatch slots (0 to 6),
        /// this getter is slot 7, its setter slot 8, and the AccountPossibleIDs getter slot 9. Any
        /// reordering, insertion or removal before the end shifts the later slots and misroutes
        /// early-bound calls.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1745027081)]
        string AccountPossibleParentIDs {
            // The getter uses the same dispatch id as the setter. IDispatch separates them by
            // invoke flag, so both accessors must keep 1745027081.
            [System.Runtime.InteropServices.DispIdAttribute(1745027081)]
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get ;
            // For the call, the managed value is converted to a BSTR. Passing null gives the
            // control a null BSTR, which differs from an empty string.
            [System.Runtime.InteropServices.DispIdAttribute(1745027081)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            set ;
        }
        
        /// <summary>
        /// Property dispatch ids step down by one from 1745027081 to 1745027072, and this one is
        /// 1745027080. A mismatch with the control's id breaks late-bound access to the member.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1745027080)]
        string AccountPossibleIDs {
            // The returned BSTR is converted into a managed string and freed by the marshaller. A
            // null BSTR becomes null, so callers may get null as well as an empty string.
            [System.Runtime.InteropServices.DispIdAttribute(1745027080)]
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get ;
            [System.Runtime.InteropServices.DispIdAttribute(1745027080)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            set ;
        }
        
        /// <summary>
        /// The int crosses as a 32-bit value with no conversion, so no MarshalAs is needed.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1745027079)]
        int AccountID {
            [System.Runtime.InteropServices.DispIdAttribute(1745027079)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get ;
            // InternalCall leaves the body to the runtime, which makes the COM call. Because
            // PreserveSig is absent, a failing HRESULT is raised here as an exception instead of
            // being returned.
            [System.Runtime.InteropServices.DispIdAttribute(1745027079)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set ;
        }
        
        /// <summary>
        /// Starts three numbered pairs, ClassID1 to ClassID3 with ObjectID1 to ObjectID3, each with
        /// a distinct dispatch id; ObjectDesc1 to ObjectDesc3 reuse the numbering.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1745027078)]
        int ClassID1 {
            [System.Runtime.InteropServices.DispIdAttribute(1745027078)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get ;
            [System.Runtime.InteropServices.DispIdAttribute(1745027078)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set ;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(1745027077)]
        int ObjectID1 {
            [System.Runtime.InteropServices.DispIdAttribute(1745027077)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get ;
            [System.Runtime.InteropServices.DispIdAttribute(1745027077)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set ;
        }
        
        /// <summary>
        /// With ObjectID1 at 1745027077 and this at 1745027076, the id run alternates class and
        /// object ids in the same pattern as the declarations.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1745027076)]
        int ClassID2 {
            [System.Runtime.InteropServices.DispIdAttribute(1745027076)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get ;
            [System.Runtime.InteropServices.DispIdAttribute(1745027076)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set ;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(1745027075)]
        int ObjectID2 {
            [System.Runtime.InteropServices.DispIdAttribute(1745027075)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get ;
            [System.Runtime.InteropServices.DispIdAttribute(1745027075)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set ;
        }
        
        /// <summary>
        /// The interface links no member to another, so nothing declared here keeps ClassID3
        /// consistent with ObjectID3.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1745027074)]
        int ClassID3 {
            [System.Runtime.InteropServices.DispIdAttribute(1745027074)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get ;
            [System.Runtime.InteropServices.DispIdAttribute(1745027074)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set ;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(1745027073)]
        int ObjectID3 {
            [System.Runtime.InteropServices.DispIdAttribute(1745027073)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get ;
            [System.Runtime.InteropServices.DispIdAttribute(1745027073)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set ;
        }
        
        /// <summary>
        /// At 1745027072, this is the bottom of the property id run. The string crosses as a BSTR,
        /// and nothing on this side checks its content.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1745027072)]
        string OLEConnectionString {
            [System.Runtime.InteropServices.DispIdAttribute(1745027072)]
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get ;
            [System.Runtime.InteropServices.DispIdAttribute(1745027072)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            set ;
        }
        
        /// <summary>
        /// With no parameters and no return value, the caller learns of failure only through an
        /// exception from a failing HRESULT. Dispatch id 1610809357 is drawn from a different range
        /// than the properties.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809357)]
        void ShowInitially();
        
        /// <summary>
        /// AccountID, ClassID and ViewMinor are inputs only. WhereClauseOfTree and
        /// WhereClauseOfList are In and Out refs, so they must be assigned before the call and
        /// their values reach the control. On return, each is replaced by the BSTR the control
        /// wrote, possibly null.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809359)]
        void GetWhereClause(
                        [System.Runtime.InteropServices.InAttribute()]
                        int AccountID, 
                        [System.Runtime.InteropServices.InAttribute()]
                        int ClassID, 
                        [System.Runtime.InteropServices.InAttribute()]
                        [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
                        string ViewMinor, 
                        [System.Runtime.InteropServices.InAttribute()]
                        [System.Runtime.InteropServices.OutAttribute()]
                        [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
                        ref string WhereClauseOfTree, 
                        [System.Runtime.InteropServices.InAttribute()]
                        [System.Runtime.InteropServices.OutAttribute()]
                        [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
                                ref string WhereClauseOfList);
        
        /// <summary>
        /// The caption is passed in and copied back out, so the caller's variable may hold a new
        /// string or null when the call returns.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809363)]
        void ShowInitiallyWithCaption(
                        [System.Runtime.InteropServices.InAttribute()]
                        [System.Runtime.InteropServices.OutAttribute()]
                        [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
                                ref string FrameCaption);
        
        /// <summary>
        /// bool marshals as VARIANT_BOOL on COM interfaces by default. True crosses as -1 and false
        /// as 0, and any nonzero value coming back is read as true.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1745027092)]
        bool Enabled {
            [System.Runtime.InteropServices.DispIdAttribute(1745027092)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get ;
            [System.Runtime.InteropServices.DispIdAttribute(1745027092)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set ;
        }
        
        /// <summary>
        /// Its id, 1073938465, is outside the run used by the other properties but still has to
        /// equal the control's id. It is marshalled as VARIANT_BOOL, as Enabled is.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1073938465)]
        bool SetManually {
            [System.Runtime.InteropServices.DispIdAttribute(1073938465)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get ;
            [System.Runtime.InteropServices.DispIdAttribute(1073938465)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set ;
        }
        
        /// <summary>
        /// No setter is declared, so assigning this from C# does not compile. The description ids
        /// are 1745027095, 1745027094 and 1745027093 for ObjectDesc1 to ObjectDesc3, directly above
        /// Enabled at 1745027092.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1745027095)]
        string ObjectDesc1 {
            [System.Runtime.InteropServices.DispIdAttribute(1745027095)]
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get ;
        }
        
        /// <summary>
        /// Read-only, and carries the number 2 shared with ClassID2 and ObjectID2.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1745027094)]
        string ObjectDesc2 {
            [System.Runtime.InteropServices.DispIdAttribute(1745027094)]
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get ;
        }
        
        /// <summary>
        /// As the final member, this is followed only by the next free vtable slot, so adding a
        /// member after it is the one change that keeps every existing slot unchanged.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1745027093)]
        string ObjectDesc3 {
            [System.Runtime.InteropServices.DispIdAttribute(1745027093)]
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get ;
        }
    }
}
