namespace GALDALOR.Instruments.LED
{
	using System;
	using System.Windows.Forms;
	using System.Drawing;
	using System.ComponentModel;
	using System.ComponentModel.Design;
    using System.Drawing.Design;
    using System.Collections;
	using GALDALOR.Instruments.Common;
    using System.Resources;
    using System.Drawing.Drawing2D;
 
	/// <summary>
	///	Class	:	Meter
	/// 
	///	Purpose	:	Represents a form with a series of green,yellow and red LEDs
	///             used to dispaly a value (designed for use as a compressed air meter)
	/// </summary>
    [Description("Meter Control")]
    [ToolboxBitmap(typeof(Meter))]
	[Designer(typeof(MeterDesigner))]
    [DefaultEvent("Warning")]
	[Serializable()]
    public class Meter : System.Windows.Forms.UserControl, IFlashTrackInfo
    {
        #region user interface stuff

		/// <summary>
		/// The LED control which forms the central role of this control.
		/// </summary>
		private LED led1;

        /// <summary>
        /// Image collection used to display LEDs as images.
        /// </summary>
        private ImageCollection ImageCollection1;
       
        private System.ComponentModel.Container components;

        #endregion

        /// <summary>
        /// Register event handlers here.
        /// </summary>
        #region event handler declarations

        [Description("Occurs when the meter reaches the danger area."), Category("Action")]
        public event System.EventHandler Danger;

        [Description("Occurs when the meter reaches the warning area."), Category("Action")]
        public event System.EventHandler Warning;

        [Description("Occurs when the meter is in the safe area."), Category("Action")]
        public event System.EventHandler Safe;

        [Description("Occurs every time the mouse button is released when using the mouse to alter the value of the control."), Category("Action")]
        public event System.EventHandler Change;

		[Description("Occurs when the control is clicked."), Category("Action")]
		public event System.EventHandler Click;

		[Description("Occurs when a mouse button is pressed."), Category("Mouse")]
		public event System.EventHandler MouseDown;

		[Description("Occurs when the mouse enters the visible part of the control."), Category("Mouse")]
		public event System.EventHandler MouseEnter;

		[Description("Occurs when the mouse remains stationary inside of the control for an amount of time."), Category("Mouse")]
		public event System.EventHandler MouseHover;

		[Description("Occurs when the mouse leaves the visible part of the control."), Category("Mouse")]
		public event System.EventHandler MouseLeave;

		[Description("Occurs when the mouse is moved."), Category("Mouse")]
		public event System.EventHandler MouseMove;

		[Description("Occurs when a mouse button is released."), Category("Mouse")]
		public event System.EventHandler MouseUp;

        #endregion
        
        #region methods firing events

        /// <summary>
        /// Fire a Danger event.
        /// </summary>
        private void FireDanger()
        {
            // Each Fire method checks for subscribers first, because raising an event with none
            // attached would throw a NullReferenceException.
            if ( (Danger != null))
            {
                Danger(this,new System.EventArgs());
            }
        }

        /// <summary>
        /// Fire a Warning event.
        /// </summary>
        private void FireWarning()
        {
            if ( (Warning != null))
            {
                Warning(this,new System.EventArgs());
            }
        }

        /// <summary>
        /// Fire a safe event.
        /// </summary>
        private void FireSafe()
        {
            if ( (Safe != null))
            {
                Safe(this,new System.EventArgs());
            }
        }
		/// <summary>
		/// Fire a Change event.
		/// </summary>
		internal void FireChange(System.EventArgs e)
		{
			// Passes the caller's EventArgs through unchanged, with the meter rather than the
			// inner LED as sender.
			if ( (Change != null))
			{
				Change(this,e);
			}
		}

		/// <summary>
		/// Fire a Click event
		/// </summary>
		internal void FireClick(System.EventArgs e)
		{
            if ( (Click != null))
            {
                Click(this,e);
            }
		}

		/// <summary>
		/// Fire a MouseDown event
		/// </summary>
		internal void FireMouseDown(System.EventArgs e)
		{
            if ( (MouseDown != null))
            {
                MouseDown(this,e);
            }
		}

