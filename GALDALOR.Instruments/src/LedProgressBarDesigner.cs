/*
 * Hides selected inherited properties of the designed control from design-time tooling by removing
 * their entries after the base designer has filtered the property set.
 */
using System.Windows.Forms;
using System.Collections;

namespace GALDALOR.Instruments.LED
{
	public class LedProgressBarDesigner : System.Windows.Forms.Design.ControlDesigner
	{
		protected override void PostFilterProperties(System.Collections.IDictionary Properties) {
			base.PostFilterProperties(Properties);

			string[] delete_attrs = {"Font",
									 "BackgroundImage",
									 "ForeColor",
									 "RightToLeft",
									 "TabStop",
									 "TabIndex",
									 "CausesValidation",
									 "Enabled",
									 "AutoScrollMargin",
									 "AutoScrollMinSize",
									 "Value",
									 "BackColor"};
			
			foreach (string s in delete_attrs) {
				// Removal is keyed by property name, and a name absent from the dictionary leaves
				// it unchanged.
				Properties.Remove(s);
			}
		}
	}
}
