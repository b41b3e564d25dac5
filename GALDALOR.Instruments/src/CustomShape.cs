/*
 * Wraps one LED child control so that it draws as a single filled outline picked from a fixed set
 * of shapes, and exposes it as a standalone UserControl. Almost every appearance and behavior
 * property passes straight through to the child or to the child's first style. The wrapper itself
 * keeps only the chosen shape enum. Click, change and mouse events raised by the child are caught
 * by private handlers and raised again on this control's own events, with this control as the
 * sender. A designer class hides inherited properties from the property grid, and the
 * IFlashTrackInfo implementation sets up a FlashTrackBar it is handed for a 0 to 5 range.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using GALDALOR.Instruments.Common;

namespace GALDALOR.Instruments.LED
{
	#region CustomShapeDesigner

    /// <summary>
    /// Provides custom design time behavior for CustomShape controls.
    /// </summary>
    public class CustomShapeDesigner : System.Windows.Forms.Design.ControlDesigner
    {
        /// <summary>
        /// Performs designer specific filtering of control properties.
        /// </summary>
        protected override void PostFilterProperties(IDictionary Properties)
        {
            // let the parent class do its filtering first
            base.PostFilterProperties(Properties);

            // remove unused properties
            string[] unusedProperties = new string[] {
                                                         "Font",
                                                         "BackgroundImage",
                                                         "ForeColor",
                                                         "RightToLeft",
                                                         "TabStop",
                                                         "TabIndex",
                                                         "CausesValidation",
                                                         "Enabled",
                                                         "AutoScrollMargin",
                                                         "AutoScrollMinSize",
                                                     };

            // remove unused properties
            foreach (string unusedProperty in unusedProperties)
            {
                // This runs after the base class has filtered, so these names drop out of the set
                // the designer shows in the property grid; the properties still exist on the
                // control and can still be set from code.
                Properties.Remove(unusedProperty);
            }
        }

    }

    #endregion
    #region CustomShape

    /// <summary>
    /// Provides the user with a control that displays custom shapes or filled images.
    /// </summary>
	[DefaultEvent("Change")]
    [Description("Custom Shape Control")]
    [Designer(typeof(GALDALOR.Instruments.LED.CustomShapeDesigner))]
    [ToolboxBitmap(typeof(GALDALOR.Instruments.LED.CustomShape))]
    public class CustomShape : System.Windows.Forms.UserControl, IFlashTrackInfo
	{
        /// <summary>
        /// The child control does all the drawing, value handling and mouse input. The public
        /// properties read and write it directly, so it must exist before any of them is used, and
        /// InitializeComponent creates it.
        /// </summary>
        private GALDALOR.Instruments.LED.LED led1;
        /// <summary>
        /// InitializeComponent loads this from the embedded resources through its DataStream
        /// property.
        /// </summary>
        private GALDALOR.Instruments.Common.ImageCollection ImageCollection1;

		private System.ComponentModel.Container components = null;

        #region internal event code

        /// <summary>
        /// This is raised whenever the child LED raises its own Change event, so the child decides
        /// when that happens.
        /// </summary>
        [Category("Action"),
        Description("Occurs every time the mouse button is released when using the mouse to alter the value of the control.")]
        public event EventHandler Change;

        /// <summary>
        /// These events use the new modifier to hide the inherited Control events of the same
        /// names. Handlers attached through this type receive the child's events as forwarded by
        /// the led1_ handlers below, always with plain EventArgs.
        /// </summary>
        [Category("Action"),
        Description("Occurs when the control is clicked.")]
        public new event EventHandler Click;

        [Category("Mouse"),
        Description("Occurs when a mouse button is pressed.")]
        public new event EventHandler MouseDown;

        [Category("Mouse"),
        Description("Occurs when the mouse enters the visible part of the control.")]
        public new event EventHandler MouseEnter;

        [Category("Mouse"),
        Description("Occurs when the mouse remains stationary inside of the control for an amount of time.")]
        public new event EventHandler MouseHover;

        [Category("Mouse"),
        Description("Occurs when the mouse leaves the visible part of the control.")]
        public new event EventHandler MouseLeave;

        [Category("Mouse"),
        Description("Occurs when the mouse is moved.")]
        public new event EventHandler MouseMove;

        [Category("Mouse"),
        Description("Occurs when a mouse button is released.")]
        public new event EventHandler MouseUp;

        /// <summary>
        /// Each Fire method checks for subscribers before invoking, so raising an event with no
        /// handlers attached does nothing instead of throwing a NullReferenceException.
        /// </summary>
        internal void FireChange(EventArgs e)
        {
            if (Change != null)
                Change(this, e);
        }
        
        /// <summary>
        /// led1_Click calls this, so clicks on the child's surface reach the Click subscribers of
        /// this control.
        /// </summary>
        internal void FireClick(EventArgs e)
        {
            if (Click != null)
                Click(this, e);
        }

        internal void FireMouseDown(EventArgs e)
        {
            if (MouseDown != null)
                MouseDown(this, e);
        }

        internal void FireMouseEnter(EventArgs e)
        {
            if (MouseEnter != null)
                MouseEnter(this, e);
        }
        
        internal void FireMouseHover(EventArgs e)
        {
            if (MouseHover != null)
                MouseHover(this, e);
        }
        
        internal void FireMouseLeave(EventArgs e)
        {
            if (MouseLeave != null)
                MouseLeave(this, e);
        }

        internal void FireMouseMove(EventArgs e)
        {
            if (MouseMove != null)
                MouseMove(this, e);
        }


        internal void FireMouseUp(EventArgs e)
        {
            if (MouseUp != null)
                MouseUp(this, e);
        }

 
        #endregion

        #region Custom shape arrays
        /// <summary>
        /// Each outline is a flat float list with an even count of values, all between 0 and 1, and
        /// it is passed as is to SetCustomShape on the LED style. In the arrows, the small
        /// triangles, the octagon and the star, the first two values repeat as the last two.
        /// </summary>
        private float[] _upArrow = new float[] { 0.5f, 1, 0.85f, 0.5f, 0.65f, 0.5f, 0.65f, 0,
                                                         0.35f, 0, 0.35f, 0.5f, 0.15f, 0.5f, 0.5f, 1 };
        private float[] _downArrow = new float[] {  0.5f, 0, 0.85f, 0.5f, 0.65f, 0.5f, 0.65f, 1, 
                                                          0.35f, 1, 0.35f, 0.5f, 0.15f, 0.5f, 0.5f, 0};
        private float[] _leftArrow = new float[] { 0, 0.5f, 0.5f, 0.85f, 0.5f, 0.65f, 1, 0.65f,
                                                        1, 0.35f, 0.5f, 0.35f, 0.5f, 0.15f, 0, 0.5f };
        private float[] _rightArrow = new float[] {  1, 0.5f, 0.5f, 0.85f, 0.5f, 0.65f, 0, 0.65f, 
                                                          0, 0.35f, 0.5f, 0.35f, 0.5f, 0.15f, 1, 0.5f };
        /// <summary>
        /// Each of these four full-size triangles has six values and does not repeat its opening
        /// pair at the end, unlike every other list in this region.
        /// </summary>
        private float[] _triangle = new float[] { 0, 0f, .5f, 1f, 1, 0 };
        private float[] _leftTriangle = new float[] { 1, 1f, 0f, 0.5f, 1, 0 };
        private float[] _rightTriangle = new float[] { 0, 1f, 1f, 0.5f, 0, 0 };
        private float[] _downTriangle = new float[] { 0f, 1f, 0.5f, 0, 1, 1 };
        /// <summary>
        /// The small triangles stay within 0.2 to 0.8, which leaves a margin that the full-size
        /// triangles above, reaching 0 and 1, do not have.
        /// </summary>
        private float[] _smallUpTriangle = new float[] { 0.5f, 0.8f, 0.8f, 0.2f, 0.2f, 0.2f, 0.5f, 0.8f };
        private float[] _smallDownTriangle = new float[]  { 0.5f, 0.2f, 0.2f, 0.8f, 0.8f, 0.8f, 0.5f, 0.2f };
        private float[] _smallLeftTriangle = new float[] { 0.2f, 0.5f, 0.8f, 0.8f , 0.8f, 0.2f, 0.2f, 0.5f };
        private float[] _smallRightTriangle = new float[] { 0.8f, 0.5f, 0.2f, 0.8f, 0.2f, 0.2f, 0.8f, 0.5f };
        /// <summary>
        /// The octagon has 18 values, with its first pair repeated as the last.
        /// </summary>
        private float[] _octagon = new float[] { 0.293f, 1f, 0.707f, 1f, 1f, 0.707f, 1f, 0.293f, 0.707f, 0f,
                                                        0.293f, 0f, 0f, 0.293f, 0f, 0.707f, 0.293f, 1f };
        /// <summary>
        /// The star has 22 values, with its first pair, 0.5 and 0.95, repeated at the end.
        /// </summary>
        private float[] _star = new float[] { 0.5f, 0.95f, 0.65f, 0.65f, 0.97f, 0.65f, 0.74f, 0.43f, 0.9f, 0.1f, 
                                                      0.5f, 0.3f, 0.1f, 0.1f, 0.25f, 0.44f, 0.03f, 0.65f, 0.35f, 0.65f, 0.5f, 0.95f };
        #endregion

        /// <summary>
        /// This is the backing field for ShapeStyle. The constructor also assigns Star through the
        /// property, and that assignment is what actually pushes the star outline into the LED
        /// style.
        /// </summary>
        private CustomShapes _shapeStyle = CustomShapes.Star;

        /// <summary>
        /// Specifies the different custom shapes available.
        /// </summary>
        public enum CustomShapes
        {
            /// <summary>
            /// Member order sets the underlying integers, from UpArrow as 0 to Star as 13. The
            /// ShapeStyle setter matches by name, so reordering these members does not change which
            /// outline a name selects.
            /// </summary>
            UpArrow, DownArrow, RightArrow, LeftArrow,
            Triangle, LeftTriangle, RightTriangle, DownTriangle,
            SmallUpTriangle, SmallLeftTriangle, SmallRightTriangle, SmallDownTriangle,
            Octagon, Star
        }

		/// <summary>
		/// InitializeComponent must run first, because the ShapeStyle setter writes into led1,
		/// which is created there.
		/// </summary>
		public CustomShape()
		{
			// This call is required by the Windows.Forms Designer.
			InitializeComponent();
                        
            // Set default values
            this.ShapeStyle = CustomShapes.Star;

        }

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// Managed resources are released only when disposing is true. components is checked
			// for null because the field starts as null.
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

        #region FlashTrackLED methods

        /// <summary>
        /// The value is forwarded straight to led1 and no copy is kept here, so the getter always
        /// reflects the child's current state.
        /// </summary>
        [Category("Appearance"),
        Description("The line style used to render the outline of the object.")]
        public BevelTypeEnum BorderType
        {
            get { return led1.BorderType; }
            set { led1.BorderType = value; }
        }

        [Category("Appearance"),
        Description("The border color."),
        DefaultValue(typeof(Color), "Black")]
        public Color BorderColor
        {
            get { return led1.BorderColor; }
            set { led1.BorderColor = value; }
        }

        /// <summary>
        /// The Editor attribute lets the designer edit the width with FlashTrackBarValueEditor; no
        /// range check happens in this class.
        /// </summary>
        [Category("Appearance"),
        Description("The border width."), 
        Editor(typeof(GALDALOR.Instruments.Common.FlashTrackBarValueEditor), typeof(System.Drawing.Design.UITypeEditor))]
        public int BorderWidth
        {
            get { return led1.BorderWidth; }
            set { led1.BorderWidth = value; }
        }

        [Category("Appearance"),
        Description("The rendering quality for this control."),
        DefaultValue(SmoothingMode.Default)]
        public SmoothingMode SmoothingMode
        {
            get { return led1.SmoothingMode; }
            set { led1.SmoothingMode = value; }
        }

        /// <summary>
        /// The value is forwarded to led1.Value with no check here. The track bar set up in
        /// IFlashTrackInfo.Configure offers 0 to 5.
        /// </summary>
        [Category("Appearance"),
        Description("The value of the control."),
        DefaultValue(0)]
        public int Value
        {
            get { return led1.Value; }
            set { led1.Value = value; }
        }

        /// <summary>
        /// This reads and writes the first entry of led1.Styles, so at least one style must exist.
        /// InitializeComponent creates Style1 before any caller can reach this.
        /// </summary>
        [Category("Appearance"),
        Description("The 'ON' color of the LED segment."),
        DefaultValue(typeof(System.Drawing.Color), "Blue")]
        public System.Drawing.Color OnColor
        {
            get { return led1.Styles[0].OnColor; }
            set { led1.Styles[0].OnColor = value; }
        }

        [Category("Appearance"),
        Description("The 'OFF' color of the LED segment."),
        DefaultValue(typeof(System.Drawing.Color), "Navy")]
        public System.Drawing.Color OffColor
        {
            get { return led1.Styles[0].OffColor; }
            set { led1.Styles[0].OffColor = value; }
        }

        /// <summary>
        /// BackColor hides Control.BackColor with new. Setting it through this type colors the
        /// child, while code holding a base Control reference reaches the inherited property
        /// instead.
        /// </summary>
        [Category("Appearance"),
        Description("The background color."),
        DefaultValue(typeof(Color), "Control")]
        public new Color BackColor
        {
            get { return led1.BackColor; }
            set { led1.BackColor = value; }
        }

        /// <summary>
        /// This reads through led1.BackPicture, so it depends on that object being non-null.
        /// </summary>
        [Category("Appearance"),
        Description("The image object used to render the background of the control.")]
        public Image BackPicture
        {
            get { return led1.BackPicture.Image; }
            set { led1.BackPicture.Image = value; }
        }

        [Category("Appearance"),
        Description("The shape used when rendering LEDs of this style."),
        DefaultValue(CustomShapes.Star)]
        public CustomShapes ShapeStyle
        {
            get { return _shapeStyle; }
            set
            {
                // The enum is stored before the switch, so the getter returns whatever was
                // assigned even when no case below matches.
                _shapeStyle = value;

                // Every case puts the first style into custom-shape mode and hands it the matching
                // outline array. For example, assigning Octagon passes the 18-value _octagon list
                // to SetCustomShape. A value cast from an integer outside the enum matches no case
                // and leaves the drawn shape unchanged.
                switch (_shapeStyle)
                {
                    case CustomShapes.UpArrow:
                        led1.Styles[0].ShapeStyle = LEDShapeStyle.CustomShape;
                        led1.Styles[0].SetCustomShape(_upArrow);
                        break;
                    case CustomShapes.DownArrow:
                        led1.Styles[0].ShapeStyle = LEDShapeStyle.CustomShape;
                        led1.Styles[0].SetCustomShape(_downArrow);
                        break;
                    case CustomShapes.RightArrow:
                        led1.Styles[0].ShapeStyle = LEDShapeStyle.CustomShape;
                        led1.Styles[0].SetCustomShape(_rightArrow);
                        break;
                    case CustomShapes.LeftArrow:
                        led1.Styles[0].ShapeStyle = LEDShapeStyle.CustomShape;
                        led1.Styles[0].SetCustomShape(_leftArrow);
                        break;
                    case CustomShapes.Triangle:
                        led1.Styles[0].ShapeStyle = LEDShapeStyle.CustomShape;
                        led1.Styles[0].SetCustomShape(_triangle);
                        break;
                    case CustomShapes.LeftTriangle:
                        led1.Styles[0].ShapeStyle = LEDShapeStyle.CustomShape;
                        led1.Styles[0].SetCustomShape(_leftTriangle);
                        break;
                    case CustomShapes.RightTriangle:
                        led1.Styles[0].ShapeStyle = LEDShapeStyle.CustomShape;
                        led1.Styles[0].SetCustomShape(_rightTriangle);
                        break;
                    case CustomShapes.DownTriangle:
                        led1.Styles[0].ShapeStyle = LEDShapeStyle.CustomShape;
                        led1.Styles[0].SetCustomShape(_downTriangle);
                        break;
                    case CustomShapes.SmallUpTriangle:
                        led1.Styles[0].ShapeStyle = LEDShapeStyle.CustomShape;
                        led1.Styles[0].SetCustomShape(_smallUpTriangle);
                        break;
                    case CustomShapes.SmallDownTriangle:
                        led1.Styles[0].ShapeStyle = LEDShapeStyle.CustomShape;
                        led1.Styles[0].SetCustomShape(_smallDownTriangle);
                        break;
                    case CustomShapes.SmallLeftTriangle:
                        led1.Styles[0].ShapeStyle = LEDShapeStyle.CustomShape;
                        led1.Styles[0].SetCustomShape(_smallLeftTriangle);
                        break;
                    case CustomShapes.SmallRightTriangle:
                        led1.Styles[0].ShapeStyle = LEDShapeStyle.CustomShape;
                        led1.Styles[0].SetCustomShape(_smallRightTriangle);
                        break;
                    case CustomShapes.Octagon:
                        led1.Styles[0].ShapeStyle = LEDShapeStyle.CustomShape;
                        led1.Styles[0].SetCustomShape(_octagon);
                        break;
                    case CustomShapes.Star:
                        led1.Styles[0].ShapeStyle = LEDShapeStyle.CustomShape;
                        led1.Styles[0].SetCustomShape(_star);
                        break;
                }
            }
        }

        /// <summary>
        /// This is forwarded to led1. InitializeComponent turns it on, which matches the
        /// DefaultValue of true.
        /// </summary>
        [Category("Behavior"),
        Description("Enables value changes with mouse input."),
        DefaultValue(true)]
        public bool MouseControl
        {
            get { return led1.MouseControl; }
            set { led1.MouseControl = value; }
        }

        /// <summary>
        /// BeginInit/EndInit on led1 and SuspendLayout/ResumeLayout bracket the setup, so the
        /// child's initialization and layout finish only after all its properties are set. led1
        /// sits at 0,0 with the same 56 by 56 size as this control and is anchored on all four
        /// sides, so it stretches to fill whatever size this control is given. One style, Style1,
        /// is created in custom-shape mode and assigned to LED item 0, and every child event is
        /// wired to a forwarding handler.
        /// </summary>
        private void InitializeComponent()
        {
            System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(CustomShape));
            this.led1 = new GALDALOR.Instruments.LED.LED();
            this.ImageCollection1 = new GALDALOR.Instruments.Common.ImageCollection();
            ((System.ComponentModel.ISupportInitialize)(this.led1)).BeginInit();
            this.SuspendLayout();
            // 
            // led1
            // 
            this.led1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.led1.Location = new System.Drawing.Point(0, 0);
            this.led1.Mode = GALDALOR.Instruments.Common.LEDMode.Toggle;
            this.led1.MouseControl = true;
            this.led1.Name = "led1";
            this.led1.Size = new System.Drawing.Size(56, 56);
            this.led1.TabIndex = 0;
            this.led1.Styles.Create("Style1", "[none]", "[none]", System.Drawing.Color.DeepSkyBlue, System.Drawing.Color.Navy, GALDALOR.Instruments.Common.LEDShapeStyle.CustomShape);
            this.led1.LEDs.UpdateItem(0, "Style1");
            this.led1.Click += new System.EventHandler(this.led1_Click);
            this.led1.Change += new System.EventHandler(this.led1_Change);
            this.led1.MouseUp += new System.Windows.Forms.MouseEventHandler(this.led1_MouseUp);
            this.led1.MouseEnter += new System.EventHandler(this.led1_MouseEnter);
            this.led1.MouseHover += new System.EventHandler(this.led1_MouseHover);
            this.led1.MouseMove += new System.Windows.Forms.MouseEventHandler(this.led1_MouseMove);
            this.led1.MouseLeave += new System.EventHandler(this.led1_MouseLeave);
            this.led1.MouseDown += new System.Windows.Forms.MouseEventHandler(this.led1_MouseDown);
            // 
            // ImageCollection1
            // 
            this.ImageCollection1.DataStream = ((GALDALOR.Instruments.Common.XMLDataType)(resources.GetObject("ImageCollection1.DataStream")));
            // 
            // CustomShape
            // 
            this.Controls.Add(this.led1);
            this.Name = "CustomShape";
            this.Size = new System.Drawing.Size(56, 56);
            ((System.ComponentModel.ISupportInitialize)(this.led1)).EndInit();
            this.ResumeLayout(false);

        }
        #endregion

        #region IFlashTrackInfo members

        /// <summary>
        /// The context string is not read. The bar always gets Min 0, Max 5 and a visible value,
        /// whatever control or context asks.
        /// </summary>
        void IFlashTrackInfo.Configure(string context, FlashTrackBar bar)
        {
            bar.Min = 0;
            bar.Max = 5;
            bar.ShowValue = true;
        }

        #endregion

        #region internal event code

        /// <summary>
        /// Each handler raises this control's matching event with a fresh EventArgs, so subscribers
        /// see this control as the sender rather than led1.
        /// </summary>
        private void led1_Change(object sender, EventArgs e)
        {
            this.FireChange(new EventArgs());
        }

        private void led1_Click(object sender, System.EventArgs e)
        {
            this.FireClick(new EventArgs());
        }

        /// <summary>
        /// The MouseEventArgs from led1 is not passed on. Subscribers to MouseDown, MouseMove and
        /// MouseUp get a plain EventArgs without the button, location or click count.
        /// </summary>
        private void led1_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e)
        {
            this.FireMouseDown(new EventArgs());
        }

        private void led1_MouseEnter(object sender, System.EventArgs e)
        {
            this.FireMouseEnter(new EventArgs());
        }

        private void led1_MouseHover(object sender, System.EventArgs e)
        {
            this.FireMouseHover(new EventArgs());
        }

        private void led1_MouseLeave(object sender, System.EventArgs e)
        {
            this.FireMouseLeave(new EventArgs());
        }

        private void led1_MouseMove(object sender, System.Windows.Forms.MouseEventArgs e)
        {
            this.FireMouseMove(new EventArgs());
        }

        private void led1_MouseUp(object sender, System.Windows.Forms.MouseEventArgs e)
        {
            this.FireMouseUp(new EventArgs());
        }
        #endregion
    }

	#endregion

}
