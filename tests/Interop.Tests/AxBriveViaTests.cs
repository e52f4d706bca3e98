using System;
using System.Linq.Expressions;
using System.Reflection;
using System.Windows.Forms;
using AxBriveVia;
using Xunit;

namespace Interop.Tests
{
    /// <summary>
    /// The ActiveX wrappers of the BriveVia controls. A COM event the control fires on its source
    /// interface reaches the wrapper's multicaster, comes out as the wrapper's .NET event with the
    /// wrapper as sender, and what the handlers change in the by-reference values goes back to the
    /// control. Members stay closed until the control is attached (which Mono never does).
    /// </summary>
    public class AxBriveViaTests
    {
        // Job: key-down and key-up from every control reach the form's KeyDownEvent/KeyUpEvent
        // handlers (FormExecuter's currency field reads e.keyCode and e.shift), and a key code or
        // shift state the handler rewrites is what the control gets back.
        [Theory]
        [InlineData(typeof(AxBelrovioDate), "KeyDownEvent", "KeyDown")]
        [InlineData(typeof(AxBelrovioDate), "KeyUpEvent", "KeyUp")]
        [InlineData(typeof(AxBelrovioCurrency), "KeyDownEvent", "KeyDown")]
        [InlineData(typeof(AxBelrovioCurrency), "KeyUpEvent", "KeyUp")]
        [InlineData(typeof(AxBelrovioDuration), "KeyDownEvent", "KeyDown")]
        [InlineData(typeof(AxBelrovioEntityPicker), "KeyDownEvent", "KeyDown")]
        [InlineData(typeof(AxBelrovioEntityPicker), "KeyUpEvent", "KeyUp")]
        [InlineData(typeof(AxBelrovioSelector), "KeyDownEvent", "KeyDown")]
        [InlineData(typeof(AxBelrovioSelector), "KeyUpEvent", "KeyUp")]
        [InlineData(typeof(AxBelrovioPickerPanel), "KeyDownEvent", "KeyDown")]
        [InlineData(typeof(AxBelrovioTime), "KeyDownEvent", "KeyDown")]
        public void KeyCodeAndShift_ReachHandler_AndRewrittenKeyGoesBackToControl(Type wrapperType, string eventName, string comEvent)
        {
            Control wrapper = (Control)Activator.CreateInstance(wrapperType);
            object sender = null;
            short seenCode = 0, seenShift = 0;
            Subscribe(wrapper, eventName, (s, e) =>
            {
                sender = s;
                seenCode = (short)Get(e, "keyCode");
                seenShift = (short)Get(e, "shift");
                Set(e, "keyCode", (short)9);
                Set(e, "shift", (short)0);
            });
            object[] args = { (short)13, (short)1 };

            Fire(wrapper, comEvent, args);

            Assert.Same(wrapper, sender);
            Assert.Equal(13, seenCode);
            Assert.Equal(1, seenShift);
            Assert.Equal((short)9, args[0]);
            Assert.Equal((short)0, args[1]);
        }

        // Job: a typed character reaches the form's KeyPressEvent handler, and the character the
        // handler substitutes is what the control enters.
        [Theory]
        [InlineData(typeof(AxBelrovioDate))]
        [InlineData(typeof(AxBelrovioCurrency))]
        [InlineData(typeof(AxBelrovioDuration))]
        [InlineData(typeof(AxBelrovioEntityPicker))]
        [InlineData(typeof(AxBelrovioSelector))]
        [InlineData(typeof(AxBelrovioPickerPanel))]
        [InlineData(typeof(AxBelrovioTime))]
        public void KeyAscii_ReachesHandler_AndSubstitutedCharacterGoesBackToControl(Type wrapperType)
        {
            Control wrapper = (Control)Activator.CreateInstance(wrapperType);
            object sender = null;
            short seen = 0;
            Subscribe(wrapper, "KeyPressEvent", (s, e) =>
            {
                sender = s;
                seen = (short)Get(e, "keyAscii");
                Set(e, "keyAscii", (short)'A');
            });
            object[] args = { (short)'a' };

            Fire(wrapper, "KeyPress", args);

            Assert.Same(wrapper, sender);
            Assert.Equal((short)'a', seen);
            Assert.Equal((short)'A', args[0]);
        }

        // Job: mouse events of the currency field and the button reach MouseDownEvent/
        // MouseMoveEvent/MouseUpEvent handlers with button, shift and position, and the values a
        // handler changes go back to the control.
        [Theory]
        [InlineData(typeof(AxBelrovioCurrency), "MouseDownEvent", "MouseDown")]
        [InlineData(typeof(AxBelrovioCurrency), "MouseMoveEvent", "MouseMove")]
        [InlineData(typeof(AxBelrovioCurrency), "MouseUpEvent", "MouseUp")]
        [InlineData(typeof(AxBelrovioButton), "MouseMoveEvent", "MouseMove")]
        public void MouseButtonShiftAndPosition_ReachHandler_AndChangesGoBackToControl(Type wrapperType, string eventName, string comEvent)
        {
            Control wrapper = (Control)Activator.CreateInstance(wrapperType);
            object sender = null;
            object[] seen = null;
            Subscribe(wrapper, eventName, (s, e) =>
            {
                sender = s;
                seen = new[] { Get(e, "button"), Get(e, "shift"), Get(e, "x"), Get(e, "y") };
                Set(e, "button", (short)2);
                Set(e, "shift", (short)4);
                Set(e, "x", 7.5f);
                Set(e, "y", 8.5f);
            });
            object[] args = { (short)1, (short)0, 10.25f, 20.5f };

            Fire(wrapper, comEvent, args);

            Assert.Same(wrapper, sender);
            Assert.Equal(new object[] { (short)1, (short)0, 10.25f, 20.5f }, seen);
            Assert.Equal(new object[] { (short)2, (short)4, 7.5f, 8.5f }, args);
        }

