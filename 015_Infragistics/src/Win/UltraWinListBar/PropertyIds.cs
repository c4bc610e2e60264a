namespace Infragistics.Win.UltraWinListBar
{
    /// <summary>
    /// The ids of properties on the UltraListBar which can be used for process subcomponent property changed/invalidating.
    /// </summary>
    public enum PropertyIds
	{
		/// <summary>
		/// PropId for the orientation property
		/// </summary>
		Orientation = 1,

		/// <summary>
		/// PropId for the groups collection
		/// </summary>
		Groups = 2,

		/// <summary>
		/// PropId for the group collection
		/// </summary>
		Group = 3,

		/// <summary>
		/// PropId for the items collection
		/// </summary>
		Items = 4,

		/// <summary>
		/// PropId for the item property
		/// </summary>
		Item = 5,

		/// <summary>
		/// PropId for the selected property
		/// </summary>
		Selected = 6,

		/// <summary>
		/// PropId for the style property
		/// </summary>
		Style = 7,
		
		/// <summary>
		/// PropId for the appearance object
		/// </summary>
		Appearance = 8,

		/// <summary>
		/// PropId for the itemappearance property
		/// </summary>
		ItemAppearance = 9,

		/// <summary>
		/// PropId for the text property
		/// </summary>
		Text = 10,

		/// <summary>
		/// PropId for the largeimageindex property
		/// </summary>
		LargeImageIndex = 11,

		/// <summary>
		/// PropId for the smallimageindex property
		/// </summary>
		SmallImageIndex = 12,

		/// <summary>
		/// PropId for the headerappearance property
		/// </summary>
		HeaderAppearance = 13,

		/// <summary>
		/// PropId for the appearances collection
		/// </summary>
		Appearances = 14,

		/// <summary>
		/// PropId for the borderstyle property
		/// </summary>
		BorderStyle = 15,

		/// <summary>
		/// PropId for the defaulticon property
		/// </summary>
		DefaultIcon = 16,

		/// <summary>
		/// PropId for the defaultstyle property
		/// </summary>
		DefaultStyle = 17,

		/// <summary>
		/// PropId for the smallimagelist property
		/// </summary>
		SmallImageList = 18,

		/// <summary>
		/// PropId for the largeimagelist property
		/// </summary>
		LargeImageList = 19,

		/// <summary>
		/// PropId for the groupbuttonstyle property
		/// </summary>
		GroupButtonStyle = 20,

		/// <summary>
		/// PropId for the itembuttonstyle property
		/// </summary>
		ItemButtonStyle = 21,

		/// <summary>
		/// PropId for the showcontextmenus property
		/// </summary>
		ShowContextMenus = 22,
		/// <summary>
		/// The propId for the GroupHeadersVisible property.
		/// </summary>
        GroupHeadersVisible = 23
	}
}
