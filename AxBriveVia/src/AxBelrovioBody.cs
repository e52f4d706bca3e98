/*
 * Hosts a COM control in Windows Forms through AxHost and forwards one method, DoXPStyle, to it.
 * AttachInterfaces fills ocx from the created control, and CreateSink and DetachSink connect and
 * disconnect its event interface. Each of the three swallows any exception, so a failed cast
 * leaves ocx null and DoXPStyle then throws InvalidActiveXStateException.
 */
namespace AxBriveVia
{
using System;
using System.Windows.Forms;
using System.ComponentModel;
using System.Security.Permissions;


[AxHost.ClsidAttribute("{226bec84-4c4d-4df1-8881-ee3c39f24fed}")]
[DesignTimeVisible(true)]
public class AxBelrovioBody : AxHost
{
    private BriveVia._BelrovioBody ocx;


    private AxBelrovioBodyEventMulticaster eventMulticaster;

    private AxHost.ConnectionPointCookie cookie;
    public AxBelrovioBody() : base("226bec84-4c4d-4df1-8881-ee3c39f24fed")
    {
    }


public virtual void DoXPStyle (ref  int hwnd)
{
    if ((ocx == null))
    {
        throw new AxHost.InvalidActiveXStateException("DoXPStyle", AxHost.ActiveXInvokeKind.MethodInvoke);
    }
    this.ocx.DoXPStyle(ref hwnd);
}
protected override void CreateSink()
{
    try 
    {
        eventMulticaster = new AxBelrovioBodyEventMulticaster(this);
        cookie = new AxHost.ConnectionPointCookie(this.ocx, eventMulticaster, typeof(BriveVia.__BelrovioBody));
    }
    catch (System.Exception)
    {
    }
}
protected override void DetachSink()
{
    try 
    {
        // If CreateSink failed, cookie is still null here; the resulting exception is caught and
        // ignored.
        cookie.Disconnect();
    }
    catch (System.Exception)
    {
    }
}
protected override void AttachInterfaces()
{
    try 
    {
        this.ocx = (BriveVia._BelrovioBody)this.GetOcx();
    }
    catch (System.Exception)
    {
    }
}

}

}
