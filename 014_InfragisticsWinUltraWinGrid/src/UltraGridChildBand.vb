#Region " Imports "

Imports System
Imports Infragistics.Shared
Imports System.ComponentModel

#End Region


''' <summary>
''' An object representing an <b>UltraGridBand</b> within the <see cref="UltraGridRow"/> 
''' object.&nbsp;
''' </summary>
''' <remarks>
''' <p class="body">The <b>UltraGridChildBand</b> object is used 
''' in a <see cref="UltraGrid"/> to expose the set of 
''' Band objects that can serve as the &quot;children bands&quot; for the parent <see cref="UltraGridRow"/> and also 
''' contains the set of child <see cref="UltraGridRow"/> objects for the child Band associated with that parent row.
''' </p>
''' </remarks>
Public Class UltraGridChildBand
	Inherits KeyedSubObjectBase
	Implements IScrollableLayout

#Region " Private Members "

	'private reference to the band we represent
	Private m_band As UltraGridBand

	Private m_parentCollection As ChildBandsCollection

	Private m_rows As RowsCollection = Nothing

	Private m_scrollableRowCount As ScrollableRowCountManager = Nothing

#End Region 'Private Members

#Region " UltraGridChildBand Constructor "

	' <summary>
	' Constructor 
	' </summary>
	' <param name="parentCollection">The parent collection.</param>
	' <param name="band">The band the child band is based on.</param>
	Friend Sub New( parentCollection As ChildBandsCollection, band As UltraGridBand )
		' Both arguments are required, because Band, ParentRow, Index and Key all dereference
		' them without checks.
		If parentCollection Is Nothing Then
			Throw New ArgumentNullException( StringResources.GetString( "LE_ArgumentNullException_43" ) )
		End If

		If band Is Nothing Then
			Throw New ArgumentNullException( StringResources.GetString( "LE_ArgumentNullException_44" ) )
		End If

		Me.m_parentCollection = parentCollection
		Me.m_band = band
	End Sub

#End Region 'UltraGridChildBand Constructor

#Region " UltraGridChildBand Public Properties "

	''' <summary>
	''' Returns the <see cref="UltraGridBand"/> associated with the UltraGridChildBand object. (Read-only)
	''' </summary>
	Public ReadOnly Property Band As UltraGridBand
		Get
			Return Me.m_band
		End Get
	End Property


	''' <summary>
	''' Returns the <see cref="UltraGridRow"/> that is 
	''' the parent of the this child band object. (Read-only)&nbsp;
	''' </summary>
	Public ReadOnly Property ParentRow As UltraGridRow
		Get
			Return Me.m_parentCollection.ParentRow
		End Get
	End Property

	''' <summary>
	''' Returns the index for this band within its parent <see cref="ChildBandsCollection"/>. (Read-only)
	''' </summary>
	Public ReadOnly Property Index As Integer
		Get
			' Looked up on every call, so the cost grows with the number of child bands.
			Return Me.m_parentCollection.IndexOf( Me )
		End Get
	End Property

#End Region 'UltraGridChildBand Public Properties

#Region " UltraGridChildBand FriendNotPublic"

	' <summary>
	' Returns true if the rows have been initialized through the rows collection.
	' Note this is a perf gain because we are lazy-initializing it.
	' </summary>
	Friend ReadOnly Property HaveRowsBeenInitialized As Boolean
		Get
			' Lets RefreshRows skip child bands whose rows were never created.
			Return Not m_rows Is Nothing
		End Get
	End Property

	''' <summary>
	''' Returns the top-level <see cref="RowsCollection"/>.
	''' </summary>
	Friend ReadOnly Property TopLevelRows As RowsCollection
		Get

			' Band 0 uses the layout's root rows. If the parent row itself belongs to a child
			' band of this same band, as with nested group-by levels, the lookup moves up a
			' level. Otherwise this child band's own rows are the top level.
			If Me.Band Is Me.Band.Layout.Bands( 0 ) Then

				Return Me.m_band.Layout.Rows
			ElseIf Not Me.ParentRow.ParentChildBand Is Nothing AndAlso Me.ParentRow.ParentChildBand.Band Is Me.Band Then
				' If the child band of the row to which we are belonging is our band (indicating we are child
				' of a child of our parent), then recurse.
				Return Me.ParentRow.ParentChildBand.TopLevelRows
			End If

			Return Me.Rows
		End Get
	End Property

	''' <summary>
	''' The <see cref="UltraGridColumn"/> instance of the next child band who's level is grouped by the same column as my level one level lower than me.
	''' </summary>
	Friend ReadOnly Property GroupByColumn As UltraGridColumn
		Get

			' When the parent row belongs to another band, this is the band's first sorted
			' column. When the parent is a group-by row of this band, it is the sorted column
			' after the parent's column. With sorted columns A, B and C, a parent grouped by A
			' gives B, and one grouped by C gives Nothing.
			If Not Me.IsGroupByChildBand Then
				Return Nothing
			End If

			If Me.Band.HasGroupBySortColumns Then
				If Not Me.ParentRow.Band Is Me.Band Then
					Return Me.Band.SortedColumns( 0 )
				Else
					If TypeOf(Me.ParentRow) Is UltraGridGroupByRow Then
						Dim parentRow As UltraGridGroupByRow = CType( Me.ParentRow, UltraGridGroupByRow )

						Dim index As Integer = parentRow.Band.SortedColumns.IndexOf( parentRow.Column )
						If index >= 0 Then
							Dim nextGroupByColumn As UltraGridColumn = Nothing
							If 1 + index < parentRow.Band.SortedColumns.Count Then
								nextGroupByColumn = parentRow.Band.SortedColumns( 1 + index )
							End If

							Return nextGroupByColumn
						End If
					End If

				End If
			End If

			Return Nothing
		End Get
	End Property


	''' <summary>
	''' Returns true if the band represented by the child band instance
	''' is grouped by the column indiciated by the <see cref="GroupByColumn"/>.
	''' </summary>
	Friend ReadOnly Property IsGroupByChildBand As Boolean
		Get

			If Me.Band.HasGroupBySortColumns Then

				' A parent row from another band means this is the first group-by level.
				If Not Me.ParentRow.Band Is Me.Band Then
					Return Me.Band.HasGroupBySortColumns
				Else
					If TypeOf(Me.ParentRow) Is UltraGridGroupByRow Then
						Dim parentRow As UltraGridGroupByRow = CType( Me.ParentRow, UltraGridGroupByRow )

						Dim index As Integer = parentRow.Band.SortedColumns.IndexOf( parentRow.Column )

						If index >= 0 Then
							Dim nextGroupByColumn As UltraGridColumn = Nothing

							If 1 + index < parentRow.Band.SortedColumns.Count Then
								nextGroupByColumn = parentRow.Band.SortedColumns( 1 + index )
							End If

							' Grouping continues only while the next sorted column is itself a
							' group-by column.
							If Not nextGroupByColumn Is Nothing AndAlso nextGroupByColumn.IsGroupByColumn Then
								Return True
							End If
						End If
					End If

				End If
			End If

			Return False
		End Get
	End Property

#End Region 'UltraGridChildBand FriendNotPublic

#Region " UltraGridChildBand Public Properties (cont.)"
	''' <summary>
	''' Collection of the child <see cref="UltraGridRow"/> objects for this child band.
	''' </summary>
	Public ReadOnly Property Rows As RowsCollection
		Get

			' The collection is created lazily on first access. After that,
			' HaveRowsBeenInitialized is True, so any read of Rows, including HasChildRows,
			' FindFirstRow and RowCountManager, creates it.
			If Me.m_rows Is Nothing Then
				Me.m_rows = New RowsCollection( Me.m_band, Me.ParentRow )
				Me.m_rows.MarkRowsDirty()
			End If

			Return Me.m_rows
		End Get
	End Property

	Private ReadOnly Property CanScrollChildRows As Boolean Implements IScrollableLayout.CanScrollChildRows
		Get

			' Child rows scroll only in a multi-band view style and only while the band is not
			' hidden.
			If Not Me.Band.Layout.ViewStyleImpl.IsMultiBandDisplay Then
				Return False
			End If

			If Me.m_band.HiddenResolved Then
				Return False
			End If

			Return True
		End Get
	End Property

