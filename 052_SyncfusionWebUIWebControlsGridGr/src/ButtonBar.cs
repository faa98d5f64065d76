namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
	using System;
	using System.Drawing;
	using System.ComponentModel;
	using System.Reflection;
	using System.Web.UI;
	using System.Web.UI.WebControls;

	using Syncfusion.Collections.Web;
	using Syncfusion.Windows.Forms.Grid.Grouping;


	/// <summary>
	/// Represents a bar with a row of buttons within the GridGroupingControl.
	///	Build a ButtonBar with BarItems such as ButtonBarItem
	///  
	/// </summary>
	public class ButtonBar : Bar 
	{
		#region Instance variables

		private TableItemStyle			editorStyle;
		private ITemplate				buttonTemplate;
	
		
		#endregion

		#region Constructor
		/// <summary>
		/// Default Constructor
		/// </summary>
		public ButtonBar()
		{
			
		}
		#endregion
		/// <summary>
		///  Converts the bar to a representative string
		/// </summary>
		/// <returns>Returns a string</returns>
		public override string ToString()
		{
			// Only the Visible flag varies here; NavigatorBar and PagerBar override this with
			// their own prefixes.
			return "Custom " + (this.Visible?"(Visible)":"(Hidden)");
		}

		#region Internal Methods
		/// <summary>
		/// True if the bar template or any single item template is set; an empty bar with no bar
		/// template gives false.
		/// </summary>
		internal bool AreTemplatesAvailable()
		{
			if ( this.buttonTemplate != null )
				return true;

			// The foreach casts every item to ButtonBarItem, so any other BarItem type in the
			// collection throws here.
			foreach ( ButtonBarItem item in this.BarItems )
				if ( item.ButtonTemplate != null )
					return true;

			return false;
		}
		#endregion
		#region Public Properties

		/// <summary>
		///  Specifies the vertical indent of the ButtonBar within the GridGroupingControl, from the edges of the 
		///  control.
		/// </summary>
		///	<value>Pixel value</value>
		/// <default>15px</default>
		///  
		[
		Description("Specifies the vertical indent of the ButtonBar."),
		Bindable(true),
		DefaultValue(typeof(System.Web.UI.WebControls.Unit),"15px"),
		]
		public System.Web.UI.WebControls.Unit VerticalIndent
		{
			get
			{
				// Each setter below removes its key when given the default, so a missing entry
				// means the default and view state stays small.
				object value = this.ViewState["VertIndent"];
				if (value == null)
				{
					// An integer converts to a pixel Unit, so this is the same 15px the setter
					// compares against.
					return (System.Web.UI.WebControls.Unit) (15);
				}
				else
				{
					return (System.Web.UI.WebControls.Unit) value;
				}
			}

			set
			{
				// Setting 15px removes the key instead of storing it, so the stored value is
				// always a non-default one.
				if (value != System.Web.UI.WebControls.Unit.Pixel(15))
				{
					this.ViewState["VertIndent"] = value;
				}
				else
				{
					this.ViewState.Remove("VertIndent");
				}
			}
		}

		/// <summary>
		///  Specifies relative vertical position of the ButtonBar, with the default being a position below the grid.
		/// </summary>
		///	<value>RelativePosition</value>
		///	<default>BelowGrid</default>
		///  
		[
		Description("Specifies the relative vertical position of the ButtonBar."),
		Bindable(true),
		DefaultValue(RelativePosition.BelowGrid)
		]
		public RelativePosition RelativePosition
		{
			get
			{
				object value = this.ViewState["VertPos"];
				if (value == null)
				{
					return RelativePosition.BelowGrid;
				}
				else
				{
					return (RelativePosition) value;
				}
			}

			set
			{
				if (value != RelativePosition.BelowGrid)
				{
					this.ViewState["VertPos"] = value;
				}
				else
				{
					this.ViewState.Remove("VertPos");
				}
			}
		}

		/// <summary>
		/// Specifies the height of the buttons within the ButtonBar
		/// </summary>
		///	<value>Pixel value</value>
		///	<default>24px</default>
		///  
		[
		Description("Specifies the height of the buttons within the ButtonBar."),
		Bindable(true),
		DefaultValue(typeof(System.Web.UI.WebControls.Unit),"24px")
		]
		public System.Web.UI.WebControls.Unit ButtonHeight
		{
			get
			{
				object value = this.ViewState["ButtonHeight"];
				if (value == null)
				{
					// 24 becomes 24px, the same value the setter removes from view state.
					return (System.Web.UI.WebControls.Unit) (24);
				}
				else
				{
					return (System.Web.UI.WebControls.Unit) value;
				}
			}

			set
			{
				if (value != System.Web.UI.WebControls.Unit.Pixel(24))
				{
					this.ViewState["ButtonHeight"] = value;
				}
				else
				{
					this.ViewState.Remove("ButtonHeight");
				}
			}
		}

		/// <summary>
		/// Specifies the width of buttons within the ButtonBar.
		/// </summary>
		///	<value>Pixel value</value>
		///	<default>24px</default>
		///  
		[
		Description("Specifies the width of buttons within the ButtonBar."),
		Bindable(true),
		DefaultValue(typeof(System.Web.UI.WebControls.Unit),"24px")
		]
		public System.Web.UI.WebControls.Unit ButtonWidth
		{
			get
			{
				object value = this.ViewState["ButtonWidth"];
				if (value == null)
				{
					return (System.Web.UI.WebControls.Unit) (24);
				}
				else
				{
					return (System.Web.UI.WebControls.Unit) value;
				}
			}

			set
			{
				if (value != System.Web.UI.WebControls.Unit.Pixel(24))
				{
					this.ViewState["ButtonWidth"] = value;
				}
				else
				{
					this.ViewState.Remove("ButtonWidth");
				}
			}
		}

		/// <summary>
		/// Determines the background color of the buttons within the ButtonBar.
		/// Use <b>ButtonBarItem.BackColor</b> to set the background color for a particular button.
		/// Use <b>ButtonBarItem.BackColorScheme</b> to set the Color-scheme of the buttons in the bar
		/// </summary>
		///	<value>A Color</value>
		///	<default>Control</default>
		///  
		[
		Description("Determines the background color of the buttons within the ButtonBar."),
		Bindable(true),
		DefaultValue(typeof(System.Drawing.KnownColor), "Control"),
		]
		public Color ButtonBackColor 
		{
			get
			{
				object value = this.ViewState["ButtonBackColor"];
				if (value == null)
				{
					return System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control);
				}
				else
				{
					return (System.Drawing.Color) value;
				}
			}

			set
			{
				// Only the known colour Control counts as the default; an ARGB colour equal to it
				// but not known is still stored.
				if (!(value.IsKnownColor == true && value.ToKnownColor() == KnownColor.Control))
				{
					this.ViewState["ButtonBackColor"] = value;
				}
				else
				{
					this.ViewState.Remove("ButtonBackColor");
				}
			}
		}
		
		/// <summary>
		/// Specifies the style of the editor, if any, that accompanies the compound buttons in the ButtonBar
		/// </summary>
		///	<value>A TableItemStyle</value>
		///  
		[
		Description("Specifies the style of the editor if any that accompanies the compound buttons in the ButtonBar."),
		PersistenceMode(PersistenceMode.InnerProperty),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content)
		]
		public TableItemStyle EditorStyle 
		{
			get
			{
				// Created on first use; if the bar is already tracking, the new style must track
				// too or its changes would not be saved.
				if (this.editorStyle == null)
				{
					this.editorStyle = new TableItemStyle();
					if (IsTrackingViewState)
					{
						((IStateManager) this.editorStyle).TrackViewState();
					}
				}

				return this.editorStyle;
			}
		}

        /// <summary>
        /// Returns or sets the buttonTemplate
        /// </summary>
        /// <value>ITemplate value</value>
		[
			Description("Specifies the template used for rendering buttons."),
			PersistenceMode(PersistenceMode.InnerProperty),
			TemplateContainer(typeof(GridButtonBarItemCellTemplated)),
			Browsable(false),
			DefaultValue(null)
		]
		public virtual ITemplate ButtonTemplate
        {
            get
            {
                return this.buttonTemplate;
            }
            set
            {
                this.buttonTemplate= value;
            }
		}
		#endregion

		#region Saving and Load Viewstate
		/// <summary>
		/// Loads its state from a an object
		/// </summary>
		/// <param name="savedState">An object</param>
		///  
		protected override void LoadViewState(object savedState)
		{
			if (savedState != null)
			{
				// Slot order is base state, editor style, then template method name, matching
				// SaveViewState.
				object[] s = (object[]) savedState;
				if (s[0] != null)
				{
					base.LoadViewState(s[0]);
				}
				if (s[1] != null)
				{
					((IStateManager) EditorStyle).LoadViewState(s[1]);
				}
				if (s[2] != null)
				{
					// Rebuilds the template by binding to the method named in the saved state on
					// the grid's naming container; that method must exist there by that name on
					// every postback.
					BuildTemplateMethod buildMethod = (BuildTemplateMethod) Delegate.CreateDelegate(typeof(BuildTemplateMethod),
						((Control) this.Owner.Owner).NamingContainer, (string) s[2]);
					this.buttonTemplate = new CompiledTemplateBuilder(buildMethod);
				}
			}
		}

		/// <summary>
		/// Save its state as an object
		/// </summary>
		///  
		protected override object SaveViewState()
		{
			object baseState = base.SaveViewState();
			object editorState = null;
			object templateState = null;

			if (editorStyle != null)
			{
				editorState = ((IStateManager) this.editorStyle).SaveViewState();
			}

			// Only compiled templates can be saved, as the name of their build method; other
			// ITemplate instances are lost on postback.
			if(buttonTemplate != null && this.buttonTemplate is CompiledTemplateBuilder)
			{
				// Reads the private _buildTemplateMethod field by reflection, so this depends on
				// CompiledTemplateBuilder's internal layout and throws if the field is absent.
				MethodInfo method = (buttonTemplate.GetType().GetField("_buildTemplateMethod",
				System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).GetValue(buttonTemplate) as System.Web.UI.BuildTemplateMethod).Method;
				templateState = method.GetType().GetProperty("Name" , 
					System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.Public).GetValue(method,null);
			}

			// Returns null when nothing changed, so the page stores no state for an unchanged bar.
			if (baseState == null && editorState == null && templateState == null)
			{
				return null;
			}
			else
			{
				return new object[]{
									   baseState,
									   editorState,
									   templateState
								   };
			}
		}
		#endregion

		#region Tracking ViewState
		/// <summary>
		/// Tells object to track changes made to its state
		/// </summary>
		///  
		protected override void TrackViewState()
		{
			base.TrackViewState();
			// A style not yet created starts tracking in the EditorStyle getter when it is first
			// accessed.
			if (editorStyle != null)
			{
				((IStateManager) editorStyle).TrackViewState();
			}
		}
		#endregion
	}
}
