''' <summary>
''' Small helpers for checking files and folders, swapping and measuring arrays, and pausing the
''' current thread.
''' </summary>
Module Utils

    Public Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)
    Public Function FileExists(path As String) As Boolean
        ' Dir returns an empty string when nothing matches, so any non-empty result counts as a
        ' match.
        Return Dir(path) <> ""
    End Function

    Public Function FolderExists(path As String) As Boolean
        Return Dir(path, FileAttribute.Directory) <> ""
    End Function
    Public Sub SwapArrayElements(ByRef vArray As Object, ByVal i As Long, ByVal j As Long)
        Dim vTemp As Object
        If IsArray(vArray) Then
            ' Indices outside the bounds make the swap a no-op.
            If i > UBound(vArray) Or j > UBound(vArray) Then Exit Sub
            If i < LBound(vArray) Or j < LBound(vArray) Then Exit Sub
            vTemp = vArray(i)
            vArray(i) = vArray(j)
            vArray(j) = vTemp
        End If
    End Sub
    ''' <summary>
    ''' Returns Nothing for non-arrays; bounds 0 to 4 give 5.
    ''' </summary>
    Public Function ArrayLength(ByRef a As Object)
        If Not IsArray(a) Then Return Nothing
        If IsNothing(a) Then Return Nothing
        Return UBound(a) - LBound(a) + 1
    End Function

    Public Sub Wait(milliseconds As Double)
        Threading.Thread.Sleep(CInt(milliseconds))
    End Sub

End Module
