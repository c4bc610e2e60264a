Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Runtime.Serialization
Imports System.Text
Imports Infragistics.Shared
Imports Infragistics.Win

''' <summary>
''' A collection of group objects.
''' </summary>
''' <remarks>
''' <p class="body">The UltraGridGroup object allows you to create a new grouping scheme for your grid. When a band with groups is displayed, a header is displayed immediately above each set of columns within the band.</p>
''' <p class="body">Each group has a Header object with common properties to the group, such as caption, tooltip, etc.</p>
''' </remarks>
''' <seealso cref="UltraGridGroup"/>
''' <seealso cref="UltraGridColumn"/>
''' <seealso cref="UltraGridBand"/>
<Serializable()>
<ListBindable(False)>
<TypeConverter(GetType(GroupsCollectionConverter))>
<Editor(GetType(GroupsCollectionUITypeEditor), GetType(System.Drawing.Design.UITypeEditor))>
Public Class GroupsCollection
    Inherits KeyedSubObjectsCollectionBase
    Implements ISerializable

#Region "Member Variables"

    Private owningBand As UltraGridBand
    Private initialCapacityValue As Integer = 10
    Private inLoad As Boolean = False

#End Region ' Member Variables

#Region "Constructor"

    ''' <summary>
    ''' Creates a groups collection for the specified band.
    ''' </summary>
    ''' <param name="band">The band that owns the collection.</param>
    Public Sub New(ByVal band As UltraGridBand)
        Me.owningBand = band
    End Sub

#End Region ' Constructor

#Region "Base Class Overrides"

    ''' <summary>
    ''' Disposes of the object.
    ''' </summary>
    Protected Overrides Sub OnDispose()
        Dim group As UltraGridGroup

        Dim enumerator As GroupEnumerator = Me.GetEnumerator()

        While enumerator.MoveNext()
            group = enumerator.Current
            ' Each handler is detached before its group is disposed, so no change raised
            ' during disposal reaches this collection.
            RemoveHandler group.SubObjectPropChanged, Me.SubObjectPropChangeHandler
            group.Dispose()
        End While

        MyBase.InternalClear()
    End Sub

    ''' <summary>
    ''' Returns true if the collection is read-only and elements cannot be added or modified.
    ''' </summary>
    Public Overrides ReadOnly Property IsReadOnly As Boolean
        Get
            Return False
        End Get
    End Property

#End Region ' Base Class Overrides

#Region "Properties"

    ''' <summary>
    ''' Returns the band that owns this collection.
    ''' </summary>
    Public ReadOnly Property Band As UltraGridBand
        Get
            Return Me.owningBand
        End Get
    End Property

    ''' <summary>
    ''' Indexed property so you can access each element in the collection by their ordinal index.
    ''' </summary>
    ''' <remarks>
    ''' <p class="body">Groups in this collection are contained within individual bands. This collection can be accessed as the <b>Groups</b> property of the band.</p>
    ''' </remarks>
    Default Public ReadOnly Property Item(ByVal index As Integer) As UltraGridGroup
        Get
            Return DirectCast(Me.GetItem(index), UltraGridGroup)
        End Get
    End Property

    ''' <summary>
    ''' Group object with the corresponding key.
    ''' </summary>
    ''' <remarks>
    ''' <p class="body">Groups in this collection are contained within individual bands. This collection can be accessed as the <b>Groups</b> property of the band.</p>
    ''' </remarks>
    Default Public ReadOnly Property Item(ByVal key As String) As UltraGridGroup
        Get
            Return DirectCast(Me.GetItem(key), UltraGridGroup)
        End Get
    End Property

    ''' <summary>
    ''' Gets the initial capacity of the collection.
    ''' </summary>
    Protected Overrides ReadOnly Property InitialCapacity As Integer
        Get
            Return Me.initialCapacityValue
        End Get
    End Property

    ''' <summary>
    ''' Gets an array copy of the elements in the collection as an array of objects.
    ''' </summary>
    ''' <remarks>
    ''' <p class="body">Returns an array containing all the objects in this collection. Setting this property is not supported.</p>
    ''' </remarks>
    Public Overrides Property All As Object()
        Get
            Return MyBase.All
        End Get
        Set(ByVal value As Object())
            Throw New NotSupportedException()
        End Set
    End Property

#End Region ' Properties

#Region "Methods"

    ''' <summary>
    ''' Called when a property of a group in the collection has changed.
    ''' </summary>
    ''' <param name="propChange">The change information.</param>
    Protected Overrides Sub OnSubObjectPropChanged(ByVal propChange As PropChangeInfo)
        MyBase.NotifyPropChange(PropertyIds.Group, propChange)
    End Sub