#End Region 'UltraGridChildBand Public Properties (cont.)

#Region " UltraGridChildBand IScrollableLayout "

	Private ReadOnly Property Layout As UltraGridLayout Implements IScrollableLayout.Layout
		Get
			Return Me.m_band.Layout
		End Get
	End Property

	Private ReadOnly Property RowCountManager As ScrollableRowCountManager Implements IScrollableLayout.ScrollableRowCountManager
		Get
			If Me.m_scrollableRowCount Is Nothing Then
				' Chained to the parent row's manager, so the parent row must implement
				' IScrollableLayout. Creating the manager also creates Rows.
				Me.m_scrollableRowCount = New ScrollableRowCountManager( CType( Me.ParentRow, IScrollableLayout ).ScrollableRowCountManager, Me, True )

				Me.m_scrollableRowCount.SetChildManagers( Me.Rows )
			End If

			Return Me.m_scrollableRowCount
		End Get
	End Property

	Private Sub Synchronize() Implements IScrollableLayout.Synchronize
		' Bumps the layout's scroll row position version.
		Me.Band.Layout.IncrementScrollRowPositionVersion()
	End Sub

#End Region 'UltraGridChildBand IScrollableLayout

#Region " KeyedSubObjectBase implementation "

	''' <summary>
	''' Key of the <see cref="UltraGridBand"/> that corresponds to this child band.
	''' </summary>        
	<DesignerSerializationVisibility( System.ComponentModel.DesignerSerializationVisibility.Hidden )> _
	Public Overrides Property Key As String
		Get
			' Always mirrors the band's key, and setting it always throws.
			Return Me.m_band.Key
		End Get

		Set(Value As String)
               
			' We have no place to store this, because this is generated from
			' the associated band
			Throw New NotSupportedException( StringResources.GetString( "LER_NotSupportedException_345" ) )
		End Set
	End Property

#End Region	 ' KeyedSubObjectBase implementation
End Class 'UltraGridChildBand

''' <summary>
''' Collection of <see cref="UltraGridChildBand"/> objects.&nbsp;
''' </summary>
''' <remarks>
''' <p class="body">The <b>ChildBandsCollection</b> is 
''' &quot;owned&quot; by the <see cref="UltraGridRow"/> object and exposed via the <see cref="UltraGridRow.ChildBands"/>
''' property. The Collection represents the set of <see cref="UltraGridBand"/> objects that 
''' are available as &quot;child bands&quot; for the parent <see cref="UltraGridRow"/>. &quot;Child row&quot; collections 
''' can be accessed via the <see cref="UltraGridChildBand.Rows"/> property of the each 
''' <see cref="UltraGridChildBand"/> object in the collection.</p>
''' </remarks>
Public Class ChildBandsCollection
	Inherits KeyedSubObjectsCollectionBase