		/// <summary>
		/// Fire a MouseEnter event
		/// </summary>
		internal void FireMouseEnter(System.EventArgs e)
		{
            if ( MouseEnter != null)
            {
                MouseEnter(this,e);
            }
		}

		/// <summary>
		/// Fire a MouseHover event
		/// </summary>
		internal void FireMouseHover(System.EventArgs e)
		{
            if ( (MouseHover != null))
            {
                MouseHover(this,e);
            }
		}

		/// <summary>
		/// Fire a MouseLeave event
		/// </summary>
		internal void FireMouseLeave(System.EventArgs e)
		{
            if ( (MouseLeave != null))
            {
                MouseLeave(this,e);
            }
		}

		/// <summary>
		/// Fire a MouseMove event
		/// </summary>
		internal void FireMouseMove(System.EventArgs e)
		{
            if ( (MouseMove != null))
            {
                MouseMove(this,e);
            }
		}

		/// <summary>
		/// Fire a MouseUp event
		/// </summary>
		internal void FireMouseUp(System.EventArgs e)
		{
            if ( (MouseUp != null))
            {
                MouseUp(this,e);
            }
		}

        #endregion

		#region Public Properties

        /// <summary>
        /// Gets and sets the type and method for generating the control borders.
        /// </summary>
        [Category("Appearance"), Description("The line style used to render the outline of the object.")]
        public BevelTypeEnum BorderType
        {
            get
            {
                // The border, smoothing, back colour and mouse settings are stored on the inner
                // LED; the meter keeps no copy of its own.
                return led1.BorderType;
            }
            set
            {
                led1.BorderType = value;
            }
        }

        /// <summary>
        /// Gets and sets the border color for the control.
        /// </summary>
        [Category("Appearance"), DefaultValue(typeof(Color), "Black"), Description("The border color.")]
        public Color BorderColor
        {
            get
            {
                return led1.BorderColor;
            }
            set
            {
                led1.BorderColor = value;
            }
        }

        /// <summary>
        /// Gets and sets the border width for the control.
        /// </summary>
        [Category("Appearance"), Editor(typeof(global::GALDALOR.Instruments.Common.FlashTrackBarValueEditor), typeof(UITypeEditor)), Description("The border width.")]
        public int BorderWidth
        {
            get
            {
                return led1.BorderWidth;
            }
            set
            {
                led1.BorderWidth = value;
            }
        }

        /// <summary>
        /// Gets and sets what rendering (anti-aliasing) to use for this control.
        /// </summary>
        [DefaultValue(SmoothingMode.Default), Category("Appearance"), Description("The rendering quality for this control.")]
        public SmoothingMode SmoothingMode
        {
            get
            {
                return led1.SmoothingMode;
            }
            set
            {
                led1.SmoothingMode = value;
            }
        }

        /// <summary>
        /// Gets and sets the value of the meter shown visually.
        /// </summary>
        /// 
        [Category("Appearance"), Bindable(true), Editor(typeof(global::GALDALOR.Instruments.Common.FlashTrackBarValueEditor), typeof(UITypeEditor)), Description("The value of the progress bar.")]
        public int Value
        {
            get
            {
                return led1.Value;
            }
            set
            {
                // The value is pushed to the LED first so that UpdateMeter reads the new value
                // back through the Value getter.
                led1.Value = value;
                // Setting Value in code raises a band event here, and the LED may also raise
                // Change, in which case UpdateMeter runs a second time through led1_Change.
                UpdateMeter();
            }
        }

        /// <summary>
        /// Gets and sets the 'on' color of the led's representing the safe zone of the 
        /// meter.
        /// </summary>
        [Category("Appearance"), DefaultValue(typeof(Color), "Lime"), Description("The 'ON' color for the safe area of the meter.")]
        public Color SafeOnColor
        {
            get
            {
                // Index 0 is the first style created in InitializeComponent; indices 1 and 2 below
                // are the warning and danger styles. Reordering the Styles.Create calls would swap
                // these colours.
                return led1.Styles[0].OnColor;
            }
            set
            {
                led1.Styles[0].OnColor = value;
            }
        }
        /// <summary>
        /// Gets and sets the 'off' color of the led's representing the safe zonne of the 
        /// meter.
        /// </summary>
        /// 
        [Category("Appearance"), DefaultValue(typeof(Color), "Green"), Description("The 'OFF' color for the safe area of the meter.")]
        public Color SafeOffColor
        {
            get
            {
                return led1.Styles[0].OffColor;
            }
            set
            {
                led1.Styles[0].OffColor = value;
            }
        }

