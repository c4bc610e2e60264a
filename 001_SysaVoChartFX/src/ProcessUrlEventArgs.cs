/*
 * Carries a URL and a frame name, both read-only strings fixed at construction.
 */
namespace SysaVo.ChartFX
{
	using System;

	public sealed class ProcessUrlEventArgs : EventArgs
	{
		private string _url, _frame;

		internal ProcessUrlEventArgs( string url, string frame )
		{
			_url = url;
			_frame = frame;
		}

		public string Url
		{
			get { return _url; }
		}

		public string Frame
		{
			get { return _frame; }
		}
	}
}
