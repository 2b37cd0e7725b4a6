Option Strict On
Option Explicit On 
Imports System.ComponentModel

''' <summary>
''' Typed list of IDtControl over CollectionBase. ITypedList lets data binding see the IDtControl
''' properties even when the list is empty.
''' </summary>
<Serializable()>
Friend Class IDtControlCollection
    Inherits CollectionBase
    Implements ITypedList

#Region "Ctor"
    ''' <summary>
    ''' Initializes a new instance of the <see cref="IDtControlCollection"/> class. 
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="IDtControlCollection"/> class containing the elements of the specified <see cref="IDtControlCollection"/>.
    ''' </summary>
    ''' <param name="value">A <see cref="IDtControlCollection"/> with which to initialize this collection.</param>
    Public Sub New(ByVal value As IDtControlCollection)
        MyBase.New()
        ' Copies references, not the controls. A value of Nothing throws.
        Me.AddRange(value)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="IDtControlCollection"/> class containing the specified array of <see cref="IDtControl"/> objects.
    ''' </summary>
    ''' <param name="value">An array of <see cref="IDtControl"/> objects with which to initialize this collection.</param>
    Public Sub New(ByVal value As IDtControl())
        MyBase.New()
        ' A Nothing array throws.
        Me.AddRange(value)
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' Represents the entry at the specified index of the <see cref="IDtControl"/> objects.
    ''' </summary>
    ''' <param name="index">The zero-based index of the entry to locate in the collection.</param>
    ''' <value>The entry at the specified index of the collection.</value>
    ''' <exception cref="ArgumentOutOfRangeException"><para><paramref name="index"/> is less than zero.</para> -or-  <para><paramref name="index"/> is equal to or greater than <see cref="ICollection.Count"/>.</para></exception>
    Default Public Property Item(ByVal index As Integer) As IDtControl
        Get
            ' Items added through the untyped IList interface may not be IDtControl, and the cast
            ' then throws InvalidCastException.
            Return CType(List(index), IDtControl)
        End Get
        Set(ByVal Value As IDtControl)
            ' CollectionBase validation rejects Nothing with ArgumentNullException, here as well
            ' as in Add and Insert.
            List(index) = Value
        End Set
    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' Adds a <see cref="IDtControl"/> object with the specified value to the 
    ''' <see cref="IDtControl"/> .
    ''' </summary>
    ''' <param name="value">The <see cref="IDtControl"/> object to add to the collection.</param>
    ''' <returns>The index at which the new element was inserted.</returns>
    Public Function Add(ByVal value As IDtControl) As Integer
        ' Duplicates are allowed.
        Return List.Add(value)
    End Function

    ''' <summary>
    ''' Adds the elements of an array of <see cref="IDtControl"/> objects to the end of the collection.
    ''' </summary>
    ''' <param name="value">The array of <see cref="IDtControl"/> objects whose elements are to be added to the end of the collection.</param>
    Public Sub AddRange(ByVal value As IDtControl())
        Dim i As Integer
        ' An empty array adds nothing; order is kept.
        For i = 0 To value.Length - 1
            Add(value(i))
        Next i
    End Sub

    ''' <summary>
    ''' Adds the elements of an existing <see cref="IDtControlCollection"/> collection to the end of this collection.
    ''' </summary>
    ''' <param name="value">The <see cref="IDtControlCollection"/> collection whose elements are to be added to the end of the collection.</param>
    Public Sub AddRange(ByVal value As IDtControlCollection)
        Dim i As Integer
        ' The upper bound is evaluated once, so AddRange(Me) doubles the list instead of looping
        ' forever.
        For i = 0 To value.Count - 1
            Add(value(i))
        Next i
    End Sub

    ''' <summary>
    ''' Gets a value indicating whether the collection contains the specified <see cref="IDtControl"/> object.
    ''' </summary>
    ''' <param name="value">The <see cref="IDtControl"/> object to locate in the collection.</param>
    ''' <returns><para><c>true</c> if the collection contains the specified object;</para> otherwise, <c>false</c>.</returns>
    Public Function Contains(ByVal value As IDtControl) As Boolean
        ' Compares with Equals, which is reference equality unless the control overrides it.
        Return List.Contains(value)
    End Function

    ''' <summary>
    ''' Copies the entire collection to a compatible one-dimensional array, starting at the specified index of the target array.
    ''' </summary>
    ''' <param name="array">The one-dimensional array that is the destination of the elements copied from the collection.</param>
    ''' <param name="index">The zero-based index in <paramref name="array"/> at which copying begins.</param>
    Public Sub CopyTo(ByVal [array]() As IDtControl, ByVal index As Integer)
        ' Throws if the array is too small from index onward.
        List.CopyTo([array], index)
    End Sub

    ''' <summary>
    ''' Gets the index in the collection of the specified <see cref="IDtControl"/> object, if it exists in the collection.
    ''' </summary>
    ''' <param name="value">The <see cref="IDtControl"/> object to locate in the collection.</param>
    ''' <returns>The index in the collection of the specified object, if found; otherwise, -1.</returns>
    Public Function IndexOf(ByVal value As IDtControl) As Integer
        ' Returns the first match only.
        Return List.IndexOf(value)
    End Function

    ''' <summary>
    ''' Inserts a <see cref="IDtControl"/> object at the specified index.
    ''' </summary>
    ''' <param name="index">The zero-based index at which <paramref name="value"/> should be inserted.</param>
    ''' <param name="value">The <see cref="IDtControl"/> object to insert.</param>
    Public Sub Insert(ByVal index As Integer, ByVal value As IDtControl)
        ' The index may equal Count, which appends.
        List.Insert(index, value)
    End Sub

    ''' <summary>
    ''' Returns an enumerator that can iterate through the collection.
    ''' </summary>
    ''' <returns>A <see cref="IDtControlEnumerator"/> for the entire collection.</returns>
    Public Function GetEnumerator() As IDtControlEnumerator
        Return New IDtControlEnumerator(Me)
    End Function

    ''' <summary>
    ''' Removes a member from the collection.
    ''' </summary>
    ''' <param name="value">The <see cref="IDtControl"/> object to remove from the collection.</param>
    Public Sub Remove(ByVal value As IDtControl)
        ' Removes the first occurrence only. CollectionBase throws ArgumentException if the value
        ' is not in the list.
        List.Remove(value)
    End Sub

