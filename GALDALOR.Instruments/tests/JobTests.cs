// One test per job of the library, through its controls.
using System;
using System.ComponentModel;
using System.Drawing.Design;
using System.Reflection;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using GALDALOR.Instruments.Common;
using GALDALOR.Instruments.LED;
using GALDALOR.Instruments.NumericLed;
using Xunit;

public class JobTests
{
    /// <summary>
    /// Invoke finds a non-public instance method by name on the declaring type, such as
    /// Control.OnMouseUp or Timer.OnTick, and calls it on target. This stands in for real input or
    /// a timer tick without a message loop. Invoking a virtual method's MethodInfo dispatches to
    /// the target's override. A missing name gives a NullReferenceException, and an exception
    /// thrown inside the method comes back wrapped in a TargetInvocationException.
    /// </summary>
    internal static void Invoke(object target, Type declaring, string method, object arg)
    {
        declaring.GetMethod(method, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(target, new[] { arg });
    }

    [Fact]
    public void MeterCrossingIntoWarningRaisesWarningOnce()
    {
        var meter = new Meter { Value = 12 };
        int warnings = 0, others = 0;
        // The handlers are attached after Value = 12 has been set, so only the move from 12 to 13
        // is counted: the test expects one Warning and no Safe or Danger.
        meter.Warning += (s, e) => warnings++;
        meter.Safe += (s, e) => others++;
        meter.Danger += (s, e) => others++;
        meter.Value = 13;
        Assert.Equal(1, warnings);
        Assert.Equal(0, others);
        int changes = 0;
        meter.Change += (s, e) => changes++;
        // A left mouse-up on the meter's first child control must raise Change exactly once.
        Invoke(meter.Controls[0], typeof(Control), "OnMouseUp", new MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0));
        Assert.Equal(1, changes);
    }

    [Fact]
    public void CustomShapeClickTogglesAndRaisesChange()
    {
        var shape = new CustomShape();
        int changes = 0;
        shape.Change += (s, e) => changes++;
        // Each mouse-up on the shape's first child flips Value, from 0 to 1 here and back to 0 at
        // the second click, and raises Change.
        Invoke(shape.Controls[0], typeof(Control), "OnMouseUp", new MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0));
        Assert.Equal(1, shape.Value);
        Assert.Equal(1, changes);
        Invoke(shape.Controls[0], typeof(Control), "OnMouseUp", new MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0));
        Assert.Equal(0, shape.Value);
    }

    [Fact]
    public void LedProgressBarRaisesCompleteWhenItReachesFifteenLamps()
    {
        var bar = new LedProgressBar();
        int complete = 0;
        bar.Complete += (s, e) => complete++;
        // The private field timer1 is read by name, so renaming that field breaks this test.
        var timer = typeof(LedProgressBar).GetField("timer1", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(bar);
        // The tick count is pinned: 13 ticks raise no Complete, and the 14th raises exactly one.
        for (int i = 0; i < 13; i++) Invoke(timer, typeof(Timer), "OnTick", EventArgs.Empty);
        Assert.Equal(0, complete);
        Invoke(timer, typeof(Timer), "OnTick", EventArgs.Empty);
        Assert.Equal(1, complete);
    }

    [Fact]
    public void NumericLedShowsNegativeValue()
    {
        // Traced through FormatValue: F3 gives "-1.500", FixedDecimal keeps the zeros, and the
        // cells are "-1500", which is 5 and equals Digits, so nothing is padded and no dashes are
        // shown.
        var led = new NumericLed { Digits = 5, Decimals = 3, FixedDecimal = true, Value = -1.5 };
        Assert.Equal("-1.500", led.FormatValue());
    }

    [Fact]
    public void CountdownClockStopsAtZero()
    {
        var clock = new LEDCountdownClock { Time = TimeSpan.FromSeconds(3) };
        clock.Enabled = true;
        // CountDown is called directly, because the WinForms timer does not tick here. Taking 5 s
        // from 3 s gives -2 s, which the Time setter clamps to zero, and zero then sets Enabled to
        // false.
        clock.CountDown(TimeSpan.FromSeconds(5));
        Assert.Equal(TimeSpan.Zero, clock.Time);
        Assert.False(clock.Enabled);
    }

    [Fact]
    public void BorderWidthEditorTakesTheRangeFromTheControl()
    {
        var meter = new Meter { BorderWidth = 2 };
        var host = new EditorHost(meter, "BorderWidth");
        // The host serves as both context and provider. The editor's drop-down reaches
        // DropDownControl, which sets the bar to 99. The test expects the bar's Max to be 5 for
        // BorderWidth 2 and the edit to return 5.
        object result = new FlashTrackBarValueEditor().EditValue(host, host, meter.BorderWidth);
        Assert.Equal(5, host.Bar.Max);
        Assert.Equal(5, result);
    }

    // The property grid's side of an edit: the user drags the bar to its end.
    private class EditorHost : ITypeDescriptorContext, IWindowsFormsEditorService
    {
        public FlashTrackBar Bar;
        public EditorHost(object instance, string property)
        {
            Instance = instance;
            PropertyDescriptor = TypeDescriptor.GetProperties(instance)[property];
        }
        public object Instance { get; private set; }
        public PropertyDescriptor PropertyDescriptor { get; private set; }
        public IContainer Container { get { return null; } }
        /// <summary>
        /// Only IWindowsFormsEditorService is served, and it is the host itself. Every other
        /// service request gets null.
        /// </summary>
        public object GetService(Type t) { return t == typeof(IWindowsFormsEditorService) ? this : null; }
        public bool OnComponentChanging() { return true; }
        public void OnComponentChanged() { }
        /// <summary>
        /// The bar is recorded for the asserts and set to 99, well past its end. The cast throws if
        /// the editor drops down any control other than a FlashTrackBar.
        /// </summary>
        public void DropDownControl(Control control) { Bar = (FlashTrackBar)control; Bar.Value = 99; }
        public void CloseDropDown() { }
        public DialogResult ShowDialog(Form dialog) { return DialogResult.None; }
    }
}
