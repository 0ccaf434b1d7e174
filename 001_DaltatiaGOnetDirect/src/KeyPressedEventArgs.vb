' Carries the modifier flags and key of one hot key press as values fixed at construction. The
' Friend constructor means only code in the same assembly can create one.
Imports System.Windows.Forms


Public Class KeyPressedEventArgs
    Inherits EventArgs
    Private _modifier As ModifierKeys
    Private _key As Keys

    Friend Sub New(modifier As ModifierKeys, key As Keys)
        _modifier = modifier
        _key = key
    End Sub

    Public ReadOnly Property Modifier() As ModifierKeys
        Get
            Return _modifier
        End Get
    End Property

    Public ReadOnly Property Key() As Keys
        Get
            Return _key
        End Get
    End Property

    ''' <summary>
    ''' The enumeration of possible modifiers.
    ''' </summary>
    <Flags()> _
    Public Enum ModifierKeys As UInteger
        ''' <summary>
        ''' Each value is a separate bit, so modifiers combine with Or. For example, Control Or
        ''' Shift gives 6.
        ''' </summary>
        Alt = 1
        Control = 2
        Shift = 4
        Win = 8
    End Enum
End Class
