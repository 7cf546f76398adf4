Imports System.Collections.ObjectModel
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports System.Runtime.Serialization

Namespace Core
Public NotInheritable Class ObservableCollectionExtensions

    ''' <summary>
    ''' Private constructor
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Remove all items from the collection,
    ''' starting with the last one
    ''' </summary>
    ''' <typeparam name="T">Any item</typeparam>
    ''' <param name="collection">Collection of any item type</param>
    Public Shared Sub RemoveAll(Of T)(collection As ObservableCollection(Of T))
        ' Nothing or an empty collection is left untouched and raises no event.
        If collection Is Nothing Then Return
        If collection.Count <= 0 Then Return

        ' Removing from the end keeps the remaining indexes valid. Each RemoveAt raises its own
        ' Remove notification, where Clear would raise a single Reset.
        For index As Integer = collection.Count - 1 To 0 Step -1
            collection.RemoveAt(index)
        Next

    End Sub
    ''' <summary>
    ''' Remove elements in Collection by condition
    ''' </summary>
    ''' <typeparam name="T">Any item</typeparam>
    ''' <param name="collection">Collection of any item type</param>
    ''' <param name="condition">Predicate to query to see if item should be removed.</param>
    Public Shared Sub RemoveAllByCondition(Of T)(collection As ObservableCollection(Of T), condition As System.Func(Of T, Boolean))
        ' Walking backwards means a removal never shifts an item not yet tested. A Nothing
        ' collection or condition throws here, unlike RemoveAll.
        For i As Integer = collection.Count - 1 To 0 Step -1
            If condition(collection.Item(i)) Then
                collection.RemoveAt(i)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Deep-copy an  generic ObseravableCollection using a method that
    ''' is architect to work for any Type.
    ''' </summary>
    ''' <typeparam name="T">Any type over which ICloneable is implemented
    ''' to provide as a constraint a function to deep clone an object.</typeparam>
    ''' <param name="list">Collection to be copied</param>
    ''' <returns>Same type as the ObservableCollection</returns>
    Public Shared Function DeepCopy(Of T As ICloneable)(ByVal list As ObservableCollection(Of T)) As ObservableCollection(Of T)
        ' The copy is only as deep as each item's Clone. A Nothing list throws.
        Dim copyList As New ObservableCollection(Of T)

        For Each item As T In list
            copyList.Add(DirectCast(item.Clone(), T))
        Next

        Return copyList
    End Function

    ''' <summary>
    ''' Deep-clone an object via Binary Serialization.
    ''' </summary>
    ''' <param name="Original">Any object that is marked with the Serializable attribute.</param>
    ''' <returns>A copy of the object.</returns>
    Public Shared Function DeepClone(ByVal original As Object) As Object
        ' Construct a temporary memory stream
        Dim stream As New MemoryStream()

        ' Construct a serialization formatter that does all the hard work
        Dim formatter As New BinaryFormatter()

        ' The Clone state tells serialization callbacks and ISerializable types that the data is
        ' being copied. Every object in the graph must be serializable, or Serialize throws.
        formatter.Context = New StreamingContext(StreamingContextStates.Clone)

        ' Serialize the object graph into the memory stream
        formatter.Serialize(stream, original)

        ' Seek back to the start of the memory stream before deserializing
        stream.Position = 0

        ' Deserialize the graph into a new set of objects
        ' and return the root of the graph (deep copy) to the caller
        Dim copy As Object = DirectCast(formatter.Deserialize(stream), Object)

        ' To prevent the MemoryStream object from holding its block
        ' of memory slightly longer than necessary (it would get
        ' garbage collected eventually in any case), call Close()
        ' explicitly. Close() has nothing to do with object destruction,
        ' (the GC frees the memory) but Close() does perform some cleanup.
        stream.Close()

        Return copy
    End Function

End Class
End Namespace
