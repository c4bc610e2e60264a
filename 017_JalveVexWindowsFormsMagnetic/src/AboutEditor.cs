/*
 * Lets the property grid open the About dialog: GetEditStyle reports Modal when there is an
 * instance, which gives the property an ellipsis button, and EditValue then shows an AboutForm
 * through the designer's editor service and disposes it afterwards.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel;
using System.Drawing.Design;
using System.Windows.Forms.Design;
using System.Security.Permissions;
 
namespace JalveVex.Windows.Forms.Magnetic
{
	internal class AboutEditor:UITypeEditor
	{
		private IWindowsFormsEditorService edSvc = null;

		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			if ( (context != null) && (context.Instance != null) && (provider != null) )
			{
				edSvc = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
				if (edSvc  != null)
				{
					AboutForm f = new AboutForm();
					edSvc.ShowDialog(f);
					f.Dispose();
				}
			}
			// Null is returned in every case, so no edited value is kept.
			return null;
		}

		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
			if ((context != null) && (context.Instance != null))
			{
				return UITypeEditorEditStyle.Modal;//一个长方形带三个点的样子（就象font那个属性一样）
			}
			return base.GetEditStyle(context);
		}
	}
}
