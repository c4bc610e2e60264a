namespace SysaVo.ChartFX.GalleryObj
{
	using SysaVo.ChartFX.Base;

	/// <summary>
	/// Specifies which slices are exploded.
	/// </summary>
	public enum ExplodingMode
	{
		/// <summary>
		/// Not exploding slices.
		/// </summary>
		None = 0,
		/// <summary>
		/// Exploding all slices.
		/// </summary>
		All,
		/// <summary>
		/// Exploding the first slice.
		/// </summary>
		First,
		/// <summary>
		/// Exploding the last slice.
		/// </summary>
		Last
	}
}