#Region " Private Members "

	Private m_parentRow As UltraGridRow

#End Region 'End of Private Members

#Region " ChildBandsCollection Constructor "

	' <summary>
	' Constructor
	' </summary>
	' <param name="parentRow">parent row</param>        
	Friend Sub New( parentRow As UltraGridRow )
		If parentRow Is Nothing Then
			Throw New ArgumentNullException( StringResources.GetString( "LE_ArgumentNullException_45" ) )
		End If

		Me.m_parentRow = parentRow
	End Sub

#End Region 'ChildBandsCollection Constructor

#Region " ChildBandsCollection Public Properties"

	''' <summary>
	''' Returns true if the collection is read-only
	''' </summary>
	''' <remarks>
	''' <p class="body">Returns true if the collection is read-only which means it prevents
	''' consumers from adding or removing items from the collection.</p>
	''' </remarks>
	Public Overrides ReadOnly Property IsReadOnly As Boolean
		Get
			' Consumers cannot add or remove items; the collection changes only through the
			' Friend AddBand and ClearBands.
			Return True
		End Get
	End Property

	''' <summary>
	''' Returns the <see cref="UltraGridRow"/> object that is 
	''' the parent of the this child bands collection.&nbsp; (Read-only)&nbsp;
	''' </summary>
	Public ReadOnly Property ParentRow As UltraGridRow
		Get
			Return Me.m_parentRow
		End Get
	End Property


	''' <summary>
	''' Returns a <see cref="UltraGridChildBand"/> based on its index into the collection.&nbsp; 
	''' (Read-only)&nbsp;
	''' </summary>
	''' <param name="index">The zero-based index of the element that is to be returned</param>
	''' <remarks>
	''' <p class="body">Returns a <see cref="UltraGridChildBand"/> based on its index into the collection.</p>
	''' </remarks>
	Public Default ReadOnly Property Item( index As Integer ) As UltraGridChildBand
		Get
			Return DirectCast( Me.GetItem( index ), UltraGridChildBand )
		End Get
	End Property

	''' <summary>
	''' Returns a <see cref="UltraGridChildBand"/> from the collection based on the Key.
	''' </summary>
	Public Default ReadOnly Property Item( key As String ) As UltraGridChildBand

		Get
			Return DirectCast( Me.GetItem( key ), UltraGridChildBand )
		End Get
	End Property

	''' <summary>
	''' Returns a <see cref="UltraGridChildBand"/> from the collection based on the Band.
	''' </summary>
	Public Default ReadOnly Property Item( band As UltraGridBand ) As UltraGridChildBand
		Get
			' Linear search by reference; returns Nothing when no child band wraps the given
			' band.
			For i As Integer = 0 To Me.Count - 1
				If Me.Item( i ).Band Is band Then
					Return Me.Item( i )
				End If
			Next i

			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Returns true if there are any rows in any of the child bands on this row.
	''' </summary>
	Public ReadOnly Property HasChildRows As Boolean
		Get

			' Reading Rows here creates the rows collection of every child band it visits.
			For Each child As UltraGridChildBand In Me
				If child.Rows.Count > 0 Then
					Return True
				End If
			Next child

			Return False
		End Get
	End Property
