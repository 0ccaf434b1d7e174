''' <summary>
''' Shows a list of buttons with a search box that filters them as the user types, and resizes the
''' parent form to fit. Callers add buttons with AddButton, set the control's Parent to a Form, then
''' call Display. Display builds the search box, the clear button and a scrolling panel, and wires
''' every handler. After that, SearchTextChanged refills the panel with the matching buttons.
''' Clicks, and Enter when exactly one match is left, surface as ButtonClick; Escape surfaces as
''' EscapeKeyPressed.
''' </summary>
Friend Class ButtonsListControl
    Inherits Control

    Public Event ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event EscapeKeyPressed()

#Region "Variable for AutoComplete"
    Private _maximumDisplayButtons As Integer
    Private _buttonsList As List(Of Button)
    Private _selectButton As Button
    Private _pan As Panel = New Panel
    Private _searchTextBox As TextBox = New TextBox()
#End Region

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        _maximumDisplayButtons = 10
        _buttonsList = New List(Of Button)
    End Sub

#Region "All AutoCompleteBox Code"

    <System.ComponentModel.DefaultValue(10), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.Description("The maximum number of button to be display")> _
    Public Property MaximumDisplayButtons() As Integer
        Get
            Return _maximumDisplayButtons
        End Get
        Set(ByVal value As Integer)
            ' Zero or negative values are rejected; the value is read only by Display, to cap the
            ' height of the parent form.
            If value < 1 Then
                Throw New ArgumentOutOfRangeException("MaximumDisplayButton", "The value must be supperior or equal to 1")
            End If
            _maximumDisplayButtons = value
        End Set
    End Property

    Public Property DockInParent() As Boolean
        Set(ByVal value As Boolean)
            If value Then
                Me.Dock = DockStyle.Fill
            Else
                Me.Dock = DockStyle.None
            End If
        End Set
        Get
            Return Me.Dock = DockStyle.Fill
        End Get
    End Property

    Public ReadOnly Property Buttons() As List(Of Button)
        Get
            Return _buttonsList
        End Get
    End Property

    ''' <summary>
    ''' The button is only stored here; Display gives it its look, handlers and position. When
    ''' several calls pass lastSelect, the last one wins the initial focus.
    ''' </summary>
    Public Sub AddButton(ByVal text As String, ByVal tag As Object, ByVal lastSelect As Boolean)
        Dim newButton As New Button()
        newButton.Text = text
        newButton.Tag = tag
        Me.Buttons.Add(newButton)
        If lastSelect Then _selectButton = newButton
    End Sub

    ''' <summary>
    ''' Decomposes the text so accents become separate combining marks, drops those marks, then
    ''' recomposes. For example, "é" becomes "e" plus an acute mark, and only "e" is kept.
    ''' </summary>
    Private Function RemoveDiacritics(ByVal text As String) As String
        Dim normalizedString As String = text.Normalize(System.Text.NormalizationForm.FormD)
        Dim stringBuilder As New System.Text.StringBuilder()

        For i As Integer = 0 To normalizedString.Length - 1
            Dim c As Char = normalizedString(i)
            If Globalization.CharUnicodeInfo.GetUnicodeCategory(c) <> Globalization.UnicodeCategory.NonSpacingMark Then
                stringBuilder.Append(c)
            End If
        Next

        Return stringBuilder.ToString().Normalize(System.Text.NormalizationForm.FormC)
    End Function

    ''' <summary>
    ''' Each call clears the panel and adds back, 30 pixels apart from top 30, only the buttons
    ''' whose Tag city contains the search text, ignoring case and accents. An empty text restores
    ''' them all. Clearing removes the buttons from the panel but keeps them in _buttonsList.
    ''' </summary>
    Public Sub SearchTextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim text As String = DirectCast(sender, TextBox).Text
        Dim top As Integer = 30

        _pan.Controls.Clear()

        For Each butt As Button In _buttonsList
            If (text = "") OrElse (RemoveDiacritics(butt.Tag.city).IndexOf(RemoveDiacritics(text), StringComparison.InvariantCultureIgnoreCase) > -1) Then
                _pan.Controls.Add(butt)
                butt.Top = top
                top += 30
            End If
        Next
    End Sub

    Private Sub ClearSearchText(ByVal sender As Object, ByVal e As System.EventArgs)
        _searchTextBox.Clear()
    End Sub

    Private Sub SetFocusSearchText(ByVal sender As Object, ByVal e As System.EventArgs)
        DirectCast(Me.Parent, Form).Activate()
        _searchTextBox.Focus()
    End Sub

    ''' <summary>
    ''' Requires Parent to be set and to be a Form, since it reads the parent's width and casts it.
    ''' Buttons added after this call are not shown or wired.
    ''' </summary>
    Public Sub Display()
        Dim top As Integer = 13

        _pan = New Panel
        _searchTextBox = New TextBox

        With _searchTextBox
            .Top = 2
            .Left = 13
            .Width = Me.Parent.Width - 70
            .Anchor = AnchorStyles.Right Or AnchorStyles.Left Or AnchorStyles.Top
        End With

        Me.Controls.Add(_searchTextBox)
        AddHandler _searchTextBox.TextChanged, AddressOf SearchTextChanged
        AddHandler _searchTextBox.KeyUp, AddressOf ButtonListKeyUp

        Dim clearButton As New Button

        With clearButton
            .Top = _searchTextBox.Top - 1
            .Left = _searchTextBox.Width + _searchTextBox.Left
            .Height = _searchTextBox.Height + 2
            .Width = 25
            .Text = "X"
            .Anchor = AnchorStyles.Right Or AnchorStyles.Top
            Me.Controls.Add(clearButton)
            AddHandler .Click, AddressOf ClearSearchText
            AddHandler .KeyUp, AddressOf ButtonListKeyUp
        End With


        _pan.AutoScroll = True
        _pan.Dock = DockStyle.Fill
        Me.Controls.Add(_pan)

        top = 30

        For Each butt As Button In _buttonsList

            With butt
                .AutoSize = True
                .Left = 13
                .Top = top
                AddHandler .Click, AddressOf ButtonListClick
                AddHandler .KeyUp, AddressOf ButtonListKeyUp
                _pan.Controls.Add(butt)
                .FlatStyle = FlatStyle.Flat
                .ForeColor = Color.White
                .BackColor = Color.FromArgb(0, 102, 204)
                top += 30
            End With
        Next

        ' Every button is widened to the widest one, so the list lines up.
        Dim width As Integer = ChangeMaxWidth()

        ' The client size excludes borders, so the parent's border thickness is added back. For
        ' example, with 12 buttons and a maximum of 10, the height is 300+19 plus the border; with
        ' 3 buttons, top ends at 120, so the height is 126 plus the border.
        If Me.Buttons.Count > Me.MaximumDisplayButtons Then
            '30 pixel par button + 13 pour le search textbox + 6 pour avoir une belle image :P
            Me.Parent.Width = width + 26 + 13 + (Me.Parent.Width - Me.Parent.ClientSize.Width)
            Me.Parent.Height = 30 * Me.MaximumDisplayButtons + 13 + 6 + (Me.Parent.Height - Me.Parent.ClientSize.Height)
        Else
            '30 pixel par button + 13 pour le search textbox + 6 pour avoir une belle image :P
            Me.Parent.Width = width + 26 + (Me.Parent.Width - Me.Parent.ClientSize.Width)
            Me.Parent.Height = top + 6 + (Me.Parent.Height - Me.Parent.ClientSize.Height)
        End If

        If Me.Buttons.Count > 0 Then
            If _selectButton IsNot Nothing Then
                _selectButton.Select()
            Else
                _buttonsList(0).Select()
            End If
        End If

        ' Sends focus back to the search box each time the form is shown or its visibility
        ' changes.
        AddHandler DirectCast(Me.Parent, Form).Shown, AddressOf SetFocusSearchText
        AddHandler Me.Parent.VisibleChanged, AddressOf SetFocusSearchText
    End Sub

    ''' <summary>
    ''' Returns 75 when there are no buttons.
    ''' </summary>
    Private Function ChangeMaxWidth() As Integer
        If _buttonsList.Count > 0 Then
            Dim maxWidth As Integer = _buttonsList.Max(Function(b As Button) b.Width)

            For Each butt As Button In _buttonsList
                butt.Width = maxWidth
            Next

            Return maxWidth
        Else
            Return 75
        End If
    End Function

    Private Sub ButtonListClick(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent ButtonClick(sender, e)
    End Sub

    Private Sub ButtonListKeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Escape Then
            RaiseEvent EscapeKeyPressed()
        ElseIf e.KeyCode = Keys.Enter AndAlso _pan.Controls.Count = 1 Then
            RaiseEvent ButtonClick(_pan.Controls(0), e)
        End If
    End Sub

#End Region

End Class
