// Rules the controls rest on.
using System;
using System.Drawing;
using System.Windows.Forms;
using GALDALOR.Instruments.AGauge;
using GALDALOR.Instruments.Common;
using GALDALOR.Instruments.LED;
using GALDALOR.Instruments.NumericLed;
using Xunit;

public class RuleTests
{
    [Fact]
    public void LedValueSetInCodeRaisesNoChange()
    {
        var led = new LED { NumLeds = 3 };
        // Setting Value from code must not raise Change; if it does, the handler fails the test.
        led.Change += (s, e) => Assert.Fail("Change raised");
        led.Value = 2;
    }

    [Fact]
    public void LedRowGrowsByWholeLampsAndFillsFromTheBottom()
    {
        // One lamp at this size is 16 pixels wide. Setting NumLeds to 3 must make the row 48 wide,
        // which is 3 × 16.
        var row = new LED { Size = new Size(16, 24) };
        row.NumLeds = 3;
        Assert.Equal(48, row.Width);

        var column = new LED { Orientation = DisplayOrientation.Vertical, Size = new Size(10, 100) };
        // Inside BeginInit/EndInit the column keeps its height of 100 for 10 lamps. Levels count
        // from the bottom: y = 95 is level 1 and y = 2 is level 10.
        column.BeginInit(); column.NumLeds = 10; column.EndInit();
        Assert.Equal(100, column.Height);
        Assert.Equal(1, column.LevelAt(new Point(5, 95)));
        Assert.Equal(10, column.LevelAt(new Point(5, 2)));
    }

    [Fact]
    public void LampWithoutStyleUsesTheFirstStyle()
    {
        var led = new LED { NumLeds = 2 };
        led.Styles.Create("A", "[none]", "[none]", Color.Red, Color.Black, LEDShapeStyle.Round);
        led.Styles.Create("B", "[none]", "[none]", Color.Lime, Color.Black, LEDShapeStyle.Square);
        // Only lamp 0 is given style "B". Lamp 1, which has no style, must fall back to Styles[0].
        led.LEDs.UpdateItem(0, "B");
        Assert.Same(led.Styles[1], led.StyleOf(0));
        Assert.Same(led.Styles[0], led.StyleOf(1));
    }

    [Fact]
    public void NumericLedPadsTrimsAndShowsOverflow()
    {
        var led = new NumericLed { Digits = 4, Decimals = 3, Value = 2.5 };
        // 2.5 formatted with F3 is "2.500", trimmed to "2.5". That uses 2 cells, so two spaces pad
        // it to 4 digits; the point takes no cell.
        Assert.Equal("  2.5", led.FormatValue());
        led.Value = -123.5;
        // -123.5 trims to "-123.5", which needs 5 cells against 4 digits, so every cell shows a
        // dash.
        Assert.Equal("----", led.FormatValue());
        // 0x7F lights all seven segments. 0x40 lights only bit 6, the middle segment g.
        Assert.Equal(0x7F, NumericLed.Segments('8'));
        Assert.Equal(0x40, NumericLed.Segments('-'));
    }

    [Fact]
    public void CountdownShowsWholeSecondsRoundedUp()
    {
        // 61.2 s rounds up to 62 s, which is 1 min 2 s. A full hour reaches the H:MM:SS form.
        Assert.Equal("01:02", new LEDCountdownClock { Time = TimeSpan.FromSeconds(61.2) }.FormatValue());
        Assert.Equal("1:00:00", new LEDCountdownClock { Time = TimeSpan.FromHours(1) }.FormatValue());
    }

    [Fact]
    public void ScaleMapsValuesClockwiseFromStartAngle()
    {
        // The span runs from 290 to 430 degrees. The asserts fit 35 degrees per unit: 2 gives 360,
        // and 9 stops at 430, the angle of 4. Angle 0 reads as 360, giving 2; angle 100 lies past
        // the stop, giving 4; angle 250 lies before the start, giving 0.
        var fuel = new AngularScale { MaxValue = 4, StartAngle = 290, StopAngle = 70 };
        Assert.Equal(360f, fuel.AngleOf(2));
        Assert.Equal(430f, fuel.AngleOf(9));
        Assert.Equal(2, fuel.ValueAt(0), 6);
        Assert.Equal(4, fuel.ValueAt(100), 6);
        Assert.Equal(0, fuel.ValueAt(250), 6);
    }

    [Fact]
    public void DiscreteTicksTakeTheirLabelsFromTheList()
    {
        var tick = new AngularTick { Delta = 1, StopValue = 4, LabelType = LabelType.DiscreteText, TextLabel = "E,1/4,1/2,3/4,F" };
        // Delta 1 up to StopValue 4 gives 5 tick values. The tick at index 4 takes the fifth list
        // entry, "F".
        var values = tick.Values();
        Assert.Equal(5, values.Count);
        Assert.Equal("F", tick.Label(4, values[4]));
        Assert.Equal("0.5", new AngularTick().Label(0, 0.5));
    }

    [Fact]
    public void DraggingANeedleSnapsItAndRaisesTurn()
    {
        var gauge = new AGauge { Size = new Size(100, 100) };
        var scale = new AngularScale();
        var needle = new Needle { MouseControl = true, SnapIncrement = 1 };
        scale.Needles.Add(needle);
        gauge.Scales.Add(scale);
        int turns = 0, changes = 0;
        gauge.Turn += (s, e) => turns++;
        gauge.Change += (s, e) => changes++;
        // A press and release at (50, 10) on the 100 × 100 gauge must snap the needle to 5 and
        // raise Turn and Change once each.
        JobTests.Invoke(gauge, typeof(Control), "OnMouseDown", new MouseEventArgs(MouseButtons.Left, 1, 50, 10, 0));
        JobTests.Invoke(gauge, typeof(Control), "OnMouseUp", new MouseEventArgs(MouseButtons.Left, 1, 50, 10, 0));
        Assert.Equal(5, needle.Value);
        Assert.Equal(1, turns);
        Assert.Equal(1, changes);
    }
}
