Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Windows.Forms


''' <summary>
''' Wraps RegisterHotKey with a hidden native window. The window handle receives WM_HOTKEY, and this
''' class re-raises it as KeyPressed.
''' </summary>
Public NotInheritable Class KeyboardHook
    Implements IDisposable
    ' Registers a hot key with Windows.
    Private Declare Function RegisterHotKey Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal id As Integer, ByVal fsModifiers As UInteger, ByVal vk As UInteger) As Boolean
    ' Unregisters the hot key with Windows.
    Private Declare Function UnregisterHotKey Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal id As Integer) As Boolean


    ''' <summary>
    ''' Represents the window that is used internally to get the messages.
    ''' </summary>
    Private Class Window
        Inherits NativeWindow
        Implements IDisposable
        Private Const WM_HOTKEY As Integer = &H312

        Public Sub New()
            ' create the handle for the window.
            Me.CreateHandle(New CreateParams() With {.Caption = ""})
        End Sub

        ''' <summary>
        ''' Overridden to get the notifications.
        ''' </summary>
        ''' <param name="m"></param>
        Protected Overrides Sub WndProc(ByRef m As Message)
            ' Default processing runs first. Only WM_HOTKEY is then turned into an event.
            MyBase.WndProc(m)
            ' check if we got a hot key pressed.
            If m.Msg = WM_HOTKEY Then
                ' get the keys.
                Dim key As Keys = CType(CInt(m.LParam) >> 16 And &HFFFF, Keys)
                Dim modifier As KeyPressedEventArgs.ModifierKeys = CType(CUInt(CInt(m.LParam) And &HFFFF), KeyPressedEventArgs.ModifierKeys)
                ' invoke the event to notify the parent.
                RaiseEvent KeyPressed(Me, New KeyPressedEventArgs(modifier, key))
            End If
        End Sub

        Public Event KeyPressed As EventHandler(Of KeyPressedEventArgs)

        Public Sub Dispose() Implements IDisposable.Dispose
            Me.DestroyHandle()
        End Sub
    End Class

    Private _window As New Window()
    Private _currentIds As New List(Of Integer)


    Public Event KeyPressed As EventHandler(Of KeyPressedEventArgs)

    Public Sub New()
        ' register the event of the inner native window.
        AddHandler _window.KeyPressed, AddressOf WindowKeyPressed
    End Sub

    ''' <summary>
    ''' Registers a hot key in the system.
    ''' </summary>
    ''' <param name="Key">The key itself that is associated with the hot key.</param>
    ''' <param name="useCtrlKey"></param>
    ''' <param name="useAltKey"></param>
    ''' <param name="useShiftKey"></param>
    Public Function RegisterHotKey(ByVal key As Keys, ByVal useCtrlKey As Boolean, ByVal useAltKey As Boolean, ByVal useShiftKey As Boolean) As Integer
        ' With no flag set the modifier stays 0, meaning no modifier. With all three flags set it
        ' becomes 7.
        Dim modifier As KeyPressedEventArgs.ModifierKeys
        If useCtrlKey Then
            modifier = KeyPressedEventArgs.ModifierKeys.Control
            If useAltKey Then
                modifier = KeyPressedEventArgs.ModifierKeys.Alt Or modifier
                If useShiftKey Then modifier = KeyPressedEventArgs.ModifierKeys.Shift Or modifier
            Else
                If useShiftKey Then modifier = KeyPressedEventArgs.ModifierKeys.Shift Or modifier
            End If
        Else
            If useAltKey Then
                modifier = KeyPressedEventArgs.ModifierKeys.Alt
                If useShiftKey Then modifier = KeyPressedEventArgs.ModifierKeys.Shift Or modifier
            Else
                If useShiftKey Then modifier = KeyPressedEventArgs.ModifierKeys.Shift
            End If
        End If
        Return RegisterHotKey(modifier, key)
    End Function

    Public Function RegisterHotKey(ByVal modifier As KeyPressedEventArgs.ModifierKeys, _
                                   ByVal key As Keys) As Integer
        ' generate a hot key id.
        Dim id As Integer = GetNextId()
        _currentIds.Add(id)
        ' register the hot key.
        If Not RegisterHotKey _
            (_window.Handle, _
             id, _
             modifier, _
             CUInt(key)) Then
            ' A combination already taken by any program makes the call fail. The Win32 error is
            ' kept as the inner exception.
            Dim ex As New Win32Exception(Marshal.GetLastWin32Error())
            Throw New _
                InvalidOperationException( _
                My.Resources.ErrorRegisterHotKey, ex)
        End If
        ' return the generated id.
        Return id
    End Function

    ' Generates a new id.
    Private Function GetNextId() As Integer
        ' Ids start at 1, and a new one is one above the largest held. For example, held {1, 3}
        ' gives 4.
        Dim id As Integer
        If _currentIds.Count = 0 Then
            id = 1
        Else
            id = _currentIds.Max() + 1
        End If
        Return id
    End Function

    Public Sub UnregisterHotKey(ByVal id As Integer)
        UnregisterHotKey(_window.Handle, id)
        ' Removing an id that is not held does nothing.
        _currentIds.Remove(id)
    End Sub

    Private Sub WindowKeyPressed(sender As Object, args As KeyPressedEventArgs)
        ' The hook itself is the sender, so subscribers never see the inner window.
        RaiseEvent KeyPressed(Me, args)
    End Sub

    ' Frees the resources.
    Sub Dispose() Implements IDisposable.Dispose
        ' unregister all the registered hot keys.
        For Each id As Integer In _currentIds
            UnregisterHotKey(_window.Handle, id)
        Next
        ' dispose the inner native window.
        _window.Dispose()
    End Sub
End Class
