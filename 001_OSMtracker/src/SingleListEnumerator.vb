''' <summary>
''' Walks the nodes from the head captured at creation, so later DeleteFirst or Clear calls on the
''' list are not seen.
''' </summary>
Public Class SingleListEnumerator(Of X)
    Implements IEnumerator(Of X)


    Private listHead As SingleLinkedListNode(Of X)
    Private currentNode As SingleLinkedListNode(Of X)
    ''' <summary>
    ''' Once the end is reached, MoveNext keeps returning False until Reset, even if items are
    ''' appended.
    ''' </summary>
    Private atEnd As Boolean = False

    ' we have to implement code to go to the first element of a list
    Friend Sub New(ByVal listHead As SingleLinkedListNode(Of X))
        Me.listHead = listHead
        currentNode = Nothing
    End Sub

    ' return just the data part
    Public ReadOnly Property Current() As X Implements IEnumerator(Of X).Current
        Get
            ' Throws before the first MoveNext and after the end, as currentNode is Nothing then.
            If (Not currentNode Is Nothing) Then
                Return currentNode.value
            End If
            Throw New InvalidOperationException
        End Get
    End Property

    Private ReadOnly Property Current1() As Object Implements System.Collections.IEnumerator.Current
        Get
            If (Not currentNode Is Nothing) Then
                Return currentNode.value
            End If
            Throw New InvalidOperationException
        End Get
    End Property

    ' go to next element
    ' returns false if we have reached the end of the list
    Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
        If atEnd Then Return False
        ' we have already been to the end of the list
        If currentNode Is Nothing Then
            currentNode = listHead
        Else
            currentNode = currentNode.nextNode
        End If
        If currentNode Is Nothing Then
            atEnd = True
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Restarts from the captured head, not from the list's current one.
    ''' </summary>
    Public Sub Reset() Implements System.Collections.IEnumerator.Reset
        currentNode = Nothing
        atEnd = False
    End Sub

    Public Sub Dispose() Implements System.IDisposable.Dispose
        ' no cleanup needed
    End Sub

End Class