#Region "GenerateInternalID"

    ' Helper function to get a free ID
    Friend Function GenerateInternalID() As Integer
        ' The start value comes from the tick count, and the loop always advances at least
        ' once, so the raw tick count is never returned. The loop stops at the first value no
        ' group in this collection holds.
        Dim groupID As Integer = Environment.TickCount

        Do
            ' Going back to 1 at Integer.MaxValue keeps the increment from overflowing. For
            ' example, a start at Integer.MaxValue yields 1, or 2 if a group already has ID 1.
            ' A start of 0 also yields 1.
            If groupID = 0 OrElse groupID = Integer.MaxValue Then
                groupID = 1
            Else
                groupID += 1
            End If
        Loop While Me.FindByInternalID(groupID) IsNot Nothing

        Return groupID
    End Function

    Friend Function FindByInternalID(ByVal id As Integer) As UltraGridGroup
        For i As Integer = 0 To Me.Count - 1
            If id = Me(i).InternalID Then
                Return Me(i)
            End If
        Next

        Return Nothing
    End Function

#End Region ' GenerateInternalID

#Region "Add/Remove/Insert"

    ''' <summary>
    ''' Adds a new Group object to the collection.
    ''' </summary>
    ''' <param name="group">A new UltraGridGroup object to insert in the collection, cannot be null.</param>
    ''' <returns>Index of the newly added element.</returns>
    ''' <remarks>
    ''' <p class="body">Groups in this collection are contained within individual bands. This collection can be accessed as the <b>Groups</b> property of the band.</p>
    ''' </remarks>
    Public Function Add(ByVal group As UltraGridGroup) As Integer
        Return Me.InternalAdd(Me.EnsureCorrectType(group))
    End Function

    ''' <summary>
    ''' Adds new Group object to the collection.
    ''' </summary>
    ''' <returns>New group object.</returns>
    ''' <remarks>
    ''' <p class="body">Groups in this collection are contained within individual bands. This collection can be accessed as the <b>Groups</b> property of the band.</p>
    ''' </remarks>
    Public Function Add() As UltraGridGroup
        Return Me.AddGroup(Nothing, False)
    End Function

    ''' <summary>
    ''' Adds new Group object to the collection.
    ''' </summary>
    ''' <param name="key">The key of the new element, cannot be null.</param>
    ''' <returns>New group object.</returns>
    ''' <remarks>
    ''' <p class="body">Groups in this collection are contained within individual bands. This collection can be accessed as the <b>Groups</b> property of the band.</p>
    ''' </remarks>
    Public Function Add(ByVal key As String) As UltraGridGroup
        ' Need to check for the key existance.
        Me.ValidateKeyDoesNotExist(key)

        Return Me.AddGroup(key, False)
    End Function

    ''' <summary>
    ''' Adds new Group object to the collection.
    ''' </summary>
    ''' <param name="key">The key of the new element, cannot be null.</param>
    ''' <param name="caption">Caption of the group.</param>
    ''' <returns>New group object.</returns>
    ''' <remarks>
    ''' <p class="body">Groups in this collection are contained within individual bands. This collection can be accessed as the <b>Groups</b> property of the band.</p>
    ''' </remarks>
    Public Function Add(ByVal key As String, ByVal caption As String) As UltraGridGroup
        ' Need to check for the key existance.
        Me.ValidateKeyDoesNotExist(key)

        Dim group As UltraGridGroup = Me.AddGroup(key, False)

        ' Header captions take precendence over the keys.
        group.Header.Caption = caption

        Return group
    End Function

    ''' <summary>
    ''' Creates a new group with the specified key and adds it to the collection.
    ''' </summary>
    ''' <param name="key">Key of the group</param>
    ''' <param name="cloned">True if the group is a clone and should not be added to the ordered group headers.</param>
    ''' <returns>New instance of the UltraGridGroup</returns>
    Protected Function AddGroup(ByVal key As String, ByVal cloned As Boolean) As UltraGridGroup
        Dim group As UltraGridGroup = Nothing

        If key Is Nothing Then
            group = New UltraGridGroup(Me.owningBand)
        Else
            group = New UltraGridGroup(Me.owningBand, key)
        End If

        ' Hook into this objects event.
        AddHandler group.SubObjectPropChanged, Me.SubObjectPropChangeHandler

        ' The header joins the band's ordered list only outside of CopyFrom, only when the
        ' band keeps ordered groups, and never for clones. The header is added before the
        ' group enters the collection.
        If Not Me.inLoad AndAlso Me.owningBand.HasOrderedGroups AndAlso Not cloned Then
            Me.owningBand.OrderedGroupHeaders.AddHeader(group.Header)
        End If

        Me.InternalAdd(group)

        Me.NotifyPropChange(PropertyIds.Add)

        Return group
    End Function

    ' Adds a cloned group to the collection with the specified key.
    Friend Function AddClonedGroup(ByVal key As String) As UltraGridGroup
        ' The key is checked here because AddGroup itself does not check for duplicate keys.
        Me.ValidateKeyDoesNotExist(key)
        Return Me.AddGroup(key, True)
    End Function

    ''' <summary>
    ''' Remove group from the collection at the specified index.
    ''' </summary>
    ''' <param name="index">Index of the removed element.</param>
    ''' <remarks>
    ''' <p class="body">Groups in this collection are contained within individual bands. This collection can be accessed as the <b>Groups</b> property of the band.</p>
    ''' </remarks>
    Public Sub Remove(ByVal index As Integer)
        Me.Remove(Me(index))
    End Sub

    ''' <summary>
    ''' Remove group from the collection.
    ''' </summary>
    ''' <param name="key">The key of the group to delete from the collection.</param>
    ''' <remarks>
    ''' <p class="body">Groups in this collection are contained within individual bands. This collection can be accessed as the <b>Groups</b> property of the band.</p>
    ''' </remarks>
    Public Sub Remove(ByVal key As String)
        Me.Remove(Me(key))
    End Sub

    ''' <summary>
    ''' Remove group from the collection.
    ''' </summary>
    ''' <param name="group">Group object to remove from the collection.</param>
    ''' <remarks>
    ''' <p class="body">Groups in this collection are contained within individual bands. This collection can be accessed as the <b>Groups</b> property of the band.</p>
    ''' </remarks>
    Public Sub Remove(ByVal group As UltraGridGroup)
        RemoveHandler group.SubObjectPropChanged, Me.SubObjectPropChangeHandler
        ' The group is reset before it leaves the collection, and the Remove notification is
        ' raised only after it is gone.
        group.Reset()

        Me.InternalRemove(group)

        Me.NotifyPropChange(PropertyIds.Remove)
    End Sub

    ''' <summary>
    ''' Removes all groups from the collection.
    ''' </summary>
    ''' <remarks>
    ''' <p class="body">Groups in this collection are contained within individual bands. This collection can be accessed as the <b>Groups</b> property of the band.</p>
    ''' </remarks>
    Public Sub Clear()
        ' Remove the subobjectpropchanged handlers attached to the elements
        ' in this collection. Otherwise we leak memory.
        Dim group As UltraGridGroup

        Dim enumerator As GroupEnumerator = Me.GetEnumerator()

        While enumerator.MoveNext()
            group = enumerator.Current
            ' Handlers are removed and groups reset before the list is cleared, so no cleared
            ' group keeps reporting into this collection.
            RemoveHandler group.SubObjectPropChanged, Me.SubObjectPropChangeHandler
            group.Reset()
        End While

        ' Clear the list of header objects.
        Me.owningBand.OrderedGroupHeaders.ClearHeaders()

        MyBase.InternalClear()

        Me.NotifyPropChange(PropertyIds.Clear)

        Me.owningBand.Layout.ColScrollRegions.DirtyAllColScrollRegionExtents(True)
    End Sub

    ' Internally clears the collection and detaches the event handler. This is
    ' called when we need to clear the collection but retain it as grid may be using it.
    Friend Sub DetachAndClear()
        Dim group As UltraGridGroup

        Dim enumerator As GroupEnumerator = Me.GetEnumerator()

        ' Only the handlers are detached. The groups are neither reset nor disposed, and the
        ' band's ordered headers are left as they are.
        While enumerator.MoveNext()
            group = enumerator.Current
            RemoveHandler group.SubObjectPropChanged, Me.SubObjectPropChangeHandler
        End While

        MyBase.InternalClear()
    End Sub

    ''' <summary>
    ''' Removes the specified object from the collection, if it exists.
    ''' </summary>
    ''' <param name="value">Object to remove.</param>
    ''' <remarks>
    ''' <p class="body">Groups in this collection are contained within individual bands. This collection can be accessed as the <b>Groups</b> property of the band.</p>
    ''' </remarks>
    Public Sub Remove(ByVal value As Object)
        ' Unlike Remove(UltraGridGroup), this overload only unhooks the handler and takes the
        ' group out. It neither resets the group nor raises a Remove notification. A null
        ' value throws ArgumentException rather than ArgumentNullException.
        If value Is Nothing Then
            Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_157"))
        End If

        Dim group As UltraGridGroup = TryCast(value, UltraGridGroup)

        If group Is Nothing Then
            Throw New ArgumentException(StringResources.GetFormattedString("LER_Exception_340", New Object() {value.GetType().Name}))
        End If

        RemoveHandler group.SubObjectPropChanged, Me.SubObjectPropChangeHandler

        Me.InternalRemove(group)
    End Sub

    ''' <summary>
    ''' Removes a group from the collection at the specified index and must contain a valid index.
    ''' </summary>
    ''' <param name="index">Index of the group object to be removed.</param>
    ''' <remarks>
    ''' <p class="body">Groups in this collection are contained within individual bands. This collection can be accessed as the <b>Groups</b> property of the band.</p>
    ''' </remarks>
    Public Sub RemoveAt(ByVal index As Integer)
        ' Valid indexes run from 0 to Count minus one. The group is fetched before removal so
        ' its handler can be unhooked afterwards.
        If index >= Me.Count OrElse index < 0 Then
            Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_116"))
        End If

        ' Unhook the event handler attached to the group being removed from the collection.
        Dim group As UltraGridGroup = Me(index)

        Me.InternalRemoveAt(index)

        If group IsNot Nothing Then
            RemoveHandler group.SubObjectPropChanged, Me.SubObjectPropChangeHandler
        End If
    End Sub

#End Region ' Add/Remove/Insert

#Region "GetEnumerator"

    ''' <summary>
    ''' Returns the GroupEnumerator object used to enumerate the collection.
    ''' </summary>
    ''' <returns>The new GroupsEnumerator object.</returns>
    ''' <remarks>
    ''' <p class="body">Returns a new <b>GroupEnumerator</b> for this collection.</p>
    ''' </remarks>
    Public Function GetEnumerator() As GroupEnumerator
        Return New GroupEnumerator(Me)
    End Function

