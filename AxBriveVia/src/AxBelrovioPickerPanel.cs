/*
 * Wraps a COM picker panel control in an AxHost so a Windows Forms form can host it, exposing the
 * control's properties, methods and events with .NET types. AxHost calls AttachInterfaces to cast
 * the created control into ocx. Every property accessor and every forwarding method checks ocx
 * first and throws InvalidActiveXStateException while it is null. CreateSink connects an event
 * multicaster to the control's source interface through a connection point cookie, and DetachSink
 * disconnects it. The internal Raise methods fire the public .NET events and do nothing when no
 * handler is attached. Colors and fonts are converted between OLE and System.Drawing forms on each
 * get and set, and two small classes carry the key event arguments.
 */
namespace AxBriveVia
{


using System;
using System.Drawing;
using System.Windows.Forms;
using System.Runtime.InteropServices;
using System.ComponentModel;
using System.Security.Permissions;


/// <summary>
/// The CLSID here matches the string given to the base constructor, which AxHost uses to create the
/// COM control. DefaultEvent makes the designer wire ClickEvent when the control is double-clicked.
/// </summary>
[ClsidAttribute("{461426ed-ee49-46ef-b6ae-6e559b4ce875}")]
[DesignTimeVisible(true)]
[DefaultEvent("ClickEvent")]
public class AxBelrovioPickerPanel : AxHost
{
    /// <summary>
    /// The control's call interface. It is null until AttachInterfaces succeeds and stays null if
    /// the cast there fails, which makes every wrapper member throw.
    /// </summary>
    private BriveVia._BelrovioPickerPanel ocx;


    /// <summary>
    /// Receives the control's events once CreateSink has connected it; it is given this wrapper as
    /// its owner.
    /// </summary>
    private AxBelrovioPickerPanelEventMulticaster eventMulticaster;

    /// <summary>
    /// Handle for the event connection made in CreateSink. DetachSink disconnects through it, and
    /// it stays null if CreateSink failed.
    /// </summary>
    private AxHost.ConnectionPointCookie cookie;



    /// <summary>
    /// Only the CLSID is passed here; the COM object is not available yet, and ocx stays null until
    /// AttachInterfaces runs.
    /// </summary>
    public AxBelrovioPickerPanel() : base("461426ed-ee49-46ef-b6ae-6e559b4ce875")
    {
    }