        /// <summary>
        /// Gets and sets the backcolor of the meter.
        /// </summary>
        /// 
		[Category("Appearance"), DefaultValue(typeof(Color), "Black"), Description("The backcolor.")]
        public new System.Drawing.Color BackColor
        {
            get
            {
                // Hides UserControl.BackColor, so the colour applies to the LED that fills the
                // control. Code that reaches the meter as a base Control reads the UserControl's
                // own colour instead.
                return led1.BackColor;
            }
            set
            {
                led1.BackColor = value;
            }
        }

        /// <summary>
        /// Gets and sets the 'on' color of the led's representing the Warning zone of the 
        /// meter.
        /// </summary>
        [Category("Appearance"), DefaultValue(typeof(Color), "Yellow"), Description("The 'ON' color for the warning area of the meter.")]
        public Color WarningOnColor
        {
            get
            {
                return led1.Styles[1].OnColor;
            }
            set
            {
                led1.Styles[1].OnColor = value;
            }
        }
        /// <summary>
        /// Gets and sets the 'off' color of the led's representing the Warning zonne of the 
        /// meter.
        /// </summary>
        /// 
        [Category("Appearance"), DefaultValue(typeof(Color), "Olive"), Description("The 'OFF' color for the warning area of the meter.")]
        public Color WarningOffColor
        {
            get
            {
                return led1.Styles[1].OffColor;
            }
            set
            {
                led1.Styles[1].OffColor = value;
            }
        }

        /// <summary>
        /// Gets and sets the 'on' color of the led's representing the Danger zone of the 
        /// meter.
        /// </summary>
        /// 
        [Category("Appearance"), DefaultValue(typeof(Color), "Red"), Description("The 'ON' color for the danger area of the meter.")]
        public Color DangerOnColor
        {
            get
            {
                return led1.Styles[2].OnColor;
            }
            set
            {
                led1.Styles[2].OnColor = value;
            }
        }
        /// <summary>
        /// Gets and sets the 'off' color of the led's representing the Danger zonne of the 
        /// meter.
        /// </summary>
        /// 
        [Category("Appearance"), DefaultValue(typeof(Color), "Maroon"), Description("The 'OFF' color for the danger area of the meter.")]
        public Color DangerOffColor
        {
            get
            {
                return led1.Styles[2].OffColor;
            }
            set
            {
                led1.Styles[2].OffColor = value;
            }
        }

        /// <summary>
        /// Gets and sets whether the value of the meter can be altered by user
        /// input with the mouse.
        /// </summary>
		[Category("Behavior"), DefaultValue(true), Description("Enables value changes with mouse input")]
        public bool MouseControl
        {
            get
            {
                return led1.MouseControl;
            }
            set
            {
                led1.MouseControl = value;
            }
        }

        #endregion

        #region Constructor, Initialisation, Dispose

        /// <summary>
        /// All LED styles and band assignments are created in InitializeComponent, so the colour
        /// properties are valid only after the constructor returns.
        /// </summary>
        public Meter()
        {
            InitializeComponent();
        }