#End Region ' GetEnumerator

    Friend ReadOnly Property MaxHeaderFontHeight As Integer
        Get
            Dim cy As Integer = 0
            For i As Integer = 0 To Me.Count - 1
                Dim newCY As Integer = 0
                ' A fresh AppearanceData is used for each group so one group's resolved font
                ' cannot carry over to the next. An empty collection gives 0.
                Dim appData As New AppearanceData()
                Dim request As New AppearanceMergeRequest(GetType(HeaderBase), CType(65011720L, AppearancePropFlags))

                ' Resolve the font information from the group.
                Me(i).MergeHeaderAppearance(appData, request)

                newCY = Me.Band.Layout.GetFontHeight(appData)

                cy = Math.Max(newCY, cy)
            Next
            Return cy
        End Get
    End Property

    Friend ReadOnly Property MaxHeaderPictureHeight As Integer
        Get
            Return 0
        End Get
    End Property

#End Region ' Methods

#Region "IsFixedSize"

    ''' <summary>
    ''' Returns true if the collection as a fixed size
    ''' </summary>
    ''' <returns> false </returns>
    ''' <remarks>
    ''' <p class="body">The GroupsCollection is not a fixed sized collection. Returns false.</p>
    ''' </remarks>
    Public ReadOnly Property IsFixedSize As Boolean
        Get
            Return False
        End Get
    End Property

#End Region

#Region "Insert"

    ''' <summary>
    ''' Insert new Group object to the collection.
    ''' </summary>
    ''' <param name="index">Index to insert at.</param>
    ''' <param name="key">The key of the new element, cannot be null.</param>
    ''' <returns>New group object.</returns>
    ''' <remarks>
    ''' <p class="body">Groups in this collection are contained within individual bands. This collection can be accessed as the <b>Groups</b> property of the band.</p>
    ''' </remarks>
    Public Function Insert(ByVal index As Integer, ByVal key As String) As UltraGridGroup
        ' A null key makes a group without one. Unlike AddGroup, the header is not placed in
        ' the band's ordered group headers here.
        Me.ValidateKeyDoesNotExist(key)

        Dim group As UltraGridGroup = Nothing

        If key Is Nothing Then
            group = New UltraGridGroup(Me.owningBand)
        Else
            group = New UltraGridGroup(Me.owningBand, key)
        End If

        AddHandler group.SubObjectPropChanged, Me.SubObjectPropChangeHandler

        Me.InternalInsert(index, group)

        Me.NotifyPropChange(PropertyIds.Add)

        Return group
    End Function

