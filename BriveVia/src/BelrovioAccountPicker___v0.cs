/*
 * Gives managed code a typed handle on a COM account picker control. Through it the code sets and
 * reads account and object ids, a connection string and two flags, shows the control, and reads
 * back two clause strings from GetWhereClause. No member has a body: the runtime forwards each
 * call to the COM object, converting strings to and from BSTR and bool as VARIANT_BOOL, and throws
 * when the control returns a failing HRESULT. With no InterfaceType attribute the interface is
 * treated as dual, so early-bound calls use vtable slots in declaration order and late-bound calls
 * use the dispatch ids.
 */
namespace BriveVia {
    /// <summary>
    /// Imported COM interface. Its GUID is the interface id that QueryInterface asks for, so it has
    /// to match what the control object supports. The member list and dispatch ids are the same as
    /// in BelrovioAccountPicker___v2 and BelrovioAccountPicker___v1, with only the GUID differing.
    /// A cast to this type throws InvalidCastException when the object lacks this interface.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [System.Runtime.InteropServices.GuidAttribute("0D06777F-319C-4D4D-80C2-30DA5A081773")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface BelrovioAccountPicker___v0 {
        
        /// <summary>
        /// Declaration order is binding for early-bound calls. Slots 0 to 6 belong to IUnknown and
        /// IDispatch, so this getter takes slot 7, its setter slot 8, and AccountPossibleIDs starts
        /// at slot 9. Inserting, removing or moving any member or accessor shifts every later slot
        /// and sends calls to the wrong method.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1745027081)]
        string AccountPossibleParentIDs {
            // Getter and setter carry the same dispatch id, and IDispatch tells them apart by the
            // property-get or property-put invoke flag, so the id must stay shared between them.
            [System.Runtime.InteropServices.DispIdAttribute(1745027081)]
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get ;
            // The managed string is turned into a BSTR for the duration of the call, and a null
            // string reaches the control as a null BSTR, not as an empty one.
            [System.Runtime.InteropServices.DispIdAttribute(1745027081)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            set ;
        }
        
        /// <summary>
        /// The property dispatch ids count down in steps of one, from 1745027081 on
        /// AccountPossibleParentIDs to 1745027072 on OLEConnectionString. Each must equal the id
        /// the control reports, or late-bound access misses the member.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1745027080)]
        string AccountPossibleIDs {
            // The marshaller converts the returned BSTR into a managed string and frees it. A null
            // BSTR from the control comes back as null, so callers can receive null as well as an
            // empty string.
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
        /// A plain 32-bit int in both directions, so no MarshalAs is needed and the value crosses
        /// unchanged.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1745027079)]
        int AccountID {
            // InternalCall means the runtime supplies the body, which here is the COM call.
            // Because the signatures are not PreserveSig, the HRESULT is hidden and a failure
            // surfaces as an exception rather than a return value.
            [System.Runtime.InteropServices.DispIdAttribute(1745027079)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get ;
            [System.Runtime.InteropServices.DispIdAttribute(1745027079)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set ;
        }
        
        /// <summary>
        /// ClassID1 and ObjectID1 open three numbered pairs, ClassID1 to ClassID3 and ObjectID1 to
        /// ObjectID3, each with its own dispatch id; ObjectDesc1 to ObjectDesc3 further down use
        /// the same numbering.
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
        
        /// <summary>
        /// Dispatch id 1745027077 lies between ClassID1 at 1745027078 and ClassID2 at 1745027076,
        /// so the pairs interleave in the id run just as they do in declaration order.
        /// </summary>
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
        /// The interface ties no member to another, so nothing here keeps ClassID3 and ObjectID3
        /// consistent with each other.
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
        /// This holds the lowest id of the property run, 1745027072. The string crosses as a BSTR,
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
        /// Takes no arguments and returns nothing, so an exception from a failing HRESULT is the
        /// only sign that the call did not succeed. Its dispatch id, 1610809357, lies in a separate
        /// range from the properties.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809357)]
        void ShowInitially();
        
        /// <summary>
        /// AccountID, ClassID and ViewMinor go in only. The two ref strings are In and Out, so C#
        /// requires both to be assigned before the call and the control receives those starting
        /// values. After return, each variable holds the BSTR the control wrote back, which may be
        /// null.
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
        /// FrameCaption is in/out like the GetWhereClause strings, so after the call the caller's
        /// variable may hold a different string or null.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809363)]
        void ShowInitiallyWithCaption(
                        [System.Runtime.InteropServices.InAttribute()]
                        [System.Runtime.InteropServices.OutAttribute()]
                        [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
                                ref string FrameCaption);
        
        /// <summary>
        /// In a COM interface, bool marshals as VARIANT_BOOL by default. True is sent as -1 and
        /// false as 0, and any nonzero value the control returns reads as true.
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
        /// Dispatch id 1073938465 lies outside the run the other properties use, yet it must still
        /// match the control exactly. The VARIANT_BOOL rule described for Enabled applies here too.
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
        /// Getter only, so assigning this from C# fails to compile. The three descriptions count
        /// down 1745027095, 1745027094, 1745027093 from ObjectDesc1 to ObjectDesc3, just above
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
        /// Read-only like ObjectDesc1, and it carries the same number 2 as ClassID2 and ObjectID2.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1745027094)]
        string ObjectDesc2 {
            [System.Runtime.InteropServices.DispIdAttribute(1745027094)]
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get ;
        }
        
        /// <summary>
        /// This is the last member, so a member added after it takes the next free vtable slot.
        /// Appending here is the one change that leaves every existing slot in place.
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