        // Job: the controls' argument-less events (change, click, double click, account change)
        // reach the form's handlers with the wrapper as sender; FormExecuter hangs its refresh
        // logic on Change/Changed.
        [Theory]
        [InlineData(typeof(AxBelrovioDate), "Changed", "Changed")]
        [InlineData(typeof(AxBelrovioDate), "DblClick", "DblClick")]
        [InlineData(typeof(AxBelrovioCurrency), "Change", "Change")]
        [InlineData(typeof(AxBelrovioCurrency), "ClickEvent", "Click")]
        [InlineData(typeof(AxBelrovioCurrency), "DblClick", "DblClick")]
        [InlineData(typeof(AxBelrovioDuration), "Change", "Change")]
        [InlineData(typeof(AxBelrovioDuration), "DblClick", "DblClick")]
        [InlineData(typeof(AxBelrovioEntityPicker), "Change", "Change")]
        [InlineData(typeof(AxBelrovioEntityPicker), "DblClick", "DblClick")]
        [InlineData(typeof(AxBelrovioAccountPicker), "AccountChanged", "AccountChanged")]
        [InlineData(typeof(AxBelrovioSelector), "Change", "Change")]
        [InlineData(typeof(AxBelrovioSelector), "DblClick", "DblClick")]
        [InlineData(typeof(AxBelrovioPickerPanel), "ClickEvent", "Click")]
        [InlineData(typeof(AxBelrovioPickerPanel), "DblClick", "DblClick")]
        [InlineData(typeof(AxBelrovioPickerPanel), "Change", "Change")]
        [InlineData(typeof(AxBelrovioTime), "Change", "Change")]
        [InlineData(typeof(AxBelrovioTime), "DblClick", "DblClick")]
        [InlineData(typeof(AxBelrovioSearchTextBox), "Change", "Change")]
        [InlineData(typeof(AxBelrovioButton), "ClickEvent", "Click")]
        public void PlainEvent_ReachesHandlerWithWrapperAsSender(Type wrapperType, string eventName, string comEvent)
        {
            Control wrapper = (Control)Activator.CreateInstance(wrapperType);
            object sender = null;
            int calls = 0;
            Subscribe(wrapper, eventName, (s, e) => { sender = s; calls++; });

            Fire(wrapper, comEvent, new object[0]);

            Assert.Equal(1, calls);
            Assert.Same(wrapper, sender);
        }

        // Job: a COM event nobody on the form handles is dropped quietly, and the control keeps
        // its own key code and shift.
        [Theory]
        [InlineData(typeof(AxBelrovioDate))]
        [InlineData(typeof(AxBelrovioCurrency))]
        [InlineData(typeof(AxBelrovioDuration))]
        [InlineData(typeof(AxBelrovioEntityPicker))]
        [InlineData(typeof(AxBelrovioSelector))]
        [InlineData(typeof(AxBelrovioPickerPanel))]
        [InlineData(typeof(AxBelrovioTime))]
        public void EventWithoutHandler_IsDropped_AndControlKeepsItsValues(Type wrapperType)
        {
            Control wrapper = (Control)Activator.CreateInstance(wrapperType);
            object[] args = { (short)13, (short)1 };

            Fire(wrapper, "KeyDown", args);

            Assert.Equal((short)13, args[0]);
            Assert.Equal((short)1, args[1]);
        }

        // Job: the date control's error message reaches the form's DateError handler, and the
        // message the handler leaves (even none) is what the control shows.
        [Theory]
        [InlineData("Enter the date as yyyy/mm/dd")]
        [InlineData(null)]
        public void DateError_MessageReachesHandler_AndHandlersMessageGoesBackToControl(string replacement)
        {
            var wrapper = new AxBelrovioDate();
            object sender = null;
            string seen = null;
            wrapper.DateError += (s, e) => { sender = s; seen = e.message; e.message = replacement; };
            BriveVia.__BelrovioDate source = new AxBelrovioDateEventMulticaster(wrapper);
            string message = "Invalid date";

            source.DateError(ref message);

            Assert.Same(wrapper, sender);
            Assert.Equal("Invalid date", seen);
            Assert.Equal(replacement, message);
        }