#End Region ' Insert

#Region "EnsureCorrectType"

    Private Function EnsureCorrectType(ByVal value As Object) As UltraGridGroup
        If value Is Nothing Then
            Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_158"))
        End If

        Dim group As UltraGridGroup = TryCast(value, UltraGridGroup)

        If group Is Nothing Then
            Throw New ArgumentException(StringResources.GetFormattedString("LER_Exception_341", New Object() {value.GetType().Name}))
        End If

        ' When the band or its layout is missing, the group is returned without attaching it
        ' to the band or hooking its change handler.
        If Me.owningBand IsNot Nothing AndAlso Me.owningBand.Layout IsNot Nothing Then
            ' A new group may not have its band set yet.
            If group.Band Is Nothing Then
                group.AttachToBand(Me.Band, False)
            ElseIf group.Band IsNot Me.Band Then
                Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_159"))
            End If

            AddHandler group.SubObjectPropChanged, Me.SubObjectPropChangeHandler

            ' Count is read before the group is added, so the column scroll region extents are
            ' marked dirty only when the first group arrives.
            If Me.Count = 0 Then
                Me.owningBand.Layout.ColScrollRegions.DirtyAllColScrollRegionExtents(True)
            End If
        End If

        Return group
    End Function

#End Region ' EnsureCorrectType

