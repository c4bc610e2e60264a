namespace Infragistics.Win.UltraWinStatusBar
{
	using System;
    using System.ComponentModel;
    using Infragistics.Win;
    using Infragistics.Win.UltraWinProgressBar;
    using Infragistics.Shared;

    /// <summary>
    /// Used to describe the appearance of a StatusBarPanel.
    /// </summary>
    [TypeConverter(typeof(System.ComponentModel.ExpandableObjectConverter))]	
    public class ProgressBarInfo : Infragistics.Shared.SubObjectBase,
        Infragistics.Win.UltraWinProgressBar.IProgressBarInfo
    {
        #region Constants

		/// <summary>
		/// Minimum, maximum and value defaults give a 0 to 100 range starting empty.
		/// ShouldSerialize and Reset compare against these same constants, so changing one changes
		/// what counts as a default.
		/// </summary>
		private const int DEFAULT_MIN = 0;

		private const int DEFAULT_MAX = 100;

		private const int DEFAULT_VALUE = 0;

		private const ProgressBarStyle DEFAULT_STYLE = ProgressBarStyle.Continuous;

		private const bool DEFAULT_SHOW_LABEL = true;

		#endregion Constants

		#region Private Members

		private int m_minimum = ProgressBarInfo.DEFAULT_MIN;

        private int m_maximum = ProgressBarInfo.DEFAULT_MAX;

        private AppearanceHolder m_appearanceHolder = null;

		private AppearanceHolder m_fillAppearanceHolder = null;

		private int m_value = ProgressBarInfo.DEFAULT_VALUE;

		private Infragistics.Win.UltraWinProgressBar.ProgressBarStyle m_style = ProgressBarInfo.DEFAULT_STYLE;

		private AppearancesCollection m_appearances = null;

		/// <summary>
		/// "[Formatted]" is the default label text. The Label DefaultValue attribute,
		/// ShouldSerialize and Reset repeat this literal, so all four must stay in step.
		/// </summary>
		private string m_strLabel = "[Formatted]";

		/// <summary>
		/// "P0" is the standard percent format with no decimals; for example, a ratio of 0.5
		/// formats as "50 %" under the invariant culture. It is repeated in the PercentFormat
		/// attribute, ShouldSerialize and Reset.
		/// </summary>
		private string m_strPercentFormat = "P0";

		private bool m_bShowLabel = ProgressBarInfo.DEFAULT_SHOW_LABEL;

		/// <summary>
		/// -1 is the default segment width. The setter accepts any int, so -1 is only a value that
		/// ShouldSerialize and Reset treat as the default.
		/// </summary>
		private int m_segmentWidth = -1;

		/// <summary>
		/// Null until assigned through the internal FormatInfo property. It is passed on unchanged
		/// through IProgressBarInfo.FormatInfo.
		/// </summary>
		private IFormatProvider m_formatInfo = null;
        #endregion //Private Members

        #region Public/Protected Members

        #region Minimum
		/// <summary>
		/// Gets or sets the minimum value that can be assigned to the progress bar.
		/// </summary>		
		/// <exception cref="System.ArgumentOutOfRangeException">The value/s specified for the minimum is (are) invalid. This can occur when value is greater than the maximum. </exception>
		[DefaultValue(DEFAULT_MIN)]
		[LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_ProgressBarInfo_P_Minimum")]
		public int Minimum
		{
			get { return this.m_minimum; }
			set
			{
				// Setting the same value returns early, so no change notification fires.
				if (this.m_minimum == value)
					return;

				// Minimum may equal Maximum but never exceed it. The check runs before the
				// assignment, so a rejected value leaves the state unchanged.
				if (value > this.m_maximum)
					throw new ArgumentOutOfRangeException(StringResources.GetString("LE_V2_Exception_21"));

				this.m_minimum = value;

				// Value is pulled up into the new range through its setter, so a Value
				// notification fires before the Minimum one. With Min 0, Max 100, Value 10,
				// setting Minimum to 20 makes Value 20.
				if (this.m_value < value)
					this.Value = value;

				this.NotifyPropChange(ProgressBarPropertyIds.Minimum);
			}
		}
		#endregion //Minimum

		#region Maximum
		/// <summary>
		/// Gets or sets the maximum value that can be assigned to the progress bar.
		/// </summary>		
		/// <exception cref="System.ArgumentException">The value/s specified for the maximum is (are) invalid. This can occur when value is less than the minimum. </exception>
		[DefaultValue(DEFAULT_MAX)]
		[LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_ProgressBarInfo_P_Maximum")]
		public int Maximum
		{
			get { return this.m_maximum; }
			set
			{
				// Setting the same value returns early, so no change notification fires.
				if (this.m_maximum == value)
					return;

				// Maximum may equal Minimum but never drop below it. The check runs before the
				// assignment, so a rejected value leaves the state unchanged.
				if (value < this.m_minimum)
					throw new ArgumentOutOfRangeException(StringResources.GetString("LE_V2_Exception_22"));

				this.m_maximum = value;

				// Value is pulled down into the new range through its setter, so a Value
				// notification fires first. With Value 80, setting Maximum to 50 makes Value 50.
				if (this.m_value > value)
					this.Value = value;

				this.NotifyPropChange(ProgressBarPropertyIds.Maximum);
			}
		}
		#endregion //Maximum

		#region Appearance
		/// <summary>
		/// Gets or sets the object which controls the visual settings used to draw the control.
		/// </summary>
		/// <seealso cref="HasAppearance"/>
		/// <seealso cref="ShouldSerializeAppearance"/>
		/// <seealso cref="ResetAppearance"/>
		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_ProgressBarInfo_P_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public AppearanceBase Appearance
		{
			get
			{
				// The holder is created lazily, so HasAppearance stays false until Appearance is
				// read or set.
				if (this.m_appearanceHolder == null)
				{
					this.m_appearanceHolder = new AppearanceHolder();

					// Create the appearance object and listen for prop changes on it
					//
					this.m_appearanceHolder.SubObjectPropChanged += new SubObjectPropChangeEventHandler(this.SubObjectPropChangeHandler);
				}

				// The collection is reassigned on every read so the holder uses whatever
				// InitAppearances last supplied, even if that came after the holder was created.
				this.m_appearanceHolder.Collection = this.m_appearances;

				return this.m_appearanceHolder.Appearance;
			}

			set
			{
				// Three cases let the assignment through: no holder yet, a holder with nothing
				// set, or a different object. Assigning the object already held sends no
				// notification.
				if (this.m_appearanceHolder == null ||
					!this.m_appearanceHolder.HasAppearance ||
					value != this.m_appearanceHolder.Appearance)
				{
					if (this.m_appearanceHolder == null)
					{
						this.m_appearanceHolder = new AppearanceHolder();

						// Create the appearance object and listen for prop changes on it
						//
						this.m_appearanceHolder.SubObjectPropChanged += new SubObjectPropChangeEventHandler(this.SubObjectPropChangeHandler);
					}

					this.m_appearanceHolder.Collection = this.m_appearances;
					this.m_appearanceHolder.Appearance = value;

					this.NotifyPropChange(ProgressBarPropertyIds.Appearance);
				}
			}
		}

		/// <summary>
		/// Returns true if an appearance exists.
		/// </summary>
		/// <seealso cref="Appearance"/>
		/// <seealso cref="ShouldSerializeAppearance"/>
		/// <seealso cref="ResetAppearance"/>
		[Browsable(false)]
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool HasAppearance
		{
			get
			{
				// Reports false without creating the holder, unlike reading Appearance, so this
				// check has no side effect.
				return this.m_appearanceHolder != null &&
					this.m_appearanceHolder.HasAppearance;
			}
		}

		/// <summary>
		/// Indicates if the appearance should be serialized at design-time.
		/// </summary>
		/// <returns>True if the appearance should be serialized</returns>
		protected bool ShouldSerializeAppearance()
		{
			// HasAppearance is checked first so the holder is never dereferenced while null.
			return this.HasAppearance &&
				this.m_appearanceHolder.ShouldSerialize();
		}

		/// <summary>
		/// Resets the appearance to its default values.
		/// </summary>
		/// <seealso cref="Appearance"/>
		/// <seealso cref="HasAppearance"/>
		/// <seealso cref="ShouldSerializeAppearance"/>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetAppearance()
		{
			// Nothing is notified when no appearance exists, so resetting a fresh object is
			// silent.
			if (this.HasAppearance)
			{
				this.m_appearanceHolder.Reset();
				this.NotifyPropChange(ProgressBarPropertyIds.Appearance);
			}
		}

		#endregion //Appearance	
    
		#region FillAppearance
		/// <summary>
		/// Gets or sets the object which controls the visual settings used to draw the fill portion of the control.
		/// </summary>
		/// <seealso cref="HasFillAppearance"/>
		/// <seealso cref="ShouldSerializeFillAppearance"/>
		/// <seealso cref="ResetFillAppearance"/>
		[LocalizedDescription("LD_ProgressBarInfo_P_FillAppearance")]
		[LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public AppearanceBase FillAppearance
		{
			get
			{
				// The fill holder follows the same lazy creation as the main appearance holder and
				// is hooked to the same change handler.
				if (this.m_fillAppearanceHolder == null)
				{
					this.m_fillAppearanceHolder = new AppearanceHolder();

					// Create the appearance object and listen for prop changes on it
					//
					this.m_fillAppearanceHolder.SubObjectPropChanged += new SubObjectPropChangeEventHandler(this.SubObjectPropChangeHandler);
				}

				this.m_fillAppearanceHolder.Collection = this.m_appearances;

				return this.m_fillAppearanceHolder.Appearance;
			}

			set
			{
				// Same rule as Appearance: re-assigning the object already held sends no
				// notification.
				if (this.m_fillAppearanceHolder == null ||
					!this.m_fillAppearanceHolder.HasAppearance ||
					value != this.m_fillAppearanceHolder.Appearance)
				{
					if (this.m_fillAppearanceHolder == null)
					{
						this.m_fillAppearanceHolder = new AppearanceHolder();

						// Create the appearance object and listen for prop changes on it
						//
						this.m_fillAppearanceHolder.SubObjectPropChanged += new SubObjectPropChangeEventHandler(this.SubObjectPropChangeHandler);
					}

					this.m_fillAppearanceHolder.Collection = this.m_appearances;
					this.m_fillAppearanceHolder.Appearance = value;

					this.NotifyPropChange(ProgressBarPropertyIds.FillAppearance);
				}
			}
		}

		/// <summary>
		/// Returns true if a fill appearance exists.
		/// </summary>
		/// <seealso cref="FillAppearance"/>
		/// <seealso cref="ShouldSerializeFillAppearance"/>
		/// <seealso cref="ResetFillAppearance"/>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public bool HasFillAppearance
		{
			get
			{
				return this.m_fillAppearanceHolder != null &&
					this.m_fillAppearanceHolder.HasAppearance;
			}
		}

		/// <summary>
		/// Indicates if the fill appearance should be serialized at design-time.
		/// </summary>
		/// <returns>True if the fill appearance should be serialized</returns>
		protected bool ShouldSerializeFillAppearance()
		{
			return this.HasFillAppearance &&
				this.m_fillAppearanceHolder.ShouldSerialize();
		}

		/// <summary>
		/// Resets the fill appearance to its default values.
		/// </summary>
		/// <seealso cref="FillAppearance"/>
		/// <seealso cref="HasFillAppearance"/>
		/// <seealso cref="ShouldSerializeFillAppearance"/>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetFillAppearance()
		{
			// Nothing is notified when no fill appearance exists.
			if (this.HasFillAppearance)
			{
				this.m_fillAppearanceHolder.Reset();
				this.NotifyPropChange(ProgressBarPropertyIds.FillAppearance);
			}
		}
		#endregion //FillAppearance	
    
		#region Value	
		/// <summary>
		/// Gets or sets the value for the progress bar.
		/// </summary>		
		[DefaultValue(DEFAULT_VALUE)]
		[LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_ProgressBarInfo_P_Value")]
		public int Value
		{
			get { return this.m_value; }

			set
			{
				// Setting the same value returns early, so no change notification fires.
				if (this.m_value == value)
					return;

				// Both bounds are inclusive: with the range 0 to 100, both 0 and 100 are accepted,
				// and 101 throws.
				if (value < this.m_minimum || value > this.m_maximum)
					throw new ArgumentOutOfRangeException(StringResources.GetString("LE_V2_Exception_23"));

				this.m_value = value;

				this.NotifyPropChange(ProgressBarPropertyIds.Value);
			}
		}    
		#endregion //Value

		#region Style
        /// <summary>
        /// Returns or sets the style of the progress bar.
        /// </summary>
		[LocalizedCategory("LC_Appearance")]
        [DefaultValue(DEFAULT_STYLE)]
        [LocalizedDescription("LD_ProgressBarInfo_P_Style")]
        public Infragistics.Win.UltraWinProgressBar.ProgressBarStyle Style
        {
			get { return this.m_style; }

			set
			{
				// The equality check runs before enum validation, so assigning the current value
				// never throws.
				if (value == this.m_style)
					return;

			    // An int cast to the enum can hold an undefined value; such values are rejected
			    // here before being stored.
			    if ( false == System.Enum.IsDefined( typeof( Infragistics.Win.UltraWinProgressBar.ProgressBarStyle ), value ) )
			        throw new InvalidEnumArgumentException("value", (int)value, typeof(Infragistics.Win.UltraWinProgressBar.ProgressBarStyle) );

				this.m_style = value;

				this.NotifyPropChange(ProgressBarPropertyIds.Style);
			}
        }

		#endregion //Style

		#region Label

		/// <summary>
		/// Gets or sets the a format string for the progress bar label.
		/// </summary>		
		[DefaultValue("[Formatted]")]
		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_ProgressBarInfo_P_Label")]
		[Localizable(true)]
		public string Label
		{
			get { return this.m_strLabel; }
			set
			{
				if (this.m_strLabel == value)
					return;

				// Null is stored as an empty string, so the getter never returns null. The
				// early-return check compares against the raw value, so assigning null when the
				// label is already empty still sends a notification.
				if (value == null)
					this.m_strLabel = string.Empty;
				else
					this.m_strLabel = value;

				this.NotifyPropChange(ProgressBarPropertyIds.LabelText);
			}
		}

		/// <summary>
		/// Gets or sets the numeric format to use for the progress bar
		/// </summary>	
		[DefaultValue("P0")]
		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_ProgressBarInfo_P_PercentFormat")]
		[Localizable(true)]
		public string PercentFormat
		{
			get { return this.m_strPercentFormat; }
			set
			{
				if (this.m_strPercentFormat == value)
					return;

                // PercentFormat is stored as given, including null.
                this.m_strPercentFormat = value;

				this.NotifyPropChange(ProgressBarPropertyIds.PercentFormat);
			}
		}

		/// <summary>
		/// Gets or sets a value indicating whether to display the progress bar percentage.
		/// </summary>		
		[DefaultValue(DEFAULT_SHOW_LABEL)]
		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_ProgressBarInfo_P_ShowLabel")]
		public bool ShowLabel
		{
			get { return this.m_bShowLabel; }
			set
			{
				if (this.m_bShowLabel == value)
					return;

				this.m_bShowLabel = value;

				this.NotifyPropChange(ProgressBarPropertyIds.ShowLabel);
			}
		}

		#endregion //Label

		#region SegmentWidth
		/// <summary>
		/// Used to specify the width of individual progress segments in a <see cref="ProgressBarStyle.Segmented"/> styled progress bar.
		/// </summary>
		[DefaultValue(-1)]
		[Category("Appearance")]
		[Description("Determines the width of the segments in a Segmented style progress bar.")]
		public int SegmentWidth
		{
			get
			{
				return this.m_segmentWidth;
			}

			set
			{
				if (this.m_segmentWidth == value)
					return;

				this.m_segmentWidth = value;

				this.NotifyPropChange(ProgressBarPropertyIds.SegmentWidth);
			}
		}
		#endregion //SegmentWidth	
    
        #endregion //Public/Protected Members

        #region Internal Members

		#region FormatInfo

		internal IFormatProvider FormatInfo
		{
			// Setting this property raises no change notification.
			get { return this.m_formatInfo; }
			set { this.m_formatInfo = value; }
		}
		#endregion //FormatInfo			
    
		#region InitAppearances

		/// <summary>
		/// Notifies the object of the appearances collection which it will be using to
		/// store remapped appearances to avoid excessive allocations.
		/// </summary>
		/// <param name="appearances"></param>
		protected internal void InitAppearances(AppearancesCollection appearances)
		{
		    // Holders that already exist are repointed now. Holders created later pick up the
		    // collection when they are first read or set.
		    this.m_appearances = appearances;

			if (m_fillAppearanceHolder != null)
				this.m_fillAppearanceHolder.Collection = appearances;

			if (m_appearanceHolder != null)
				this.m_appearanceHolder.Collection = appearances;
		}

		#endregion //InitAppearances

		#endregion //Internal Members

		#region Base Overrides

		#region OnSubObjectPropChanged

		/// <summary>
		/// Called when a sub object used by this PaintElement has a property change.
		/// </summary>
		/// <param name="propChangeInfo">Change notification information from the child sub-object</param>
		protected override void OnSubObjectPropChanged(PropChangeInfo propChangeInfo)
		{
		    // We need to figure out which of the appearances caused the 
            // SubObjectPropsChanged event since this object (the paintelement)
            // also has a base appearance which may have caused the event
			//
			if (this.HasAppearance && 
				propChangeInfo.Source == this.m_appearanceHolder.RootAppearance)
			{
				// This is our own appearance. Send a notification message.
                //
				this.NotifyPropChange(ProgressBarPropertyIds.Appearance, propChangeInfo);
			}
			else if (this.HasFillAppearance &&
				propChangeInfo.Source == this.m_fillAppearanceHolder.RootAppearance)
			{
				// This is our own fill appearance. Send a notification message.
				this.NotifyPropChange(ProgressBarPropertyIds.FillAppearance, propChangeInfo);
			}

		    // The base handler runs after this class has raised its own notification, and it runs
		    // even when the source is neither appearance.
		    base.OnSubObjectPropChanged(propChangeInfo);
		}

		#endregion //OnSubObjectPropChanged

		#region OnDispose

		/// <summary>
		/// Called when the object is disposed.
		/// </summary>
		protected override void OnDispose()
		{
			// Unhook from fill appearance
			//
			if (this.HasFillAppearance)
			{
				// The handler is detached only when a fill appearance is set. The holder reference
				// is then cleared so it cannot be reached after disposal.
				this.m_fillAppearanceHolder.SubObjectPropChanged -= new SubObjectPropChangeEventHandler(this.SubObjectPropChangeHandler);
				this.m_fillAppearanceHolder = null;
			}

			base.OnDispose();
		}

		#endregion //OnDispose

		#endregion //Base Overrides

		#region ShouldSerialize... Methods

		/// <summary>
		/// Indicates if any properties needed to be serialized
		/// </summary>
		/// <returns>true if any serializable properties don't have their default value. False otherwise.</returns>
		public bool ShouldSerialize()
		{
			// This returns true if any property differs from its default. Label and PercentFormat
			// are compared as literals, because no constants exist for them.
			return this.Minimum != ProgressBarInfo.DEFAULT_MIN ||
				this.Maximum != ProgressBarInfo.DEFAULT_MAX ||
				this.ShouldSerializeAppearance() ||
				this.ShouldSerializeFillAppearance() ||
				this.Value != ProgressBarInfo.DEFAULT_VALUE ||
				this.Style != ProgressBarInfo.DEFAULT_STYLE ||
				!"[Formatted]".Equals(this.Label) ||
				!"P0".Equals(this.PercentFormat) ||
				this.ShowLabel != ProgressBarInfo.DEFAULT_SHOW_LABEL ||
				this.SegmentWidth != -1;		
		}

		/// <summary>
		/// Resets all properties to their default values.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void Reset()
		{
			// Minimum is set before Maximum. If the current Maximum is below 0, setting Minimum to
			// 0 throws before Maximum is restored. A Value above 100 is clamped by the Maximum
			// setter before Value is set to 0.
			this.Minimum = ProgressBarInfo.DEFAULT_MIN;
			this.Maximum = ProgressBarInfo.DEFAULT_MAX;
			this.ResetAppearance();
			this.ResetFillAppearance();
			this.Value = ProgressBarInfo.DEFAULT_VALUE;
			this.Style = ProgressBarInfo.DEFAULT_STYLE;
			this.Label = "[Formatted]";
			this.PercentFormat = "P0";
			this.ShowLabel = ProgressBarInfo.DEFAULT_SHOW_LABEL;
			this.SegmentWidth = -1;
		}

		#endregion //ShouldSerialize... Methods

		#region ToString
		/// <summary>
		/// When overridden, returns a string representation of this object.
		/// </summary>
		/// <returns></returns>
		public override string ToString()
		{
			// Example output: "ProgressBarInfo [Continuous], Min = 0, Max = 100".
			return string.Format("ProgressBarInfo [{0}], Min = {1}, Max = {2}", this.Style, this.Minimum, this.Maximum);
		}
		#endregion //ToString	

		#region IProgressBarInfo Members

        /// <summary>
        /// The orientation is fixed at horizontal and has no setter on this class.
        /// </summary>
        System.Windows.Forms.Orientation IProgressBarInfo.Orientation
        {
            get { return System.Windows.Forms.Orientation.Horizontal; }
        }

        /// <summary>
        /// The border style is fixed at none and has no setter on this class.
        /// </summary>
        UIElementBorderStyle IProgressBarInfo.BorderStyle
        {
            get { return UIElementBorderStyle.None; }
        }

		void IProgressBarInfo.ResolveAppearance(ref Infragistics.Win.AppearanceData appearance, ref Infragistics.Win.AppearancePropFlags requestedProps)
		{
			// Appearance resolution is delegated to the shared static routine, passing this object
			// as the info source.
			UltraProgressBar.ResolveAppearance(this, ref appearance, ref requestedProps);
		}

		void IProgressBarInfo.ResolveFillAppearance(ref Infragistics.Win.AppearanceData appearance, ref Infragistics.Win.AppearancePropFlags requestedProps)
		{
			UltraProgressBar.ResolveFillAppearance(this, ref appearance, ref requestedProps);
		}

		IFormatProvider IProgressBarInfo.FormatInfo
		{
			get { return this.FormatInfo; }
		}

		int IProgressBarInfo.SegmentWidth
		{
			get { return this.SegmentWidth; }
		}
		#endregion //IProgressBarInfo Members			
    }
}
