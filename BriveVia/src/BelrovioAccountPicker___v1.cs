/*
 * Exposes a COM account picker control to C# as typed members: account and object ids, a
 * connection string, two bool flags, two show calls and a call that hands back two clause strings.
 * The runtime implements every member by calling into the COM object. It marshals strings as BSTR
 * and bool as VARIANT_BOOL, and it turns a failing HRESULT into an exception. Because no
 * InterfaceType attribute is given, the interface counts as dual: compiled calls go through vtable
 * slots in declaration order, and late-bound calls go by dispatch id.
 */
namespace BriveVia {
    /// <summary>
    /// Imported COM interface whose GUID serves as its interface id in QueryInterface. It must stay
    /// equal to the id the control object supports. Its members and dispatch ids are identical to
    /// BelrovioAccountPicker___v2 and BelrovioAccountPicker___v0, and only the GUID sets it apart.
    /// If the object does not answer to this GUID, a cast to this type throws InvalidCastException.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [System.Runtime.InteropServices.GuidAttribute("374FB32E-26E9-47FA-9E24-9FB6F5137A1C")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface BelrovioAccountPicker___v1 {
        
        /// <summary>
        /// The vtable layout follows the order written here. IUnknown and IDispatch fill slots 0 to
        /// 6, so this getter sits at slot 7 and its setter at slot 8. Reordering, adding or
        /// deleting anything above the end moves every slot after it, and early-bound calls then
        /// reach the wrong method.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1745027081)]
        string AccountPossibleParentIDs {
            [System.Runtime.InteropServices.DispIdAttribute(1745027081)]
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get ;
            // Sharing dispatch id 1745027081 with the getter is expected; a late-bound caller
            // selects get or put through the invoke flags, not through a separate id.
            [System.Runtime.InteropServices.DispIdAttribute(1745027081)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            set ;
        }
        
        /// <summary>
        /// This id is one below AccountPossibleParentIDs. The property ids step down by one through
        /// OLEConnectionString at 1745027072, and each has to equal the control's own id for
        /// late-bound calls to find it.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1745027080)]
        string AccountPossibleIDs {
            // The marshaller builds a managed string from the returned BSTR and releases the BSTR.
            // If the control returns a null BSTR, the result is null, not an empty string.
            [System.Runtime.InteropServices.DispIdAttribute(1745027080)]
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get ;
            // A null managed string is sent as a null BSTR, so the control sees no string rather
            // than a zero-length one.
            [System.Runtime.InteropServices.DispIdAttribute(1745027080)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            set ;
        }
        
        /// <summary>
        /// A 32-bit int crosses both ways with no conversion, which is why no MarshalAs attribute
        /// appears.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1745027079)]
        int AccountID {
            [System.Runtime.InteropServices.DispIdAttribute(1745027079)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get ;
            // The body comes from the runtime through InternalCall. Since PreserveSig is not set,
            // an error HRESULT from the control becomes an exception at this call site.
            [System.Runtime.InteropServices.DispIdAttribute(1745027079)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set ;
        }
        
        /// <summary>
        /// First of three ClassID and ObjectID pairs numbered 1 to 3, matched by ObjectDesc1 to
        /// ObjectDesc3 further down; each member has its own dispatch id.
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
        /// ClassID2 at 1745027076 follows ObjectID1 at 1745027077, so the id run interleaves the
        /// pairs in the same way as the declarations.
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
        /// No member of the interface refers to another, so this side does nothing to keep ClassID3
        /// and ObjectID3 in step.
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
        /// This is the end of the descending property run, at 1745027072. The connection string is
        /// passed as a BSTR, and nothing on this side checks it.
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
        /// Nothing goes in and nothing comes back, so the only way this call reports failure is by
        /// throwing from a failing HRESULT. Its dispatch id, 1610809357, belongs to a range apart
        /// from the properties.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809357)]
        void ShowInitially();
        
        /// <summary>
        /// The first three parameters are input only. Both ref strings are marked In and Out, so C#
        /// needs them assigned before the call and the control sees those values. After return,
        /// each holds whatever BSTR the control wrote, and that may be null.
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
        /// FrameCaption travels in both directions, so the variable passed in can come back changed
        /// or null once the call returns.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809363)]
        void ShowInitiallyWithCaption(
                        [System.Runtime.InteropServices.InAttribute()]
                        [System.Runtime.InteropServices.OutAttribute()]
                        [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
                                ref string FrameCaption);
        
        /// <summary>
        /// With no MarshalAs, a bool on a COM interface is a VARIANT_BOOL. True goes out as -1 and
        /// false as 0, and any nonzero value returned reads as true.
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
        /// Its dispatch id, 1073938465, lies apart from the run of the other properties but must
        /// still match the control. It is marshalled as VARIANT_BOOL like Enabled.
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
        /// Has no setter, so C# code cannot assign it. The ids of ObjectDesc1, ObjectDesc2 and
        /// ObjectDesc3 are 1745027095, 1745027094 and 1745027093, one run above Enabled at
        /// 1745027092.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1745027095)]
        string ObjectDesc1 {
            [System.Runtime.InteropServices.DispIdAttribute(1745027095)]
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get ;
        }
        
        /// <summary>
        /// Read-only, and numbered 2 to line up by name with ClassID2 and ObjectID2.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1745027094)]
        string ObjectDesc2 {
            [System.Runtime.InteropServices.DispIdAttribute(1745027094)]
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get ;
        }
        
        /// <summary>
        /// Being last, this is the only place where a new member can be added without moving any
        /// existing vtable slot.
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