#Region "Deserialization Constructor"

    Private Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        ' The assembly name is set explicitly so the stored data names this grid assembly.
        info.AssemblyName = "Infragistics.Win.UltraWinGrid"

        ' Save the count just for reference
        Infragistics.Shared.Serialization.Utils.SerializeProperty(info, "Count", Me.Count)

        ' Groups are stored as entries named "0" through Count minus one, next to the "Count"
        ' and Tag entries that the deserialization constructor reads back.
        For i As Integer = 0 To Me.Count - 1
            Infragistics.Shared.Serialization.Utils.SerializeProperty(info, i.ToString(), Me(i))
        Next

        Me.SerializeTag(info)
    End Sub

    ''' <summary>
    ''' Deserialization constructor
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' After deserialization the band is Nothing until UpdateBand sets it and attaches each
        ' group.
        Me.owningBand = Nothing

        Dim e As SerializationInfoEnumerator = info.GetEnumerator()

        While e.MoveNext()
            Dim entry As SerializationEntry = e.Current

            ' Groups are recognized by entry type, not by name, so the numbered entry names
            ' only keep entries distinct.
            If entry.ObjectType Is GetType(UltraGridGroup) Then
                Dim group As UltraGridGroup = DirectCast(Infragistics.Shared.Serialization.Utils.DeserializeProperty(entry, GetType(UltraGridGroup), Nothing), UltraGridGroup)

                If group IsNot Nothing Then
                    Me.InternalAdd(group)
                End If
            Else
                Select Case entry.Name
                    Case "Count"
                        ' Make sure the initial capacity is at least as great as what we just read in
                        Dim iCount As Integer = CInt(Infragistics.Shared.Serialization.Utils.DeserializeProperty(entry, GetType(Integer), Me.initialCapacityValue))

                        Me.initialCapacityValue = Math.Max(Me.initialCapacityValue, iCount)

                    Case "Tag"
                        Me.DeserializeTag(entry)
                End Select
            End If
        End While
    End Sub

    Friend Sub UpdateBand(ByVal band As UltraGridBand, ByVal valueProp As Boolean)
        Me.owningBand = band

        For i As Integer = 0 To Me.Count - 1
            ' Every group is attached to the new band, and valueProp is passed through to each
            ' one.
            Me(i).AttachToBand(band, valueProp)
        Next
    End Sub

#End Region ' Deserialization Constructor

#Region "ToString"

    ''' <summary>
    ''' Returns human-readable string.
    ''' </summary>
    ''' <returns>Resourced property name.</returns>
    Public Overrides Function ToString() As String
        ' In design mode the property grid shows a resource text in place of the type name.
        If Me.owningBand IsNot Nothing AndAlso
            Me.owningBand.Layout IsNot Nothing AndAlso
            Me.owningBand.Layout.Grid IsNot Nothing AndAlso
            Me.owningBand.Layout.Grid.DesignMode Then
            Return StringResources.GetString("LDR_Groups_AddViaCustomProps")
        End If

        Return MyBase.ToString()
    End Function

#End Region ' ToString

#Region "Irregular Band Support"

    ' Copies the groups of the source collection into this collection.
    Friend Sub CopyFrom(ByVal source As GroupsCollection, ByVal categories As PropertyCategories)
        ' The Tag is copied only when the source would serialize it. Otherwise this collection
        ' keeps its own Tag.
        If source.ShouldSerializeTag() Then
            Me.tagValue = source.Tag
        End If

        ' Clear runs even when the source is empty, so copying an empty collection leaves this
        ' one empty.
        Me.Clear()

        If source.Count < 1 Then
            Return
        End If

        ' While inLoad is True, AddGroup leaves the ordered group headers alone. Clear has
        ' already emptied that list.
        Me.inLoad = True
        For i As Integer = 0 To source.Count - 1
            Dim newGroup As UltraGridGroup = Me.AddGroup(source(i).Key, False)

            newGroup.CopyFrom(source(i), categories)
        Next
        Me.inLoad = False
    End Sub

#End Region ' Irregular Band Support
End Class