#End Region 'ChildBandsCollection Public Properties

#Region " ChildBandsCollection FriendNotPublic "

	' <summary>
	' Flags all child rows to reload their data from the source.
	' </summary>                
	Friend Sub RefreshRows( row As RefreshRow, preserveChanges As Boolean )

		' Child bands whose rows were never created are skipped, so a refresh does not force
		' them to load.
		For Each child As UltraGridChildBand In Me

			' Only refresh the rows in child row collection if the rows have been 
			' initialized. Just because a child band exists, does not mean that 
			' the rows in it have been loaded.
			'
			If child.HaveRowsBeenInitialized Then
				child.Rows.Refresh( row, preserveChanges )
			End If
		Next child

	End Sub ' RefreshRows

#End Region 'ChildBandsCollection FriendNotPublic

#Region " ChildBandsCollection Friend Methods "

	''' <summary>
	''' First row in this collection.
	''' </summary>
	Public ReadOnly Property FirstRow As UltraGridRow
		Get
			Return Me.FindFirstRow( False )
		End Get
	End Property

	''' <summary>
	''' Last row in this collection.
	''' </summary>
	Public ReadOnly Property LastRow As UltraGridRow
		Get
			Return Me.FindLastRow( False )
		End Get
	End Property

	''' <summary>
	''' When excludeSummaryRows is True, child bands whose Band.CardView is True are skipped.
	''' Otherwise the first row of the first child band with rows is returned.
	''' </summary>
	Friend Function FindFirstRow( excludeSummaryRows As Boolean ) As UltraGridRow
		For i As Integer = 0 To Me.Count - 1
			If Not excludeSummaryRows OrElse Not Me( i ).Band.CardView Then
				If Me( i ).Rows.Count > 0 Then

					Dim row As UltraGridRow = Me( i ).Rows( 0 )

					' The rows collection already takes care of excluding hidden rows,
					' so there is no need to check whether the row is hidden.
					'
					Return row
				End If
			End If
		Next i

		Return Nothing
	End Function

	Friend Function FindNextBand( childBand As UltraGridChildBand, excludeSummaryRows As Boolean ) As UltraGridChildBand
		' A band not in the collection gives IndexOf -1, so the search starts at the first
		' child band. In FindPreviousBand the same case yields Nothing.
		Dim i As Integer = Me.IndexOf( childBand ) + 1
		If i >= 0 AndAlso i < Me.Count Then

			While i < Me.Count
				If Not excludeSummaryRows OrElse Not Me.Item( i ).Band.CardView Then
					Return Me.Item( i )
				End If

				i += 1
			End While

		End If

		Return Nothing
	End Function

	Friend Function FindPreviousBand( childBand As UltraGridChildBand, excludeSummaryRows As Boolean ) As UltraGridChildBand
		Dim i As Integer = Me.IndexOf( childBand ) - 1
		If i >= 0 Then

			While i >= 0
				If Not excludeSummaryRows OrElse Not Me.Item( i ).Band.CardView Then
					Return Me.Item( i )
				End If

				i = i - 1
			End While

		End If

		Return Nothing
	End Function

	''' <summary>
	''' Mirrors FindFirstRow from the end, returning the last row of the last qualifying child
	''' band that has rows.
	''' </summary>
	Friend Function FindLastRow( excludeSummaryRows As Boolean ) As UltraGridRow
		For i As Integer = Me.Count - 1 To 0 Step -1
			If Not excludeSummaryRows OrElse Not Me.Item( i ).Band.CardView Then
				If Me.Item( i ).Rows.Count > 0 Then

					Dim row As UltraGridRow = Me.Item( i ).Rows( Me.Item( i ).Rows.Count - 1 )

					' The rows collection already takes care of excluding hidden rows,
					' so there is no need to check whether the row is hidden.
					'
					Return row
				End If
			End If
		Next i

		Return Nothing
	End Function

