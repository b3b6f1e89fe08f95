' Stand-in for the InputHelper keyboard-hook library: a hook that, while alive, receives the keys
' the host delivers (the real one wraps a Windows keyboard hook).

Namespace InputHelper

    ''' <summary>
    ''' Whether the key went down or up.
    ''' </summary>
    Public Enum KeyState
        Down
        Up
    End Enum

    ''' <summary>
    ''' The modifier keys held with a key; Alt + Control is the value of both held.
    ''' </summary>
    <Flags>
    Public Enum ModifierKeys
        None = 0
        Alt = 1
        Control = 2
        Shift = 4
    End Enum

End Namespace

Namespace InputHelper.EventArgs

    ''' <summary>
    ''' A key event; setting Block keeps the key from the hooks after this one and from the host.
    ''' </summary>
    Public Class KeyboardHookEventArgs
        Inherits Global.System.EventArgs

        Private ReadOnly mKeyCode As System.Windows.Forms.Keys
        Private ReadOnly mModifiers As ModifierKeys
        Private ReadOnly mKeyState As KeyState

        Friend Sub New(keyCode As System.Windows.Forms.Keys, modifiers As ModifierKeys, keyState As KeyState)
            mKeyCode = keyCode
            mModifiers = modifiers
            mKeyState = keyState
        End Sub

        Public Property Block As Boolean

        Public ReadOnly Property KeyCode As System.Windows.Forms.Keys
            Get
                Return mKeyCode
            End Get
        End Property

        Public ReadOnly Property Modifiers As ModifierKeys
            Get
                Return mModifiers
            End Get
        End Property

        Public ReadOnly Property KeyState As KeyState
            Get
                Return mKeyState
            End Get
        End Property
    End Class

End Namespace

Namespace InputHelper.Hooks

    ''' <summary>
    ''' A keyboard hook for the host's own thread: registered from its creation until Dispose, it
    ''' raises KeyDown and KeyUp for each key the host delivers.
    ''' </summary>
    Public Class LocalKeyboardHook
        Implements IDisposable

        ''' <summary>
        ''' The hooks alive, oldest first.
        ''' </summary>
        Friend Shared ReadOnly Live As New List(Of LocalKeyboardHook)

        Public Event KeyDown(sender As Object, e As InputHelper.EventArgs.KeyboardHookEventArgs)
        Public Event KeyUp(sender As Object, e As InputHelper.EventArgs.KeyboardHookEventArgs)

        Public Sub New()
            Live.Add(Me)
        End Sub

        ''' <summary>
        ''' Raises KeyDown or KeyUp, as the event's state says.
        ''' </summary>
        Friend Sub Deliver(e As InputHelper.EventArgs.KeyboardHookEventArgs)
            If e.KeyState = KeyState.Down Then
                RaiseEvent KeyDown(Me, e)
            Else
                RaiseEvent KeyUp(Me, e)
            End If
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Live.Remove(Me)
        End Sub
    End Class

End Namespace