#End Region

#Region "ITypedList Members"
    ''' <summary>
    ''' Returns the properties of IDtControl.
    ''' </summary>
    ''' <param name="Properties">array of System.ComponentModel.PropertyDescriptor objects. Not in the CF version</param>
    ''' <returns>This override of GetItemProperties takes an array PropertyDescriptors i, which
    '''is ignored, and returns the collection of properties for an MDTControl</returns>
    Public Function GetItemProperties(ByVal Properties() As PropertyDescriptor) As PropertyDescriptorCollection Implements ITypedList.GetItemProperties
        ' The Properties argument is ignored, so every list accessor sees the same descriptors.
        ' These are only the properties declared on the IDtControl interface itself.
        Return TypeDescriptor.GetProperties(GetType(IDtControl))
    End Function

    Public Function GetListName(ByVal Properties As System.ComponentModel.PropertyDescriptor()) As String Implements System.ComponentModel.ITypedList.GetListName
        ' Same name for any accessors.
        Return "IDtControl"
    End Function

#End Region

    ''' <summary>
    ''' Enumerates the elements of a <see cref="IDtControlCollection"/> collection.
    ''' </summary>
    Public Class IDtControlEnumerator
        Implements IEnumerator
        Private baseEnumerator As IEnumerator
        Private temp As IEnumerable

        ''' <summary>
        ''' Initializes a new instance of the <see cref="IDtControlEnumerator"/> class.
        ''' </summary>
        ''' <param name="mappings">The collection to enumerate.</param>
        Public Sub New(ByVal mappings As IDtControlCollection)
            ' The cast to IEnumerable reaches the untyped CollectionBase enumerator. Calling
            ' GetEnumerator on the collection directly would build another IDtControlEnumerator
            ' and recurse.
            temp = CType(mappings, IEnumerable)
            baseEnumerator = temp.GetEnumerator()
        End Sub

        ''' <summary>
        ''' Gets the current element in the collection.
        ''' </summary>
        ''' <value>The current element in the collection.</value>
        Public ReadOnly Property Current() As IDtControl
            Get
                ' Like the base enumerator, this throws before the first MoveNext or after the
                ' end.
                Return CType(baseEnumerator.Current, IDtControl)
            End Get
        End Property

        Private ReadOnly Property _Current() As Object Implements IEnumerator.Current
            Get
                Return baseEnumerator.Current
            End Get
        End Property

        ''' <summary>
        ''' Advances the enumerator to the next element of the collection.
        ''' </summary>
        ''' <returns><c>true</c> if the enumerator was successfully advanced to the next element;</returns>
        ''' <exception cref="InvalidOperationException">The collection was modified after the enumerator was created.</exception>
        Public Function MoveNext() As Boolean
            Return baseEnumerator.MoveNext()
        End Function

        ''' <summary>
        ''' Both MoveNext versions advance the same base enumerator, so they share one position.
        ''' </summary>
        Public Function IEnumerator_MoveNext() As Boolean Implements IEnumerator.MoveNext
            Return baseEnumerator.MoveNext()
        End Function

        ''' <summary>
        ''' Sets the enumerator to its initial position, which is before the first element in the collection.
        ''' </summary>
        ''' <exception cref="InvalidOperationException">The collection was modified after the enumerator was created.</exception>
        Public Sub Reset()
            baseEnumerator.Reset()
        End Sub

        Public Sub IEnumerator_Reset() Implements IEnumerator.Reset
            baseEnumerator.Reset()
        End Sub


    End Class
End Class
