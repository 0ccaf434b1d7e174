''' <summary>
''' Small button that asks, click after click, to check all then to uncheck all.
''' </summary>
Public Class SelectAllButton
    Inherits Button

    Public Enum enumTypeSelection
        Check
        Uncheck
    End Enum

    ''' <summary>
    ''' Starts at Check, so the first click asks to check all and turns the text to "-".
    ''' </summary>
    Private _nextAction As enumTypeSelection = enumTypeSelection.Check

    ''' <summary>
    ''' Shadows Button.Click so that handlers through this class get the requested action.
    ''' MyBase.OnClick still raises the base click, with plain EventArgs, before the toggle.
    ''' </summary>
    Public Shadows Event Click(sender As Object, e As SelectAllButtonClickEventArgs)

    Public Sub New()
        Me.Size = New Drawing.Size(23, 23)
        Me.Text = "+"
    End Sub

    Protected Overrides Sub OnClick(e As EventArgs)
        MyBase.OnClick(e)
        ' The reported action is the one before the toggle: the second click, for example, reports
        ' Uncheck and puts "+" back.
        Dim action As enumTypeSelection = _nextAction
        If action = enumTypeSelection.Check Then
            _nextAction = enumTypeSelection.Uncheck
            Me.Text = "-"
        Else
            _nextAction = enumTypeSelection.Check
            Me.Text = "+"
        End If
        RaiseEvent Click(Me, New SelectAllButtonClickEventArgs(action))
    End Sub

End Class

Public Class SelectAllButtonClickEventArgs
    Inherits EventArgs

    Public ReadOnly Property SelectAction As SelectAllButton.enumTypeSelection

    Public Sub New(selectAction As SelectAllButton.enumTypeSelection)
        Me.SelectAction = selectAction
    End Sub

End Class
