/*
 * Forwards date-control events arriving through the BriveVia.__BelrovioDate interface to the
 * owning AxBelrovioDate by calling its Raise methods, with the parent as sender. Arguments are
 * wrapped in event objects, and after the handlers run, any ref argument is overwritten with the
 * object's field so handler edits return to the caller.
 */
namespace AxBriveVia;

public class __BelrovioDate_DateErrorEvent
{
    /// <summary>
    /// Public and writable so a handler can replace the text that DateError hands back.
    /// </summary>
    public string message;

    public __BelrovioDate_DateErrorEvent(string message)
    {
        this.message = message;
    }
}

/// <summary>
/// With ClassInterfaceType.None, COM sees only the implemented interface, not a generated class
/// interface.
/// </summary>
[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
public class AxBelrovioDateEventMulticaster : BriveVia.__BelrovioDate
{
    AxBelrovioDate parent;
    public AxBelrovioDateEventMulticaster(AxBelrovioDate parent)
    {
        this.parent = parent;
    }
    public virtual void KeyDown(ref short keyCode, ref short shift)
    {
        var e = new __BelrovioDate_KeyDownEvent(keyCode, shift);
        this.parent.RaiseOnKeyDownEvent(this.parent, e);
        // Copying back after raising lets a handler change or clear the key code and shift.
        keyCode = e.keyCode;
        shift = e.shift;
    }
    public virtual void KeyPress(ref short keyAscii)
    {
        var e = new __BelrovioDate_KeyPressEvent(keyAscii);
        this.parent.RaiseOnKeyPressEvent(this.parent, e);
        keyAscii = e.keyAscii;
    }
    public virtual void KeyUp(ref short keyCode, ref short shift)
    {
        var e = new __BelrovioDate_KeyUpEvent(keyCode, shift);
        this.parent.RaiseOnKeyUpEvent(this.parent, e);
        keyCode = e.keyCode;
        shift = e.shift;
    }
    public virtual void Changed()
    {
        // Changed and DblClick carry no data, so plain EventArgs is passed.
        var e = new System.EventArgs();
        this.parent.RaiseOnChanged(this.parent, e);
    }
    public virtual void DateError(ref string message)
    {
        var e = new __BelrovioDate_DateErrorEvent(message);
        this.parent.RaiseOnDateError(this.parent, e);
        message = e.message;
    }
    public virtual void DblClick()
    {
        var e = new System.EventArgs();
        this.parent.RaiseOnDblClick(this.parent, e);
    }
}
