namespace Infragistics.Win.UltraWinDock.Design
{
	using Infragistics.Shared;

	public partial class DockablePanesPropertyPage
	{
		private partial class DockablePaneNode
		{
			/// <summary>The pane changed: the node shows the pane's current text.</summary>
			private void OnDockablePaneBaseSettingChanged( PropChangeInfo propChange )
			{
				if ( null != this.currentPane && !this.currentPane.Disposed && this.Text != this.currentPane.Text )
					this.Text = this.currentPane.Text;
			}
		}
	}
}
