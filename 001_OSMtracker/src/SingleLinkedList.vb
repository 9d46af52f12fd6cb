''' <summary>
''' Singly linked list with head and tail references. Add appends at the tail in constant time,
''' while index access, removal and search walk from the head.
''' </summary>
Public Class SingleLinkedList(Of T)
    Implements ICollection(Of T), ICollection


    ''' <summary>
    ''' Kept equal to the number of nodes reachable from listHead; every add and remove path updates
    ''' it.
    ''' </summary>
    Private nodeCount As Integer       ' how many nodes we've got
    Private listHead As SingleLinkedListNode(Of T)
    Private listTail As SingleLinkedListNode(Of T)

    ' get the element in this position
    Public Function GetItem(ByVal index As Integer) As T
        If index < 0 Then
            Throw New System.ArgumentOutOfRangeException
        End If
        If index >= Count Then
            Throw New ArgumentOutOfRangeException
        End If
        Dim counter As Integer = 0
        ' Linear walk: reaching index n takes n steps from the head.
        Dim i As SingleLinkedListNode(Of T) = listHead
        While (Not i Is Nothing)
            ' look for the node at that position
            If (counter = index) Then
                Return i.value
            End If
            counter = counter + 1
            i = i.nextNode
        End While
        Return Nothing
    End Function

    ' get the last element
    Public Function GetLast() As T
        ' On an empty list this returns the default of T.
        If (listTail Is Nothing) Then
            Return Nothing
        End If
        Return listTail.value
    End Function

    ' returns true if the item at this position was removed
    Public Function Remove(ByVal index As Integer) As Boolean
        If index < 0 Then
            Throw New System.ArgumentOutOfRangeException
        End If
        ' if it's off the end, then throw an error
        If index >= Count Then
            Throw New ArgumentOutOfRangeException
        End If
        Dim i As SingleLinkedListNode(Of T) = listHead
        If (index = 0) Then
            ' if it's the head node, life is easy
            Return DeleteFirst()
        End If
        ' i starts at node 0 while counter is 1, so when counter equals index, i is the node
        ' before the target. For example, index 3 deletes the node after node 2.
        Dim counter As Integer = 1
        ' if it's anywhere else, use the standard
        While (Not i Is Nothing)
            If (counter = index) Then
                Return DeleteNextNode(i)
            End If
            counter = counter + 1
            i = i.nextNode
        End While
        Return False
    End Function

    ' REMOVE( list Item)
    ' returns true if the item is in the list
    Public Function Remove(ByVal item As T) As Boolean Implements ICollection(Of T).Remove
        ' if it's the head node, life is easy
        If Not listHead Is Nothing AndAlso listHead.value.Equals(item) Then
            ' Only the first node whose value equals item is removed; later duplicates stay.
            Return DeleteFirst()
        End If

        ' if it's anywhere else, use the standard
        Dim i As SingleLinkedListNode(Of T) = listHead
        While (Not i Is Nothing)
            ' Looks one node ahead so that i is the predecessor needed to unlink the match.
            If (i.nextNode IsNot Nothing AndAlso i.nextNode.value.Equals(item)) Then
                Return DeleteNextNode(i)
            End If
            i = i.nextNode
        End While
        Return False
    End Function

    ' remove last item - throws ArgumentOutOfRangeException if there is no item to remove
    Public Function RemoveLast() As Boolean
        ' With Count 0 the index is -1, which Remove rejects with ArgumentOutOfRangeException.
        Return Remove(Count - 1)
    End Function

    ' Removes the first item in the list
    ' returns false if there is no item to remove
    Public Function DeleteFirst() As Boolean
        If Not (listHead Is Nothing) Then
            ' When the head is also the only node, the tail must be cleared too, or Add would
            ' append to a detached node.
            If listHead.nextNode Is Nothing Then
                ' only 1 item to delete
                listHead = Nothing
                listTail = Nothing
                nodeCount = 0
            Else
                ' skip the first item
                listHead = listHead.nextNode
                nodeCount = nodeCount - 1
            End If
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' delete the node after the one supplied, a.k.a RemoveAfter(Node X)
    ''' </summary>
    ''' <param name="node"></param>
    ''' <remarks>This can't delete the last node</remarks>
    Private Function DeleteNextNode(ByRef node As SingleLinkedListNode(Of T)) As Boolean
        If node IsNot Nothing AndAlso node.nextNode IsNot Nothing Then
            ' is this the tail?
            If node.nextNode Is listTail Then
                listTail = node
            End If
            ' in both cases, just change the pointer
            node.nextNode = node.nextNode.nextNode
            nodeCount -= 1
            Return True
        End If

        Return False
    End Function

    ' see if it's in the list
    Public Function Contains(ByVal item As T) As Boolean Implements ICollection(Of T).Contains
        Dim i As SingleLinkedListNode(Of T) = listHead
        While (Not i Is Nothing)
            If i.value.Equals(item) Then
                Return True
            End If
            i = i.nextNode
        End While
        Return False
    End Function


    ' copy to an array
    Public Sub CopyTo(ByVal array As System.Array, ByVal arrayIndex As Integer) Implements ICollection.CopyTo
        If array Is Nothing Then
            Throw New System.ArgumentNullException
        End If
        ' is it within the bounds of the array
        If (arrayIndex < 0) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        ' The destination must hold Count items from arrayIndex. Length 5, index 3 and Count 3
        ' fails since 5 < 6. An empty list at arrayIndex equal to the length is accepted.
        If (arrayIndex >= array.Length AndAlso Count > 0) OrElse array.Length < arrayIndex + Count Then
            Throw New System.ArgumentException
        End If
        Dim i As SingleLinkedListNode(Of T) = listHead
        While (Not i Is Nothing)
            array.SetValue(i.value, arrayIndex)
            arrayIndex = arrayIndex + 1
            i = i.nextNode
        End While
    End Sub


    ' copy to an array - standard ICollection
    Public Sub CopyTo(ByVal array() As T, ByVal arrayIndex As Integer) Implements ICollection(Of T).CopyTo
        If array Is Nothing Then
            Throw New System.ArgumentNullException
        End If
        ' is it within the bounds of the array
        If arrayIndex < 0 Then
            Throw New System.ArgumentOutOfRangeException
        End If
        If (arrayIndex >= array.Length AndAlso Count > 0) OrElse array.Length < arrayIndex + Count Then
            Throw New System.ArgumentException
        End If
        Dim i As SingleLinkedListNode(Of T) = listHead
        While (i IsNot Nothing)
            array(arrayIndex) = i.value
            ' just in case this becomes critical
            arrayIndex = arrayIndex + 1
            i = i.nextNode
        End While
    End Sub

    Public Function ToArray() As T()
        ' Count - 1 is the upper bound, so an empty list gives a zero-length array that CopyTo
        ' accepts.
        Dim newCopy(Count - 1) As T
        CopyTo(newCopy, 0)
        Return newCopy
    End Function

    Public Sub Clear() Implements ICollection(Of T).Clear
        ' remove all items by just removing the nodes
        nodeCount = 0
        listHead = Nothing
        listTail = Nothing
    End Sub

    ' add an element to the list
    Public Sub Add(ByVal item As T) Implements ICollection(Of T).Add
        ' The first item becomes both head and tail; later items link after the tail.
        nodeCount += 1
        If (listTail Is Nothing) Then
            listTail = New SingleLinkedListNode(Of T)
            listTail.value = item
            listHead = listTail
        Else
            listTail.nextNode = New SingleLinkedListNode(Of T)
            listTail.nextNode.value = item
            listTail = listTail.nextNode
        End If
    End Sub

    ' READONLY(Count)
    ' how many elements it it in the list - this will be 0 to maxint so fine for sizing arrays
    Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count, ICollection(Of T).Count
        Get
            Return nodeCount
        End Get
    End Property

    ' Generator for an IEnumerator.. Flags items as if they are on a list so they can be enumerated
    Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
        ' constructor for enumerator gets pointer to this list object
        Return New SingleListEnumerator(Of T)(listHead)
    End Function

    Public Function GetEnumerator1() As System.Collections.IEnumerator Implements IEnumerable.GetEnumerator
        Return Nothing
    End Function

    Public ReadOnly Property IsReadOnly() As Boolean Implements ICollection(Of T).IsReadOnly
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
        Get
            ' Returns the list itself; no locking is done inside the list.
            Return Me
        End Get
    End Property

End Class

''' <summary>
''' Class to represent a node in a singly linked list
''' </summary>
Friend Class SingleLinkedListNode(Of X)
    ' store the value and a reference to the next node
    Public value As X
    Public nextNode As SingleLinkedListNode(Of X)
End Class