        // Job: the account picker's ObjectChange reaches the form's handler with the changed slot,
        // and the index the handler sets goes back to the control.
        [Fact]
        public void AccountPickerObjectChange_IndexReachesHandler_AndHandlersIndexGoesBackToControl()
        {
            var wrapper = new AxBelrovioAccountPicker();
            object sender = null;
            int seen = 0;
            wrapper.ObjectChange += (s, e) => { sender = s; seen = e.index; e.index = 3; };
            BriveVia.__BelrovioAccountPicker source = new AxBelrovioAccountPickerEventMulticaster(wrapper);
            int index = 2;

            source.ObjectChange(ref index);

            Assert.Same(wrapper, sender);
            Assert.Equal(2, seen);
            Assert.Equal(3, index);
        }

        // Job: the members FormExecuter uses on the date, currency, duration and entity fields
        // (and the other wrappers' members) refuse to run before the control is attached instead of
        // failing on a null control.
        [Theory]
        [InlineData(typeof(AxBelrovioDate), "FarsiDate", "get")]
        [InlineData(typeof(AxBelrovioDate), "EnglishDate", "set")]
        [InlineData(typeof(AxBelrovioDate), "Locked", "get")]
        [InlineData(typeof(AxBelrovioDate), "IsNull", "call")]
        [InlineData(typeof(AxBelrovioDate), "SetNull", "call")]
        [InlineData(typeof(AxBelrovioCurrency), "Value", "get")]
        [InlineData(typeof(AxBelrovioCurrency), "Value", "set")]
        [InlineData(typeof(AxBelrovioDuration), "GetDurationValue", "call")]
        [InlineData(typeof(AxBelrovioDuration), "SetDurationValue", "call")]
        [InlineData(typeof(AxBelrovioDuration), "IsNull", "call")]
        [InlineData(typeof(AxBelrovioDuration), "SetNull", "call")]
        [InlineData(typeof(AxBelrovioEntityPicker), "FormID", "get")]
        [InlineData(typeof(AxBelrovioEntityPicker), "FormTypeID", "set")]
        [InlineData(typeof(AxBelrovioEntityPicker), "OLEConnectionString", "set")]
        [InlineData(typeof(AxBelrovioEntityPicker), "SetNull", "call")]
        [InlineData(typeof(AxBelrovioAccountPicker), "AccountID", "get")]
        [InlineData(typeof(AxBelrovioWFDiagram), "ClearShow", "call")]
        public void MemberUsedBeforeControlIsAttached_Throws(Type wrapperType, string member, string use)
        {
            object wrapper = Activator.CreateInstance(wrapperType);

            Exception thrown = Record.Exception(() =>
            {
                try
                {
                    if (use == "call")
                    {
                        MethodInfo method = wrapperType.GetMethod(member);
                        object[] args = Array.ConvertAll(method.GetParameters(), p => Activator.CreateInstance(p.ParameterType.IsByRef ? p.ParameterType.GetElementType() : p.ParameterType));
                        method.Invoke(wrapper, args);
                    }
                    else
                    {
                        PropertyInfo property = wrapperType.GetProperty(member);
                        if (use == "get") property.GetValue(wrapper);
                        else property.SetValue(wrapper, property.PropertyType == typeof(string) ? "x" : Activator.CreateInstance(property.PropertyType));
                    }
                }
                catch (TargetInvocationException e)
                {
                    throw e.InnerException;
                }
            });

            Assert.IsType<AxHost.InvalidActiveXStateException>(thrown);
        }

        // Job: FormExecuter writes and reads the currency field's Text; before the control is
        // attached the text is kept on the host instead of throwing.
        [Fact]
        public void CurrencyText_BeforeControlIsAttached_IsKeptOnHost()
        {
            var wrapper = new AxBelrovioCurrency();

            wrapper.Text = "1,250";

            Assert.Equal("1,250", wrapper.Text);
        }

        // Fires a COM event the way the control does: through the wrapper's multicaster, the sink
        // the wrapper hands to the control. By-reference values come back in args.
        static void Fire(Control wrapper, string comEvent, object[] args)
        {
            Type multicasterType = wrapper.GetType().Assembly.GetType(wrapper.GetType().FullName + "EventMulticaster", true);
            object multicaster = Activator.CreateInstance(multicasterType, wrapper);
            multicasterType.GetMethod(comEvent).Invoke(multicaster, args);
        }

        // Adds body as a handler of the wrapper's event, whatever the event's delegate type.
        static void Subscribe(Control wrapper, string eventName, Action<object, object> body)
        {
            EventInfo ev = wrapper.GetType().GetEvent(eventName);
            ParameterInfo[] p = ev.EventHandlerType.GetMethod("Invoke").GetParameters();
            ParameterExpression s = Expression.Parameter(p[0].ParameterType, "sender");
            ParameterExpression e = Expression.Parameter(p[1].ParameterType, "e");
            Delegate handler = Expression.Lambda(ev.EventHandlerType,
                Expression.Invoke(Expression.Constant(body), s, Expression.Convert(e, typeof(object))), s, e).Compile();
            ev.AddEventHandler(wrapper, handler);
        }

        static object Get(object e, string field) => e.GetType().GetField(field).GetValue(e);

        static void Set(object e, string field, object value) => e.GetType().GetField(field).SetValue(e, value);
    }
}
