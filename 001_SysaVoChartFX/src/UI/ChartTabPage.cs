/*
 * Tab page base class whose show, bind and validate hooks do nothing; Validate always succeeds.
 */
using System.Windows.Forms;
using SysaVo.ChartFX.Base;

namespace SysaVo.ChartFX.UI
{
	internal class ChartTabPage : TabPage
	{
		public virtual void OnShow()
		{
		}

		public virtual bool Validate()
		{
			return true;
		}

		public virtual void Bind(object sender, IUIObject target, PropertyDialogs dialogs)
		{
		}
	}
}