#End Region 'ChildBandsCollection Friend Methods

#Region " KeyedSubObjectsCollectionBase Member Overrides "

	Protected Overrides ReadOnly Property InitialCapacity As Integer

		Get
			Return 3
		End Get
	End Property

	Public Overrides Property All As Object()
		Get
			Return MyBase.All
		End Get
		Set( value As Object( ) )
			' Don't allow adding items directly to collection.
			Throw New NotSupportedException()
		End Set
	End Property

	' Methods to add and clear child bands.
	Friend Function AddBand( child As UltraGridChildBand ) As Int32
		Return Me.InternalAdd( child )
	End Function

	Friend Sub ClearBands()
		Me.InternalClear()
	End Sub

	''' <summary>
	''' Returns an enumerator that can iterate through the ChildBandsCollection.
	''' </summary>
	Public ReadOnly Property Enumerator As ChildBandEnumerator
		Get
			Return New ChildBandEnumerator( Me )
		End Get
	End Property

	''' <summary>
	''' Item(key) cannot rely on keys being unique here.
	''' </summary>
	Public Overrides ReadOnly Property AllowDuplicateKeys As Boolean
		Get
			' In case of self referencing relationship, we don't want to blow
			' an exception. So return true to prevent exception.
			'
			Return True
		End Get
	End Property
#End Region 'KeyedSubObjectsCollectionBase Member Overrides

End Class 'ChildBandsCollection


''' <summary>Enumerator used for the <see cref="ChildBandsCollection"/>.</summary>
Public Class ChildBandEnumerator
	Inherits DisposableObjectEnumeratorBase


	Public Sub New( ChildBands As ChildBandsCollection )
		MyBase.New( ChildBands )
	End Sub

	Public Shadows ReadOnly Property Current As UltraGridChildBand
		Get
			Return CType( CType( Me, System.Collections.IEnumerator ).Current, UltraGridChildBand )
		End Get
	End Property
End Class 'ChildBandEnumerator