''' <summary>
''' Typed getter enumerator for GroupsCollection. See <see cref="System.Collections.IEnumerator">IEnumerator</see> and <see cref="GroupsCollection.GetEnumerator">GetEnumerator</see> for more information.
''' </summary>
''' <remarks>
''' <p class="body">Groups in this enumerator are contained within individual bands. This object is generated by the <see cref="GroupsCollection.GetEnumerator">GetEnumerator</see> method of the <see cref="GroupsCollection">GroupsCollection</see> object.</p>
''' </remarks>
Public Class GroupEnumerator
    Inherits DisposableObjectEnumeratorBase

    ''' <summary>
    ''' Create a type safe enumerator for the passed in object collection.
    ''' </summary>
    ''' <param name="groups">The groups collection to be enumerated.</param>
    Public Sub New(ByVal groups As GroupsCollection)
        MyBase.New(groups)
    End Sub

    ''' <summary>
    ''' The current UltraGridGroup.
    ''' </summary>
    Public Shadows ReadOnly Property Current As UltraGridGroup
        Get
            ' Shadows the base Current so callers get an UltraGridGroup without casting.
            Return DirectCast(DirectCast(Me, System.Collections.IEnumerator).Current, UltraGridGroup)
        End Get
    End Property
End Class

''' <summary>
''' UITypeEditor for UltraGridGroupsCollection
''' </summary>
Public NotInheritable Class GroupsCollectionUITypeEditor
    Inherits UITypeEditor

    ''' <summary>
    ''' Gets the editor style used by the text editor
    ''' </summary>
    ''' <param name="context">The TypeDescriptor context.</param>
    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        ' No drop-down or dialog is offered. Groups are edited through the expandable
        ' properties that GroupsCollectionConverter supplies.
        Return UITypeEditorEditStyle.None
    End Function
End Class

''' <summary>
''' TypeConverter for UltraGridGroupsCollection
''' </summary>
Public Class GroupsCollectionConverter
    Inherits TypeConverter

    ''' <summary>
    ''' Returns whether the object supports properties.
    ''' </summary>
    ''' <param name="context">Type descriptor context</param>
    ''' <returns>true or false</returns>
    Public Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Get the properties for the  Group.
    ''' </summary>
    ''' <param name="context">Type descriptor context</param>
    ''' <param name="value">Value to be edited</param>
    ''' <param name="attributes">Attributes passed</param>
    ''' <returns>Property description collection.</returns>
    Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributes As Attribute()) As PropertyDescriptorCollection
        Dim descriptors As PropertyDescriptorCollection = Nothing

        Dim groups As GroupsCollection = TryCast(value, GroupsCollection)

        ' Returns Nothing for a null or empty collection. Each group gets a descriptor named
        ' by its index, followed by its key when it has one. For example, a group keyed
        ' "Address" at index 1 is named "1 - Address", and a keyless group at index 2 is named
        ' "2".
        If groups IsNot Nothing AndAlso groups.Count > 0 Then
            Dim properties(groups.Count - 1) As PropertyDescriptor

            Dim loopCounter As Integer = 0
            Dim group As UltraGridGroup
            Dim sb As StringBuilder
            Dim caption As String
            Dim enumerator As GroupEnumerator = groups.GetEnumerator()
            While enumerator.MoveNext()
                group = enumerator.Current
                sb = New StringBuilder(3)
                sb.Append(loopCounter)
                caption = group.Key
                If caption IsNot Nothing AndAlso caption.Length > 0 Then
                    sb.Append(" - ")
                    sb.Append(caption)
                End If

                properties(loopCounter) = New GroupPropertyDescriptor(group, sb.ToString())
                loopCounter += 1
            End While
            descriptors = New PropertyDescriptorCollection(properties)
        End If
        Return descriptors
    End Function
End Class

''' <summary>
''' Property Descriptor for UltraGridGroupsCollection
''' </summary>
Public Class GroupPropertyDescriptor
    Inherits PropertyDescriptor

    Private group As UltraGridGroup = Nothing
    Private groupResourceName As String = Nothing

    ''' <summary>
    ''' Constructor for the GroupPropertyDescriptor
    ''' </summary>
    ''' <param name="group">The group</param>
    ''' <param name="name">Name of the group property</param>
    Public Sub New(ByVal group As UltraGridGroup, ByVal name As String)
        MyBase.New(name, Nothing)
        Me.group = group
        Me.groupResourceName = name
    End Sub

    ''' <summary>
    ''' Returns the category name for this property.
    ''' </summary>
    Public Overrides ReadOnly Property Category As String
        Get
            Return GetType(UltraGridGroup).Name
        End Get
    End Property

    ''' <summary>
    ''' The name resource.
    ''' </summary>
    Public Property ResourceName As String
        Get
            Return Me.groupResourceName
        End Get
        Set(ByVal value As String)
            Me.groupResourceName = value
        End Set
    End Property

    ''' <summary>
    ''' The group.
    ''' </summary>
    Public ReadOnly Property ResourceValue As Object
        Get
            Return Me.group
        End Get
    End Property

    ''' <summary>
    ''' Returns the type of the component.
    ''' </summary>
    ''' <returns>Type of Object</returns>
    Public Overrides ReadOnly Property ComponentType As Type
        Get
            Return GetType(UltraGridGroup)
        End Get
    End Property

    ''' <summary>
    ''' Returns whether the property is read-only.
    ''' </summary>
    ''' <returns>If it is RO or not</returns>
    Public Overrides ReadOnly Property IsReadOnly As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns the type of the property.
    ''' </summary>
    ''' <returns>Type of Object</returns>
    Public Overrides ReadOnly Property PropertyType As Type
        Get
            Return GetType(UltraGridGroup)
        End Get
    End Property

    ''' <summary>
    ''' Overrides to test whether or not the value of this property can be reset to its default value.
    ''' </summary>
    ''' <param name="component">The component to test</param>
    ''' <returns>A boolean value.</returns>
    Public Overrides Function CanResetValue(ByVal component As Object) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Overrides to retrieve the group
    ''' </summary>
    ''' <param name="component">The component to test </param>
    ''' <returns>An object specifying the current value. </returns>
    Public Overrides Function GetValue(ByVal component As Object) As Object
        Return Me.group
    End Function

    ''' <summary>
    ''' Resets the group.
    ''' </summary>
    ''' <param name="component">component to reset</param>
    Public Overrides Sub ResetValue(ByVal component As Object)
        ' Resetting the property resets the group itself.
        Me.group.Reset()
    End Sub

    ''' <summary>
    ''' Does nothing.
    ''' </summary>
    ''' <param name="component">component to set</param>
    ''' <param name="value">New Value</param>
    Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
        ' Do Nothing
    End Sub

    ''' <summary>
    ''' Returns whether the value should be serialized.
    ''' </summary>
    ''' <param name="component"></param>
    ''' <returns>true or false</returns>
    Public Overrides Function ShouldSerializeValue(ByVal component As Object) As Boolean
        ' Returns False so the designer does not serialize the groups through this descriptor.
        Return False
    End Function
