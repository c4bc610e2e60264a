' Keeps the ordered list of VisibleHeader objects for one ColScrollRegion and recycles them
' through a stack, so rebuilding the list need not allocate new objects. Callers take an instance
' from AcquireVisibleHeader and place it with AddVisibleHeader or InsertVisibleHeader.
' RemoveVisibleHeader and ClearVisibleHeaders push headers back onto the stack after clearing
' their header and origin. The collection reports itself read-only to users, so only Friend
' members change its contents. The Dirty flag starts True and is only stored here.
Imports System.ComponentModel

'	<summary>
'	Collection containing visible <see cref="VisibleHeader">Column Scrolling Region Visible Headers</see>
'	</summary>
'	<remarks>
'	<p class="body">An instance of this collection is accessible through the <see cref="ColScrollRegion.VisibleHeaders"/> property of the <see cref="ColScrollRegion"/> object.</p>
'	<seealso cref="VisibleHeader"/>
'	<seealso cref="ColScrollRegion.VisibleHeaders"/>
'	</remarks>

Public Class VisibleHeadersCollection
    Inherits Infragistics.Shared.SubObjectsCollectionBase

#Region "ColScrollRegion"

    ''' <summary>
    ''' This is the owning scroll region. It is also passed to each VisibleHeader that
    ''' AcquireVisibleHeader creates.
    ''' </summary>
    Private region As ColScrollRegion

#End Region ' ColScrollRegion

#Region "Non-Public Member Variables Regions"
    ''' <summary>
    ''' Starts True; this class only stores the flag and never changes it on its own.
    ''' </summary>
    Private dirtyValue As Boolean = True

    ''' <summary>
    ''' Stack of released headers waiting for reuse. It is created lazily through
    ''' VisibleHeaderCache.
    ''' </summary>
    Private m_visibleHeadersCache As System.Collections.Stack = Nothing

#End Region ' Non-Public Member Variables Regions

#Region "Constructor"

    Public Sub New(ByVal scrollRegion As ColScrollRegion)
        Me.region = scrollRegion
    End Sub

#End Region ' Constructor

#Region "IsReadOnly"

    ''' <summary>
    ''' Returning True reports the collection as read-only to users. The Friend methods below change
    ''' it through MyBase.List and InternalInsert instead.
    ''' </summary>
    Public Overrides ReadOnly Property IsReadOnly() As Boolean
        Get
            Return True
        End Get
    End Property

#End Region ' IsReadOnly

#Region "ColScrollRegion [read-only]"

    Public ReadOnly Property ColScrollRegion() As ColScrollRegion
        Get
            Return Me.region
        End Get
    End Property

#End Region ' ColScrollRegion

#Region "Item (this[int])"

    Default Public Shadows ReadOnly Property Item(ByVal index As Integer) As VisibleHeader
        Get
            Return CType(MyBase.GetItem(index), VisibleHeader)
        End Get
    End Property

#End Region ' Item (this[int])

#Region "InitialCapacity Property"

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Protected Overrides ReadOnly Property InitialCapacity() As Integer
        Get
            ' Capacity hint of 30 handed to the base collection.
            Return 30
        End Get
    End Property

#End Region ' InitialCapacity Property

#Region "Dirty Property"

    Public Property Dirty() As Boolean
        Get
            Return Me.dirtyValue
        End Get
        Set(ByVal Value As Boolean)
            Me.dirtyValue = Value
        End Set
    End Property

#End Region ' Dirty Property

    ''' <summary>
    ''' Creates the stack with room for 100 entries on first use. A collection that never recycles a
    ''' header therefore never allocates it.
    ''' </summary>
    Protected ReadOnly Property VisibleHeaderCache() As System.Collections.Stack
        Get
            If Me.m_visibleHeadersCache Is Nothing Then
                Me.m_visibleHeadersCache = New Stack(100)
            End If
            Return Me.m_visibleHeadersCache
        End Get
    End Property

    ''' <summary>
    ''' Returns the most recently released header when one is waiting (last in, first out);
    ''' otherwise it creates a new one bound to this region. The returned instance is not yet in the
    ''' list.
    ''' </summary>
    Friend Function AcquireVisibleHeader() As VisibleHeader
        Dim ret As VisibleHeader
        If Me.VisibleHeaderCache.Count > 0 Then
            ret = CType(Me.VisibleHeaderCache.Pop(), VisibleHeader)
        Else
            ret = New VisibleHeader(Me.ColScrollRegion)
        End If
        Return ret
    End Function

    Friend Function AddVisibleHeader(ByVal value As VisibleHeader) As Integer
        Return MyBase.List.Add(value)
    End Function

    Friend Sub InsertVisibleHeader(ByVal index As Integer, ByVal value As VisibleHeader)
        MyBase.InternalInsert(index, value)
    End Sub

    ''' <summary>
    ''' Only headers leaving the list may be pushed. If a header still in the list were pushed,
    ''' AcquireVisibleHeader could hand it out a second time.
    ''' </summary>
    Protected Sub CacheVisibleHeaderForRecycling(ByVal visibleHeader As VisibleHeader)
        Me.VisibleHeaderCache.Push(visibleHeader)

        ' When we put the visible header instance in the cache, we
        ' uninitialize it so it doesn't hold on to unwanted state:
        ' the origin is set to zero and the header to nothing.
        '
        visibleHeader.AssignHeader(Nothing, 0)
    End Sub

    ''' <summary>
    ''' value should belong to this collection, because it is pushed onto the recycle stack whether
    ''' or not List.Remove finds it.
    ''' </summary>
    Friend Sub RemoveVisibleHeader(ByVal value As VisibleHeader)
        Me.CacheVisibleHeaderForRecycling(value)

        MyBase.List.Remove(value)
    End Sub


    ''' <summary>
    ''' Recycles every header while enumerating, then empties the list in one step. Clearing first
    ''' would leave nothing to enumerate, and the headers would not be reused.
    ''' </summary>
    Friend Sub ClearVisibleHeaders()

        Dim visibleHeader As VisibleHeader
        Dim enumerator As VisibleHeadersCollection.VisibleHeaderEnumerator
        enumerator = Me.GetEnumerator
        While enumerator.MoveNext
            visibleHeader = enumerator.Current
            Me.CacheVisibleHeaderForRecycling(visibleHeader)
        End While

        MyBase.List.Clear()
    End Sub

    ''' <summary>
    ''' Typed enumerator, so For Each loops get a VisibleHeader without a cast.
    ''' </summary>
    Public Overloads Function GetEnumerator() As VisibleHeaderEnumerator
        Return New VisibleHeaderEnumerator(Me)
    End Function


    Public Overloads Sub CopyTo(ByVal array() As VisibleHeader, ByVal index As Integer)
        MyBase.CopyTo(array, index)
    End Sub

	''' <summary>
	''' Current casts the base enumerator's item to VisibleHeader.
	''' </summary>
	Public Class VisibleHeaderEnumerator
		Inherits Infragistics.Shared.DisposableObjectEnumeratorBase

        Public Sub New(ByVal visibleHeaders As VisibleHeadersCollection)
            MyBase.New(visibleHeaders)
        End Sub

        Public Overloads ReadOnly Property Current() As VisibleHeader
            Get
                Return CType(DirectCast(Me, IEnumerator).Current, VisibleHeader)
            End Get
        End Property
    End Class

End Class
