/*
 * Shows a row of LEDs inside a sunken panel that grows on a timer, and raises Complete when the
 * count reaches 15. InitializeComponent builds the LED child, loads its images from resources,
 * gives the first LED a round red style, and wires the timer tick and the LED's mouse events to
 * handlers. Those handlers re-raise each LED event from the bar itself through the Fire methods.
 * Enabled is routed to the timer, so it starts or pauses growth.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

using GALDALOR.Instruments.Common;

namespace GALDALOR.Instruments.LED {
	/// <summary>
	/// DefaultEvent makes Complete the handler the designer creates when the control is
	/// double-clicked.
	/// </summary>
	[Designer(typeof(LedProgressBarDesigner))]
	[Description("Led Progress Bar Control")]
	[DefaultEvent("Complete")]
	[ToolboxBitmap(typeof(LedProgressBar))]

	public class LedProgressBar : UserControl {
		private System.ComponentModel.IContainer components;
		/// <summary>
		/// The only drawing child; its NumLeds is the progress counter that each tick advances.
		/// </summary>
		private LED led1;
		private System.Windows.Forms.Timer timer1;
		private System.Windows.Forms.Panel panel1;
		private ImageCollection ImageCollection1;

		//custom events
		[Description("Occurs when the progress bar is complete.")]
		[Category("Actions")]
		public event System.EventHandler Complete;
		/// <summary>
		/// Raises Complete with this bar as sender; with no subscribers nothing happens.
		/// </summary>
		private void FireComplete() {
			if (Complete != null) {
				Complete(this, new System.EventArgs());
			}
		} 
		
		//-----begin mouse event forwarding code
		[Category("Action")][Description("Occurs when the control is clicked.")]
		public event System.EventHandler Click;
		/// <summary>
		/// The forwarding events hide the inherited ones, so a host subscribing through this type
		/// hears clicks and mouse actions on the LED child.
		/// </summary>
		internal void FireClick(System.EventArgs e) {if (Click!=null) {Click(this, e);}}

		[Category("Mouse")][Description("Occurs when a mouse button is pressed.")]
		public event System.EventHandler MouseDown;
		internal void FireMouseDown(System.EventArgs e) {if (MouseDown!=null) {MouseDown(this, e);}}
		
		[Category("Mouse")][Description("Occurs when the mouse enters the visible part of the control.")]
		public event System.EventHandler MouseEnter;
		internal void FireMouseEnter(System.EventArgs e) {if (MouseEnter!=null) {MouseEnter(this, e);}}
		
		[Category("Mouse")][Description("Occurs when the mouse remains stationary inside of the control for an amount of time.")]
		public event System.EventHandler MouseHover;
		internal void FireMouseHover(System.EventArgs e) {if (MouseHover!=null) {MouseHover(this, e);}}
		
		[Category("Mouse")][Description("Occurs when the mouse leaves the visible part of the control.")]
		public event System.EventHandler MouseLeave;
		internal void FireMouseLeave(System.EventArgs e) {if (MouseLeave!=null) {MouseLeave(this, e);}}
		
		[Category("Mouse")][Description("Occurs when the mouse is moved.")]
		public event System.EventHandler MouseMove;
		internal void FireMouseMove(System.EventArgs e) {if (MouseMove!=null) {MouseMove(this, e);}}
		
		[Category("Mouse")][Description("Occurs when a mouse button is released.")]
		public event System.EventHandler MouseUp;
		internal void FireMouseUp(System.EventArgs e) {if (MouseUp!=null) {MouseUp(this, e);}}
		//-----end mouse event forwarding code

		[Category("Behavior"), Description("Indicates whether the timer is enabled.")]
		public bool Enabled {
			// Reads and writes only the timer, so false pauses growth at the current count and
			// true resumes it. A new Forms timer starts disabled, so nothing grows until this is
			// set true.
			get { return timer1.Enabled; }
			set { timer1.Enabled = value; }
		}

		public LedProgressBar() {
			InitializeComponent();
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose(bool disposing) {
			// The timer was created in this container, so disposing it also disposes the timer.
			if (disposing && components != null) {
				components.Dispose();
			}
			base.Dispose(disposing);
		}
		
		/// <summary>
		/// BeginInit on the LED comes before its properties are set and EndInit after, so its
		/// settings are applied together. The style must be created before UpdateItem assigns it to
		/// LED index 0. Both the panel and the LED are anchored on all four sides, so they stretch
		/// with the control.
		/// </summary>
		private void InitializeComponent() {
			this.components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(LedProgressBar));
			this.ImageCollection1 = new GALDALOR.Instruments.Common.ImageCollection();
			this.timer1 = new System.Windows.Forms.Timer(this.components);
			this.panel1 = new System.Windows.Forms.Panel();
			this.led1 = new GALDALOR.Instruments.LED.LED();
			this.panel1.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.led1)).BeginInit();
			this.SuspendLayout();
			// 
			// ImageCollection1
			// 
			this.ImageCollection1.DataStream = ((GALDALOR.Instruments.Common.XMLDataType)(resources.GetObject("ImageCollection1.DataStream")));
			// 
			// timer1
			// 
			this.timer1.Interval = 1000;
			this.timer1.Tick += new System.EventHandler(this.timer1_Tick);
			// 
			// panel1
			// 
			this.panel1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
			this.panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.panel1.Controls.Add(this.led1);
			this.panel1.Location = new System.Drawing.Point(0, 0);
			this.panel1.Name = "panel1";
			this.panel1.Size = new System.Drawing.Size(232, 24);
			this.panel1.TabIndex = 0;
			// 
			// led1
			// 
			this.led1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
			this.led1.Images = this.ImageCollection1;
			this.led1.Location = new System.Drawing.Point(0, 0);
			this.led1.Name = "led1";
			this.led1.Orientation = GALDALOR.Instruments.Common.DisplayOrientation.Horizontal;
			this.led1.Size = new System.Drawing.Size(16, 24);
			this.led1.TabIndex = 0;
			this.led1.Click += new System.EventHandler(this.led1_Click);
			this.led1.MouseUp += new System.Windows.Forms.MouseEventHandler(this.led1_MouseUp);
			this.led1.MouseEnter += new System.EventHandler(this.led1_MouseEnter);
			this.led1.MouseHover += new System.EventHandler(this.led1_MouseHover);
			this.led1.MouseMove += new System.Windows.Forms.MouseEventHandler(this.led1_MouseMove);
			this.led1.MouseLeave += new System.EventHandler(this.led1_MouseLeave);
			this.led1.MouseDown += new System.Windows.Forms.MouseEventHandler(this.led1_MouseDown);
			// 
			// LedProgressBar
			// 
			this.led1.Styles.Create("Style1", "[none]", "[none]", System.Drawing.Color.Red, System.Drawing.Color.DarkRed, GALDALOR.Instruments.Common.LEDShapeStyle.Round);
			this.led1.LEDs.UpdateItem(0, "Style1");
			this.Controls.Add(this.panel1);
			this.Name = "LedProgressBar";
			this.Size = new System.Drawing.Size(232, 24);
			this.panel1.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.led1)).EndInit();
			this.ResumeLayout(false);
		}

		private void timer1_Tick(object sender, System.EventArgs e) {
			// Each tick lights one more LED, so with the 1000 ms interval the bar grows by one LED
			// per second.
			this.led1.NumLeds++;

			// The completion event is raised only on the tick that makes the count exactly 15; the
			// timer is not stopped here, so later ticks keep adding LEDs without firing again.
			if (led1.NumLeds == 15)
			{
				FireComplete();
			}
		}

		// mouse/click forwarding event handlers
		private void led1_Click(object sender, System.EventArgs e) {
			// A fresh EventArgs is passed rather than the incoming one, matching the other
			// forwarders.
			FireClick(new System.EventArgs());
		}

		private void led1_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e) {
			// Mouse details such as button and position are dropped; subscribers receive plain
			// EventArgs with the bar as sender.
			FireMouseDown(new System.EventArgs());
		}

		private void led1_MouseEnter(object sender, System.EventArgs e) {
			FireMouseEnter(new System.EventArgs());
		}

		private void led1_MouseHover(object sender, System.EventArgs e) {
			FireMouseHover(new System.EventArgs());
		}

		private void led1_MouseLeave(object sender, System.EventArgs e) {
			FireMouseLeave(new System.EventArgs());
		}

		private void led1_MouseMove(object sender, System.Windows.Forms.MouseEventArgs e) {
			// Runs on every mouse move over the LED, so subscribers are called once per move.
			FireMouseMove(new System.EventArgs());
		}

		private void led1_MouseUp(object sender, System.Windows.Forms.MouseEventArgs e) {
			FireMouseUp(new System.EventArgs());
		}
	}
}
