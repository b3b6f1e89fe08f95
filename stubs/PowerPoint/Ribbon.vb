' Stand-in for Office's ribbon interfaces (Microsoft.Office.Core): the add-in's ribbon object, the
' ribbon handle given to its onLoad callback, and the control passed to its callbacks.

Namespace Microsoft.Office.Core

    ''' <summary>
    ''' Implemented by the add-in's ribbon object: gives the ribbon's XML.
    ''' </summary>
    Public Interface IRibbonExtensibility
        Function GetCustomUI(RibbonID As String) As String
    End Interface

    ''' <summary>
    ''' The loaded ribbon: invalidation makes the host query a control's callbacks again.
    ''' </summary>
    Public Interface IRibbonUI
        Sub Invalidate()
        Sub InvalidateControl(ControlID As String)
    End Interface

    ''' <summary>
    ''' The control a callback is called for.
    ''' </summary>
    Public Interface IRibbonControl
        ReadOnly Property Id As String
    End Interface

    ''' <summary>
    ''' The host's ribbon: knows the ids of the XML's controls and which of them must be queried again.
    ''' </summary>
    Friend NotInheritable Class RibbonUI
        Implements IRibbonUI

        Private ReadOnly mIds As HashSet(Of String)
        Private ReadOnly mStale As HashSet(Of String)

        Friend Sub New(ids As IEnumerable(Of String))
            mIds = New HashSet(Of String)(ids)
            mStale = New HashSet(Of String)(ids)
        End Sub

        ''' <summary>
        ''' Every control is queried again.
        ''' </summary>
        Public Sub Invalidate() Implements IRibbonUI.Invalidate
            SyncLock mStale
                mStale.UnionWith(mIds)
            End SyncLock
        End Sub

        ''' <summary>
        ''' The control is queried again; an id that is not in the XML throws, as Office does.
        ''' </summary>
        Public Sub InvalidateControl(ControlID As String) Implements IRibbonUI.InvalidateControl
            If Not mIds.Contains(ControlID) Then Throw New ArgumentException("No control with the id " & ControlID)
            SyncLock mStale
                mStale.Add(ControlID)
            End SyncLock
        End Sub

        ''' <summary>
        ''' True once for a control that must be queried again (every control at first).
        ''' </summary>
        Friend Function TakeStale(id As String) As Boolean
            SyncLock mStale
                Return mStale.Remove(id)
            End SyncLock
        End Function
    End Class

    ''' <summary>
    ''' A control of the XML, as callbacks receive it.
    ''' </summary>
    Friend NotInheritable Class RibbonControl
        Implements IRibbonControl

        Private ReadOnly mId As String

        Friend Sub New(id As String)
            mId = id
        End Sub

        Public ReadOnly Property Id As String Implements IRibbonControl.Id
            Get
                Return mId
            End Get
        End Property
    End Class

End Namespace
