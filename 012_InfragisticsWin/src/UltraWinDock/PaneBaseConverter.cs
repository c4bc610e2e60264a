using System;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Globalization;
using System.Reflection;

namespace Infragistics.Win.UltraWinDock
{
    public class PaneBaseConverter: ExpandableObjectConverter 
    {
		public PaneBaseConverter() 
		{
		}

        /// <summary>
        /// Indicates whether conversion to the specified type is possible using this converter.
        /// </summary>
        /// <param name="context">Context.</param>
        /// <param name="destinationType">Type to convert to.</param>
        /// <returns>True if conversion is possible.</returns>
        public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType) 
		{
			// Reporting InstanceDescriptor support lets the designer write panes into form code as
			// constructor calls.
			if (destinationType == typeof(System.ComponentModel.Design.Serialization.InstanceDescriptor))
			{
				return true;
			}

			return base.CanConvertTo(context, destinationType);
		}

        /// <summary>
        /// Performs conversion to the specified type.
        /// </summary>
        /// <param name="context">Context.</param>
        /// <param name="culture">Culture.</param>
        /// <param name="value">Object to convert.</param>
        /// <param name="destinationType">Type to convert to.</param>
        /// <returns>Converted object.</returns>
        public override object ConvertTo(
            ITypeDescriptorContext context,
            CultureInfo culture,
            object value,
            Type destinationType) 
		{
			if (destinationType == null) 
			{
				//NLS String
				throw new ArgumentNullException(Shared.ResourceStringLookup.GetString("LE_V2_Exception_20"));
			}

			// Values that are not DockablePaneBase fall through to the base converter.
			if (destinationType == typeof(System.ComponentModel.Design.Serialization.InstanceDescriptor) &&
				value is DockablePaneBase) 
			{
				DockablePaneBase eaValue = (DockablePaneBase) value;

				Type type = value.GetType();

				// The constructor is looked up on the runtime type, so only pane types that
				// declare this exact (Guid, Guid, int, Guid, int) signature get a descriptor;
				// others fall back to the base conversion.
				ConstructorInfo ci = type.GetConstructor(
					new Type[] { typeof(Guid), typeof(Guid), typeof(int), typeof(Guid), typeof(int)});

				if (ci != null) 
				{
					// The argument order must match the constructor signature: id, floating parent
					// id and index, docked parent id and index. The final false marks the
					// description as incomplete, so the designer also writes the remaining
					// properties.
					return new InstanceDescriptor(ci, new object[] {	eaValue.InternalId, eaValue.ParentFloatingId,
						eaValue.ParentFloatingIndex, eaValue.ParentDockedId, eaValue.ParentDockedIndex}, false);
				}
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}
    }
}
