''' <summary>
''' Builds HashSets from sequences, either of the elements themselves or of values a selector
''' projects from each element. Duplicates collapse to one entry, and the async variant runs the
''' same projection loop on a thread-pool task.
''' </summary>
Public Module IEnumerableExtensionMethods
    <System.Runtime.CompilerServices.Extension()>
    Public Function ToHashSet(Of TSource)(source As IEnumerable(Of TSource)) As HashSet(Of TSource)
        If source Is Nothing Then Throw New System.ArgumentNullException("source")
        ' The HashSet constructor drops duplicate elements using TSource's default equality
        ' comparer.
        Return New HashSet(Of TSource)(source)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Async Function ToHashSetAsync(Of TSource, TElement)(source As IEnumerable(Of TSource), elementSelector As Func(Of TSource, TElement)) As Task(Of HashSet(Of TElement))
        Return Await Task.Run(Function() As HashSet(Of TElement)
                                  Dim s As HashSet(Of TElement)

                                  ' These checks run inside the task, so a null argument faults
                                  ' the returned task and surfaces only when it is awaited, not at
                                  ' the call.
                                  If source Is Nothing Then Throw New System.ArgumentNullException("source")
                                  If elementSelector Is Nothing Then Throw New System.ArgumentNullException("elementSelector")
                                  s = New HashSet(Of TElement)
                                  For Each element As TSource In source
                                      s.Add(elementSelector(element))
                                  Next
                                  Return s
                              End Function)
    End Function


    <System.Runtime.CompilerServices.Extension()>
    Public Function ToHashSet(Of TSource, TElement)(source As IEnumerable(Of TSource), elementSelector As Func(Of TSource, TElement)) As HashSet(Of TElement)
        If source Is Nothing Then Throw New System.ArgumentNullException("source")
        If elementSelector Is Nothing Then Throw New System.ArgumentNullException("elementSelector")
        Dim s = New HashSet(Of TElement)

        For Each element As TSource In source
            ' Add ignores a value already present, so two elements with equal projections yield a
            ' single entry.
            s.Add(elementSelector(element))
        Next
        Return s
    End Function

End Module
