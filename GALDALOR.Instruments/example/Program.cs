// Example: CustomShape lamps toggled by a click, a LedProgressBar growing to Complete, and a
// Meter ramped up and down (or dragged) that reports its Safe, Warning and Danger bands.
using System;
using System.Drawing;
using System.Windows.Forms;
using GALDALOR.Instruments.LED;

static class Program
{
    [STAThread]
    static void Main()
    {
        var form = new Form { Text = "GALDALOR.Instruments example", ClientSize = new Size(430, 250) };
        var shapeStatus = new Label { Location = new Point(12, 140), AutoSize = true, Text = "Click a shape to toggle it." };
        var barStatus = new Label { Location = new Point(12, 165), AutoSize = true, Text = "Progress bar running..." };
        var meterStatus = new Label { Location = new Point(12, 190), AutoSize = true };
        form.Controls.AddRange(new Control[] { shapeStatus, barStatus, meterStatus });

        int x = 12;
        foreach (var style in new[] { CustomShape.CustomShapes.Star, CustomShape.CustomShapes.UpArrow,
                                      CustomShape.CustomShapes.Octagon, CustomShape.CustomShapes.RightTriangle })
        {
            var shape = new CustomShape { ShapeStyle = style, Location = new Point(x, 12), Value = style == CustomShape.CustomShapes.Star ? 1 : 0 };
            shape.Change += (s, e) => shapeStatus.Text = style + " is " + (((CustomShape)s).Value == 1 ? "on" : "off");
            form.Controls.Add(shape);
            x += 64;
        }

        var bar = new LedProgressBar { Location = new Point(12, 90) };
        bar.Complete += (s, e) => { bar.Enabled = false; barStatus.Text = "Progress bar complete."; };
        form.Controls.Add(bar);
        bar.Enabled = true;

        var meter = new Meter { Location = new Point(380, 12) };
        meter.Safe += (s, e) => meterStatus.Text = "Meter " + meter.Value + ": safe";
        meter.Warning += (s, e) => meterStatus.Text = "Meter " + meter.Value + ": warning";
        meter.Danger += (s, e) => meterStatus.Text = "Meter " + meter.Value + ": danger";
        form.Controls.Add(meter);

        int step = 1;
        var ramp = new Timer { Interval = 250, Enabled = true };
        ramp.Tick += (s, e) =>
        {
            if (meter.Value + step > 20 || meter.Value + step < 0) step = -step;
            meter.Value += step;
        };
        meter.MouseDown += (s, e) => ramp.Enabled = false;

        Application.Run(form);
    }
}