    /// <summary>
    /// Read-only: there is no setter, so the value comes only from the control. Hidden keeps the
    /// designer from writing this property into generated code, as it does for every property in
    /// this class.
    /// </summary>
    [DispIdAttribute(1745027099)]
    [DesignerSerializationVisibility (DesignerSerializationVisibility.Hidden)]
    public virtual string UserName
    {
        get { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("UserName", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.UserName; 
        }
    }

    /// <summary>
    /// The setter forwards straight to the control with no range check, so any int value reaches
    /// it.
    /// </summary>
    [DispIdAttribute(1745027098)]
    [DesignerSerializationVisibility (DesignerSerializationVisibility.Hidden)]
    public virtual int userID
    {
        get { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("userID", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.userID; 
        }
        set { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("userID", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.userID = value;
        }
    }

    /// <summary>
    /// Read-only like UserName; assigning to it does not compile.
    /// </summary>
    [DispIdAttribute(1745027097)]
    [DesignerSerializationVisibility (DesignerSerializationVisibility.Hidden)]
    public virtual string SysUserName
    {
        get { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("SysUserName", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.SysUserName; 
        }
    }

    /// <summary>
    /// Typed as object, so callers must check the runtime type, and allow for null, before using
    /// the value.
    /// </summary>
    [DispIdAttribute(1745027096)]
    [DesignerSerializationVisibility (DesignerSerializationVisibility.Hidden)]
    public virtual object PositionName
    {
        get { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("PositionName", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.PositionName; 
        }
    }

    [DispIdAttribute(1745027095)]
    [DesignerSerializationVisibility (DesignerSerializationVisibility.Hidden)]
    public virtual string UserTitle
    {
        get { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("UserTitle", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.UserTitle; 
        }
    }

    /// <summary>
    /// A short of 16 bits; a value outside -32768 to 32767 cannot be stored, and an int needs an
    /// explicit cast at the call site.
    /// </summary>
    [DispIdAttribute(1745027094)]
    [DesignerSerializationVisibility (DesignerSerializationVisibility.Hidden)]
    public virtual short SelectedButton
    {
        get { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("SelectedButton", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.SelectedButton; 
        }
        set { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("SelectedButton", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.SelectedButton = value;
        }
    }

    [DispIdAttribute(1745027092)]
    [DesignerSerializationVisibility (DesignerSerializationVisibility.Hidden)]
    public virtual string ViewMajor
    {
        get { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("ViewMajor", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.ViewMajor; 
        }
        set { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("ViewMajor", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.ViewMajor = value;
        }
    }

    [DispIdAttribute(1745027091)]
    [DesignerSerializationVisibility (DesignerSerializationVisibility.Hidden)]
    public virtual bool IsNull
    {
        get { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("IsNull", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.IsNull; 
        }
        set { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("IsNull", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.IsNull = value;
        }
    }

    [DispIdAttribute(1745027090)]
    [DesignerSerializationVisibility (DesignerSerializationVisibility.Hidden)]
    public virtual string ViewMinor
    {
        get { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("ViewMinor", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.ViewMinor; 
        }
        set { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("ViewMinor", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.ViewMinor = value;
        }
    }

    [DispIdAttribute(1745027089)]
    [DesignerSerializationVisibility (DesignerSerializationVisibility.Hidden)]
    public virtual int OurCorporation
    {
        get { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("OurCorporation", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.OurCorporation; 
        }
        set { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("OurCorporation", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.OurCorporation = value;
        }
    }

    /// <summary>
    /// The string is handed to the control as is; this wrapper neither checks nor keeps a copy of
    /// it.
    /// </summary>
    [DispIdAttribute(1745027088)]
    [DesignerSerializationVisibility (DesignerSerializationVisibility.Hidden)]
    public virtual string OLEConnectionString
    {
        get { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("OLEConnectionString", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.OLEConnectionString; 
        }
        set { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("OLEConnectionString", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.OLEConnectionString = value;
        }
    }

    [DispIdAttribute(1745027087)]
    [DesignerSerializationVisibility (DesignerSerializationVisibility.Hidden)]
    public virtual int PositionID
    {
        get { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("PositionID", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.PositionID; 
        }
        set { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("PositionID", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.PositionID = value;
        }
    }

    [DispIdAttribute(1745027086)]
    [DesignerSerializationVisibility (DesignerSerializationVisibility.Hidden)]
    public virtual string EmployeeName
    {
        get { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("EmployeeName", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.EmployeeName; 
        }
        set { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("EmployeeName", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.EmployeeName = value;
        }
    }

    [DispIdAttribute(1745027085)]
    [DesignerSerializationVisibility (DesignerSerializationVisibility.Hidden)]
    public virtual int EmployeeID
    {
        get { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("EmployeeID", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.EmployeeID; 
        }
        set { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("EmployeeID", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.EmployeeID = value;
        }
    }

    [DispIdAttribute(1745027084)]
    [DesignerSerializationVisibility (DesignerSerializationVisibility.Hidden)]
    public virtual int ID
    {
        get { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("ID", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.ID; 
        }
        set { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("ID", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.ID = value;
        }
    }

    /// <summary>
    /// Prefixed with Ctl because Control already has BackColor; this one reads the hosted control's
    /// own BackColor. The getter turns the OLE color value into a Color with GetColorFromOleColor,
    /// and the setter converts back with GetOleColorFromColor. ComAliasName records that the COM
    /// side is a System.UInt32.
    /// </summary>
    [DispIdAttribute(1745027083)]
    [DesignerSerializationVisibility (DesignerSerializationVisibility.Hidden)]
    [ComAliasName("System.UInt32")]
    public virtual System.Drawing.Color CtlBackColor
    {
        get { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("CtlBackColor", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return AxHost.GetColorFromOleColor(ocx.BackColor); 
        }
        set { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("CtlBackColor", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.BackColor = AxHost.GetOleColorFromColor(value);
        }
    }

    /// <summary>
    /// Same conversion as CtlBackColor, applied to the control's ForeColor.
    /// </summary>
    [DispIdAttribute(1745027082)]
    [DesignerSerializationVisibility (DesignerSerializationVisibility.Hidden)]
    [ComAliasName("System.UInt32")]
    public virtual System.Drawing.Color CtlForeColor
    {
        get { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("CtlForeColor", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return AxHost.GetColorFromOleColor(ocx.ForeColor); 
        }
        set { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("CtlForeColor", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.ForeColor = AxHost.GetOleColorFromColor(value);
        }
    }

    /// <summary>
    /// Maps to the hosted control's Enabled; setting it leaves the wrapper's inherited Enabled
    /// property untouched.
    /// </summary>
    [DispIdAttribute(1745027081)]
    [DesignerSerializationVisibility (DesignerSerializationVisibility.Hidden)]
    public virtual bool CtlEnabled
    {
        get { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("CtlEnabled", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.Enabled; 
        }
        set { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("CtlEnabled", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.Enabled = value;
        }
    }

    /// <summary>
    /// The getter builds a System.Drawing.Font from the control's IFont. The setter converts the
    /// Font to an IFont and casts it to stdole.StdFont, which throws InvalidCastException if the
    /// returned object is not a StdFont.
    /// </summary>
    [DispIdAttribute(1745027080)]
    [DesignerSerializationVisibility (DesignerSerializationVisibility.Hidden)]
    [ComAliasName("stdole.StdFont")]
    public virtual System.Drawing.Font CtlFont
    {
        get { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("CtlFont", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return AxHost.GetFontFromIFont(ocx.Font); 
        }
        set { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("CtlFont", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.Font = (stdole.StdFont)AxHost.GetIFontFromFont(value);
        }
    }

    [DispIdAttribute(1745027079)]
    [DesignerSerializationVisibility (DesignerSerializationVisibility.Hidden)]
    public virtual bool JustShowName
    {
        get { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("JustShowName", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.JustShowName; 
        }
        set { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("JustShowName", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.JustShowName = value;
        }
    }

    /// <summary>
    /// The setter only changes the control's Caption; the wrapper's inherited Text is not touched.
    /// </summary>
    [DispIdAttribute(1745027078)]
    [DesignerSerializationVisibility (DesignerSerializationVisibility.Hidden)]
    public virtual string Caption
    {
        get { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("Caption", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.Caption; 
        }
        set { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("Caption", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.Caption = value;
        }
    }

    [DispIdAttribute(1745027077)]
    [DesignerSerializationVisibility (DesignerSerializationVisibility.Hidden)]
    public virtual int ParentID
    {
        get { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("ParentID", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.ParentID; 
        }
        set { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("ParentID", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.ParentID = value;
        }
    }

    [DispIdAttribute(1745027076)]
    [DesignerSerializationVisibility (DesignerSerializationVisibility.Hidden)]
    public virtual string Description
    {
        get { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("Description", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.Description; 
        }
        set { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("Description", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.Description = value;
        }
    }

    [DispIdAttribute(1745027075)]
    [DesignerSerializationVisibility (DesignerSerializationVisibility.Hidden)]
    public virtual string Alt
    {
        get { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("Alt", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.Alt; 
        }
        set { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("Alt", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.Alt = value;
        }
    }

    /// <summary>
    /// Passed to the control unchanged; no quoting or validation happens here, and the same holds
    /// for WhereClauseOfTree.
    /// </summary>
    [DispIdAttribute(1745027074)]
    [DesignerSerializationVisibility (DesignerSerializationVisibility.Hidden)]
    public virtual string WhereClauseOfList
    {
        get { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("WhereClauseOfList", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.WhereClauseOfList; 
        }
        set { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("WhereClauseOfList", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.WhereClauseOfList = value;
        }
    }

    [DispIdAttribute(1745027073)]
    [DesignerSerializationVisibility (DesignerSerializationVisibility.Hidden)]
    public virtual string WhereClauseOfTree
    {
        get { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("WhereClauseOfTree", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.WhereClauseOfTree; 
        }
        set { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("WhereClauseOfTree", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.WhereClauseOfTree = value;
        }
    }

    /// <summary>
    /// Exposed as bool, unlike Control.RightToLeft, which is the RightToLeft enum, so it is kept as
    /// a separate Ctl property.
    /// </summary>
    [DispIdAttribute(1745027072)]
    [DesignerSerializationVisibility (DesignerSerializationVisibility.Hidden)]
    public virtual bool CtlRightToLeft
    {
        get { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("CtlRightToLeft", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.RightToLeft; 
        }
        set { 
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("CtlRightToLeft", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.RightToLeft = value;
        }
    }


    /// <summary>
    /// Named with an Event suffix because Control already declares Click; DblClick and Change do
    /// not clash and keep their names.
    /// </summary>
    public event System.EventHandler ClickEvent;
    public event System.EventHandler DblClick;
    /// <summary>
    /// KeyPressEvent and KeyDownEvent likewise avoid Control.KeyPress and Control.KeyDown and use
    /// their own delegate types; their argument classes are declared after this class.
    /// </summary>
    public event __BelrovioPickerPanel_KeyPressEventHandler KeyPressEvent;
    public event __BelrovioPickerPanel_KeyDownEventHandler KeyDownEvent;
    public event System.EventHandler Change;
/// <summary>
/// Declared virtual without override, so it hides Control.Refresh: a call through a Control
/// reference runs the inherited method, not this one.
/// </summary>
public virtual void Refresh ()
{
    if ((ocx == null))
    {
        throw new AxHost.InvalidActiveXStateException("Refresh", AxHost.ActiveXInvokeKind.MethodInvoke);
    }
    this.ocx.Refresh();
}
public virtual void AllRefresh ()
{
    if ((ocx == null))
    {
        throw new AxHost.InvalidActiveXStateException("AllRefresh", AxHost.ActiveXInvokeKind.MethodInvoke);
    }
    this.ocx.AllRefresh();
}
/// <summary>
/// Forwards the call as is. Any COM exception from the control reaches the caller, since no
/// forwarding method here catches it.
/// </summary>
public virtual void InitializeListBox ()
{
    if ((ocx == null))
    {
        throw new AxHost.InvalidActiveXStateException("InitializeListBox", AxHost.ActiveXInvokeKind.MethodInvoke);
    }
    this.ocx.InitializeListBox();
}
/// <summary>
/// Returns the control's result as object; the wrapper does not interpret it.
/// </summary>
public virtual System.Object SetNull ()
{
    if ((ocx == null))
    {
        throw new AxHost.InvalidActiveXStateException("SetNull", AxHost.ActiveXInvokeKind.MethodInvoke);
    }
    return this.ocx.SetNull();
}
/// <summary>
/// ID is passed by reference, so any value the control writes into it reaches the caller's variable
/// after the call.
/// </summary>
public virtual System.Object SetCustomID (ref  int ID)
{
    // Checked before ID is passed on, so when ocx is null the caller's ID is left as it was.
    if ((ocx == null))
    {
        throw new AxHost.InvalidActiveXStateException("SetCustomID", AxHost.ActiveXInvokeKind.MethodInvoke);
    }
    return this.ocx.SetCustomID(ref ID);
}
/// <summary>
/// The multicaster must exist before the cookie is made, since the cookie connects that object to
/// the control. If either step throws, the exception is dropped and no events arrive, but calls to
/// the control still work.
/// </summary>
protected override void CreateSink()
{
    try 
    {
        eventMulticaster = new AxBelrovioPickerPanelEventMulticaster(this);
        // The interface type must be the control's source (event) interface, not the
        // _BelrovioPickerPanel interface used for calls.
        cookie = new AxHost.ConnectionPointCookie(this.ocx, eventMulticaster, typeof(BriveVia.__BelrovioPickerPanel));
    }
    catch (System.Exception)
    {
    }
}
protected override void DetachSink()
{
    try 
    {
        // A null cookie after a failed CreateSink throws here, and the catch swallows it.
        cookie.Disconnect();
    }
    catch (System.Exception)
    {
    }
}
/// <summary>
/// AxHost calls this after creating the control. If the control does not implement
/// _BelrovioPickerPanel, the cast throws, the exception is dropped and ocx stays null.
/// </summary>
protected override void AttachInterfaces()
{
    try 
    {
        this.ocx = (BriveVia._BelrovioPickerPanel)this.GetOcx();
    }
    catch (System.Exception)
    {
    }
}
/// <summary>
/// Internal, so only code in this assembly can raise the event; with no subscribers the call does
/// nothing. sender is passed through unchanged, so it need not be this wrapper.
/// </summary>
internal void RaiseOnClickEvent(System.Object sender, System.EventArgs e)
{
    if (this.ClickEvent != null)
    {
        this.ClickEvent(sender, e);
    }
}
internal void RaiseOnDblClick(System.Object sender, System.EventArgs e)
{
    if (this.DblClick != null)
    {
        this.DblClick(sender, e);
    }
}
/// <summary>
/// The same args object reaches each handler in turn, so a change one handler makes to keyAscii is
/// seen by later handlers.
/// </summary>
internal void RaiseOnKeyPressEvent(System.Object sender, __BelrovioPickerPanel_KeyPressEvent e)
{
    if (this.KeyPressEvent != null)
    {
        this.KeyPressEvent(sender, e);
    }
}
internal void RaiseOnKeyDownEvent(System.Object sender, __BelrovioPickerPanel_KeyDownEvent e)
{
    if (this.KeyDownEvent != null)
    {
        this.KeyDownEvent(sender, e);
    }
}
internal void RaiseOnChange(System.Object sender, System.EventArgs e)
{
    if (this.Change != null)
    {
        this.Change(sender, e);
    }
}

}



/// <summary>
/// Argument carrier for KeyPressEvent, holding the key as a short in a public, writable field.
/// </summary>
public class __BelrovioPickerPanel_KeyPressEvent
{




    public short keyAscii;

    public __BelrovioPickerPanel_KeyPressEvent (short keyAscii)
    {
        this.keyAscii = keyAscii;
    }


}



/// <summary>
/// Argument carrier for KeyDownEvent: the key code and the shift value, both shorts, copied from
/// the constructor into public fields.
/// </summary>
public class __BelrovioPickerPanel_KeyDownEvent
{




    public short keyCode;

    public short shift;

    public __BelrovioPickerPanel_KeyDownEvent (short keyCode, short shift)
    {
        this.keyCode = keyCode;
        this.shift = shift;
    }
}


}
