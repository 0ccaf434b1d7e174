' A text box that, while it has focus and is not empty, shows a list box holding the whole
' caller-supplied string list, with no filtering by the typed text. The list box is placed in the
' great-grandparent's controls, just under the grandparent. Up and Down move the selection, Enter
' copies the selected item into the text and selects it all, and Escape hides the list.
' ProcessCmdKey returns True for those keys while the list is visible, so base command handling
' skips them. Clicking an item or losing focus to anything but the list also hides it.
Option Explicit On


Public Class CustomAutoCompleteTextBox
    Inherits System.Windows.Forms.TextBox


    Private _dropDown As ToolStripDropDown = Nothing
    Private _suggestListBox As ListBox = Nothing

    Private _MyAutoCompleteSource As List(Of String)
    ''' <summary>
    ''' Change this list to get a new autocompletion
    ''' </summary>
    Public Property MyAutoCompleteSource() As List(Of String)
        Get
            Return Me._MyAutoCompleteSource
        End Get
        Set(ByVal value As List(Of String))
            Me._MyAutoCompleteSource = value
        End Set
    End Property

    Private _StartString As String

    ''' <summary>
    ''' get or set the start string
    ''' </summary>
    Public Property StartString() As String
        Get
            Return Me._StartString
        End Get
        Set(ByVal value As String)
            Me._StartString = value
        End Set
    End Property


    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.MyAutoCompleteSource = Nothing
        Me.StartString = Nothing

        ' create and initialize _suggestListBox
        Me._suggestListBox = New ListBox() With {.Visible = False, .TabStop = False}
        AddHandler _suggestListBox.Click, AddressOf suggestListBox_Click
    End Sub

    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        MyBase.OnTextChanged(e)

        ' The list is shown only when every condition holds. Empty text hides it. A non-empty text
        ' with no focus or no source leaves the visibility as it was.
        If Not Me.DesignMode AndAlso Me.Focused AndAlso Me.Text <> "" AndAlso Not Me.MyAutoCompleteSource Is Nothing Then
            Me._suggestListBox.DataSource = Me.MyAutoCompleteSource
            Me._suggestListBox.Visible = True
        ElseIf Me.Text = "" Then
            Me.HideSuggBox()
        End If
    End Sub

    Private Sub CustomAutoCompleteTextBox_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        If Not Me.DesignMode Then
            ' This needs at least three parent levels. SetChildIndex 0 puts the list on top of its
            ' siblings. Top sits 3 pixels above the grandparent's bottom edge, so Top 100 and
            ' Height 30 give 127.
            Me.Parent.Parent.Parent.Controls.Add(Me._suggestListBox)
            Me.Parent.Parent.Parent.Controls.SetChildIndex(Me._suggestListBox, 0)
            Me._suggestListBox.Top = Me.Parent.Parent.Top + Me.Parent.Parent.Height - 3
            Me._suggestListBox.Left = Me.Parent.Parent.Left + 3
            ' The list is kept 20 pixels narrower than the text box, so a 200-pixel box gives 180.
            Me._suggestListBox.Width = Me.Width - 20
            Me._suggestListBox.Font = New Font("Segoe UI", 9)
        End If
    End Sub

    Protected Overrides Sub OnLocationChanged(ByVal e As EventArgs)
        MyBase.OnLocationChanged(e)
        If Not Me.DesignMode Then
            ' A move reapplies the same placement formula used when the parent changes.
            Me._suggestListBox.Top = Me.Parent.Parent.Top + Me.Parent.Parent.Height - 3
            Me._suggestListBox.Left = Me.Parent.Parent.Left + 3
        End If
    End Sub

    Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
        MyBase.OnSizeChanged(e)
        Me._suggestListBox.Width = Me.Width - 20
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
        MyBase.OnLostFocus(e)
        ' Focus moving into the list itself keeps it open, so its Click handler can still read the
        ' choice.
        If Not Me._suggestListBox.Focused Then
            Me.HideSuggBox()
        End If
    End Sub

    Private Sub suggestListBox_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' user selected something
        If (Me._suggestListBox.SelectedIndex >= 0) Then
            ' SelectedIndex -1 means no item is chosen, so the text stays as it was. Focus comes
            ' back in either case.
            Me.Text = Me._suggestListBox.Text
        End If
        Me.Focus()
        Me.HideSuggBox()
    End Sub

    Private Sub HideSuggBox()
        Me._suggestListBox.Visible = False
    End Sub


    ''' <summary>
    ''' These are the keys ProcessCmdKey claims while the suggestions are visible.
    ''' </summary>
    Private Shared ReadOnly KeysToHandle() As System.Windows.Forms.Keys = New Windows.Forms.Keys() _
         {Keys.Down, Keys.Up, Keys.Enter, Keys.Escape}

    Protected Overrides Sub OnPreviewKeyDown(ByVal e As PreviewKeyDownEventArgs)
        ' react on arrow up/down key and so on
        If (Not Me._suggestListBox.Visible) Then
            MyBase.OnPreviewKeyDown(e)
            Exit Sub
        End If
        Select Case (e.KeyCode)
            Case Keys.Down
                ' Down stops at the last item. With 5 items, index 4 stays 4.
                If (Me._suggestListBox.SelectedIndex < Me._suggestListBox.Items.Count - 1) Then
                    Me._suggestListBox.SelectedIndex += 1
                End If
                Exit Select
            Case Keys.Up
                If (Me._suggestListBox.SelectedIndex > 0) Then
                    Me._suggestListBox.SelectedIndex -= 1
                End If
                Exit Select
            Case Keys.Enter
                ' fire/commit selection & disable suggListbox 
                Me.Text = Me._suggestListBox.Text
                Me.Select(0, Me.Text.Length)
                Me._suggestListBox.Visible = False

                Exit Select
            Case Keys.Escape
                ' disable suggListbox
                Me.HideSuggBox()
                Exit Select
            Case Else
                MyBase.OnPreviewKeyDown(e)
                Exit Select
        End Select
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        ' keyData carries the modifier flags, so Shift+Down does not match Keys.Down and goes to
        ' the base.
        If Me._suggestListBox.Visible AndAlso KeysToHandle.Contains(keyData) Then
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function


End Class