End Class

''' <summary>
''' A typed collection of headers (including column and group headers).
''' </summary>
Public Class HeadersCollection
    Inherits SubObjectsCollectionBase

#Region "Member Variables"

    Private capacityChangeIncrement As Integer
    Private [readOnly] As Boolean = False

#End Region ' Member Variables

#Region "Constructor"

    Friend Sub New(ByVal initialCapacity As Integer)
        ' The given capacity serves as the collection's initial capacity.
        Me.capacityChangeIncrement = initialCapacity
    End Sub

#End Region ' Constructor

    ''' <summary>
    ''' Default indexed property.  <i>index</i> must range from zero to the value of the Count property minus one.
    ''' </summary>
    Default Public Property Item(ByVal index As Integer) As HeaderBase
        Get
            Return DirectCast(Me.GetItem(index), HeaderBase)
        End Get
        Set(ByVal value As HeaderBase)
            If Me.[readOnly] Then
                Throw New NotSupportedException(StringResources.GetString("LE_NotSupportedException_161"))
            End If

            Me.List(index) = value
        End Set
    End Property

    ''' <summary>
    ''' Returns true if the collection is read-only and elements cannot be added or modified.
    ''' </summary>
    Public Overrides ReadOnly Property IsReadOnly As Boolean
        Get
            Return Me.[readOnly]
        End Get
    End Property

    Friend Sub SetReadOnly(ByVal [readOnly] As Boolean)
        Me.[readOnly] = [readOnly]
    End Sub

    ''' <summary>
    ''' Called when adjusting the underlying array size
    ''' </summary>
    Friend Property Capacity As Integer
        Get
            Return Me.List.Capacity
        End Get
        Set(ByVal value As Integer)
            Me.List.Capacity = value
        End Set
    End Property

    ''' <summary>
    ''' using the passed in comparer, sort the list
    ''' </summary>
    ''' <param name="comparer">The comparer to sort with</param>
    Friend Sub Sort(ByVal comparer As System.Collections.IComparer)
        Me.List.Sort(comparer)
    End Sub

    ''' <summary>
    ''' Gets the first visible header.
    ''' </summary>
    Public ReadOnly Property FirstVisibleHeader As HeaderBase
        Get
            ' Returns Nothing when every header is hidden or the collection is empty.
            For i As Integer = 0 To Me.Count - 1
                If Not Me(i).Hidden Then
                    Return Me(i)
                End If
            Next
            Return Nothing
        End Get
    End Property

    Friend Function AddHeader(ByVal newVal As HeaderBase) As Integer
        Return Me.InternalAdd(DirectCast(newVal, SubObjectBase))
    End Function

    Friend Sub RemoveHeader(ByVal value As HeaderBase)
        Me.InternalRemove(value)
    End Sub

    Friend Sub InsertHeader(ByVal index As Integer, ByVal value As HeaderBase)
        Me.InternalInsert(index, DirectCast(value, SubObjectBase))
    End Sub

    Friend Sub InsertHeaders(ByVal index As Integer, ByVal range As HeadersCollection)
        Me.List.InsertRange(index, range)
    End Sub

    ''' <summary>
    ''' Clears the collection of headers.
    ''' </summary>
    Friend Sub ClearHeaders()
        Me.InternalClear()
    End Sub

    ''' <summary>
    ''' Gets the initial capacity of the collection.
    ''' </summary>
    Protected Overrides ReadOnly Property InitialCapacity As Integer
        Get
            Return Me.capacityChangeIncrement
        End Get
    End Property

    ''' <summary>
    ''' Swaps the two headers within the collection
    ''' </summary>
    ''' <param name="firstHeader">The current header at the index</param>
    ''' <param name="secondHeader">The new header to be put at the index</param>
    Friend Sub SwapHeaders(ByVal firstHeader As HeaderBase, ByVal secondHeader As HeaderBase)
        ' Nothing happens unless both headers are in the list. Each one then takes the other's
        ' index, so the rest of the order is unchanged.
        Dim firstIndex As Integer = Me.List.IndexOf(firstHeader)
        Dim secondIndex As Integer = Me.List.IndexOf(secondHeader)

        ' only swap if we have an index
        If firstIndex >= 0 AndAlso secondIndex >= 0 Then
            Me.List(firstIndex) = secondHeader
            Me.List(secondIndex) = firstHeader
        End If
    End Sub

    ''' <summary>
    ''' Returns a type safe enumerator for this collection
    ''' </summary>
    ''' <returns>The new enumerator.</returns>
    Public Function GetEnumerator() As HeaderEnumerator
        Return New HeaderEnumerator(Me)
    End Function

    ''' <summary>
    ''' Copies the elements of this collection to an array.
    ''' </summary>
    ''' <param name="array">The array to copy into.</param>
    ''' <param name="index">The starting index to copy to.</param>
    Public Overloads Sub CopyTo(ByVal array As HeaderBase(), ByVal index As Integer)
        MyBase.CopyTo(array, index)
    End Sub

#Region "HeaderEnumerator"

    ''' <summary>
    ''' Type safe enumerator for a HeadersCollection.
    ''' </summary>
    Public Class HeaderEnumerator
        Inherits DisposableObjectEnumeratorBase

        ''' <summary>
        ''' Create a type safe enumerator for the passed in object collection.
        ''' </summary>
        ''' <param name="rowScrollRegions">The object collection to be enumerated.</param>
        Public Sub New(ByVal rowScrollRegions As HeadersCollection)
            MyBase.New(rowScrollRegions)
        End Sub

        ''' <summary>
        ''' The current header.
        ''' </summary>
        Public ReadOnly Property Current As HeaderBase
            Get
                Return DirectCast(DirectCast(Me, System.Collections.IEnumerator).Current, HeaderBase)
            End Get
        End Property
    End Class

#End Region ' HeaderEnumerator
End Class

''' <summary>
''' Calculates the average of the values of a column. Null values count as zero unless they are ignored.
''' </summary>
Friend Class AverageSummaryCalculator
    Implements ICustomSummaryCalculator

    Private sum As Decimal = New Decimal(0)
    Private count As Integer = 0

    Friend Sub New()
    End Sub

    Public Sub BeginCustomSummary(ByVal summarySettings As SummarySettings, ByVal rows As RowsCollection) Implements ICustomSummaryCalculator.BeginCustomSummary
        ' Reset the member variables.
        Me.sum = New Decimal(0)
        Me.count = 0
    End Sub

    Public Sub AggregateCustomSummary(ByVal summarySettings As SummarySettings, ByVal row As UltraGridRow) Implements ICustomSummaryCalculator.AggregateCustomSummary
        If row Is Nothing OrElse summarySettings Is Nothing Then
            Return
        End If

        If summarySettings.SourceColumn Is Nothing Then
            Return
        End If

        ' Only rows of the source column's band are counted. Rows of other bands, and calls
        ' without a row, settings or source column, are ignored.
        If row.Band IsNot summarySettings.SourceColumn.Band Then
            Return
        End If

        Dim val As Object = row.GetCellValue(summarySettings.SourceColumn)

        ' Account for the Null value and the IgnoreNulls resolved value.
        If val Is Nothing OrElse TypeOf val Is DBNull Then
            If Not summarySettings.IgnoreNulls Then
                Me.count += 1
            End If

            Return
        End If

        ' A value that cannot be converted stays as it was, so it is skipped by the Decimal
        ' check below. Such a value adds nothing to either the sum or the count.
        Try
            val = Convert.ToDecimal(val, summarySettings.SourceColumn.FormatInfo)
        Catch ex As Exception
        End Try

        If TypeOf val Is Decimal Then
            Me.sum += CDec(val)
            Me.count += 1
        End If
    End Sub

    Public Function EndCustomSummary(ByVal summarySettings As SummarySettings, ByVal rows As RowsCollection) As Object Implements ICustomSummaryCalculator.EndCustomSummary
        ' With no counted rows the result is 0 rather than a division by zero.
        If Me.count > 0 Then
            Dim avg As Decimal = Me.sum / CDec(Me.count)
            Return avg
        End If

        Return 0D
    End Function
End Class