        #region Component Designer generated code
        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // The inner LED is in the Controls collection, so it is disposed along with the
            // control by base.Dispose. Only the designer container needs releasing here.
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            ResourceManager resources = new ResourceManager(typeof(Meter));
            this.led1 = new GALDALOR.Instruments.LED.LED();
            this.ImageCollection1 = new GALDALOR.Instruments.Common.ImageCollection();
            ((System.ComponentModel.ISupportInitialize)(this.led1)).BeginInit();
            this.SuspendLayout();
            // 
            // led1
            // 
            this.led1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
						| System.Windows.Forms.AnchorStyles.Left)
						| System.Windows.Forms.AnchorStyles.Right));
            this.led1.BackColor = System.Drawing.Color.Black;
            this.led1.BorderType = GALDALOR.Instruments.Common.BevelTypeEnum.Etched;
            this.led1.BorderWidth = 1;
            this.led1.Images = this.ImageCollection1;
            this.led1.Location = new System.Drawing.Point(0, 0);
            this.led1.MouseControl = true;
            this.led1.Name = "led1";
            this.led1.NumLeds = 20;
            this.led1.Orientation = GALDALOR.Instruments.Common.DisplayOrientation.Vertical;
            this.led1.Size = new System.Drawing.Size(32, 160);
            this.led1.TabIndex = 0;
            this.led1.Value = 1;
            this.led1.Click += new System.EventHandler(this.led1_Click);
            this.led1.Change += new System.EventHandler(this.led1_Change);
            this.led1.MouseUp += new System.Windows.Forms.MouseEventHandler(this.led1_MouseUp);
            this.led1.MouseEnter += new System.EventHandler(this.led1_MouseEnter);
            this.led1.MouseHover += new System.EventHandler(this.led1_MouseHover);
            this.led1.MouseMove += new System.Windows.Forms.MouseEventHandler(this.led1_MouseMove);
            this.led1.MouseLeave += new System.EventHandler(this.led1_MouseLeave);
            this.led1.MouseDown += new System.Windows.Forms.MouseEventHandler(this.led1_MouseDown);
            this.led1.Styles.Create("Style1", "[none]", "[none]", System.Drawing.Color.Lime, System.Drawing.Color.Green, GALDALOR.Instruments.Common.LEDShapeStyle.Square);
            this.led1.Styles.Create("Style2", "[none]", "[none]", System.Drawing.Color.Yellow, System.Drawing.Color.Olive, GALDALOR.Instruments.Common.LEDShapeStyle.Square);
            this.led1.Styles.Create("Style3", "[none]", "[none]", System.Drawing.Color.Red, System.Drawing.Color.DarkRed, GALDALOR.Instruments.Common.LEDShapeStyle.Square);
            this.led1.LEDs.UpdateItem(0, "Style1");
            this.led1.LEDs.UpdateItem(1, "Style1");
            this.led1.LEDs.UpdateItem(2, "Style1");
            this.led1.LEDs.UpdateItem(3, "Style1");
            this.led1.LEDs.UpdateItem(4, "Style1");
            this.led1.LEDs.UpdateItem(5, "Style1");
            this.led1.LEDs.UpdateItem(6, "Style1");
            this.led1.LEDs.UpdateItem(7, "Style1");
            this.led1.LEDs.UpdateItem(8, "Style1");
            this.led1.LEDs.UpdateItem(9, "Style1");
            this.led1.LEDs.UpdateItem(10, "Style1");
            this.led1.LEDs.UpdateItem(11, "Style1");
            this.led1.LEDs.UpdateItem(12, "Style2");
            this.led1.LEDs.UpdateItem(13, "Style2");
            this.led1.LEDs.UpdateItem(14, "Style2");
            this.led1.LEDs.UpdateItem(15, "Style2");
            this.led1.LEDs.UpdateItem(16, "Style2");
            this.led1.LEDs.UpdateItem(17, "Style3");
            this.led1.LEDs.UpdateItem(18, "Style3");
            this.led1.LEDs.UpdateItem(19, "Style3");
            // 
            // ImageCollection1
            // 
            this.ImageCollection1.DataStream = ((GALDALOR.Instruments.Common.XMLDataType)(resources.GetObject("ImageCollection1.DataStream")));
            // 
            // Meter
            // 
            this.Controls.Add(this.led1);
            this.Name = "Meter";
            this.Size = new System.Drawing.Size(32, 160);
            ((System.ComponentModel.ISupportInitialize)(this.led1)).EndInit();
            this.ResumeLayout(false);

        }
        #endregion

        #endregion

        #region IFlashTrackInfo Members

        /// <summary>
        /// Sets the range shown by the FlashTrackBar value editor in the property grid. The default
        /// 0-20 matches the twenty LEDs; BorderWidth gets a narrower 0-5 range.
        /// </summary>
        void IFlashTrackInfo.Configure(string context, FlashTrackBar bar)
        {
            bar.Min = 0;
            bar.Max = 20;
            bar.ShowValue = true;
            // Overrides the defaults set above, so this check must stay after them.
            if (context == "BorderWidth")
            {
                bar.Min = 0;
                bar.Max = 5;
            }
        }


        #endregion

        #region Private methods

        /// <summary>
        /// Fires exactly one of Safe, Warning or Danger on every call, even when the band has not
        /// changed, so handlers see repeated events while the user drags. Values below 13,
        /// including zero and negatives, count as safe.
        /// </summary>
        private void UpdateMeter()
        {
            // Bands match the LED styles set in InitializeComponent: 0-11 use Style1 (safe), 12-16
            // Style2, 17-19 Style3. The thresholds here are one higher than those indices, so
            // Value 13 is the first warning value and 18 the first danger value; if NumLeds or the
            // style layout changes, these numbers must change with them.
            if (Value >= 13 && Value <= 17)
            {
                FireWarning();
            }
            else if (Value >= 18)
            {
                FireDanger();
            }
            else
            {
                FireSafe();
            }
        }

        #endregion

        #region Event Handling Methods

		/// <summary>
		/// The LED raises Change when the user alters the value with the mouse, so band events also
		/// follow mouse input, not only the Value setter.
		/// </summary>
		private void led1_Change(object sender, System.EventArgs e)
		{
            UpdateMeter();
            FireChange(e);
		}

		private void led1_Click(object sender, System.EventArgs e)
		{
            // The meter re-raises the LED's events under its own name so subscribers see the Meter
            // as sender. Mouse details such as position and button are dropped because the public
            // events use plain EventArgs.
            FireClick(new System.EventArgs());
		}

		private void led1_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e)
		{
            FireMouseDown(new System.EventArgs());
		}

		private void led1_MouseEnter(object sender, System.EventArgs e)
		{
            FireMouseEnter(new System.EventArgs());
		}

		private void led1_MouseHover(object sender, System.EventArgs e)
		{
            FireMouseHover(new System.EventArgs());
		}

		private void led1_MouseLeave(object sender, System.EventArgs e)
		{
            FireMouseLeave(new System.EventArgs());
		}

		private void led1_MouseMove(object sender, System.Windows.Forms.MouseEventArgs e)
		{
            FireMouseMove(new System.EventArgs());
		}

		/// <summary>
		/// This handler only forwards MouseUp. Change is raised separately through led1_Change.
		/// </summary>
		private void led1_MouseUp(object sender, System.Windows.Forms.MouseEventArgs e)
		{
            FireMouseUp(new System.EventArgs());
		}

        #endregion

    }

    /// <summary>
    /// The designer for the <see cref="Meter"/> control.
    /// </summary>
    public class MeterDesigner : System.Windows.Forms.Design.ControlDesigner
    {
        /// <summary>
        /// Called after the control's default properties are set. You can
        /// override this method to change just the default properties.
        /// </summary>
        /// <param name="properties"> A collection of properties whose values you can
        /// change.</param>
		protected override void PostFilterProperties(System.Collections.IDictionary properties) 
		{
				// The base call must run first so the standard properties are present before they
				// are removed.
				base.PostFilterProperties(properties);
				string[]	strFilter = { "Font", 
									  "BackgroundImage", 											  
									  "ForeColor", 
									  "RightToLeft",
									  "TabStop", 
									  "TabIndex", 
									  "CausesValidation", 
									  "Enabled", "AutoScrollMargin", "AutoScrollMinSize" 
									  
								  };
			
				// Hides inherited properties that have no effect on the meter from the designer's
				// property grid. Remove on a key that is not present does nothing, so names
				// missing from the collection are harmless.
				foreach (string str in strFilter) 
				{
					properties.Remove(str);
				}
				return;		
		}
    }
}
