' Lets the user check several cities in a list narrowed by the filter text, and keeps their checks
' across filter changes. Loading the form and each filter edit rebuild the list through
' LoadCities. The add button closes the dialog with Yes only when at least one city is checked,
' after which callers read GetSelectedCities.
Imports Daltatia.Common
Imports Daltatia.Common.Utilities
Imports Daltatia.GOnetDirect.Settings

Public Class SelectMultipleCity
    Public Property User As AzUser

    Private Sub SelectMultipleCity_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadCities()

    End Sub

    Public Function GetSelectedCities() As List(Of Cities.AzCity)
        Return CitiesCheckedListBox.CheckedItems.Cast(Of Cities.AzCity)().ToList()
    End Function

    Private Sub LoadCities()
        ' Checks are captured before Clear and restored by Contains, so they survive refiltering
        ' only for cities the new filter still shows.
        Dim alreadyCheckedCity = CitiesCheckedListBox.CheckedItems.Cast(Of Cities.AzCity)().ToList()

        Dim cities = My.Application.GetFiltredList(FilterTextBox.Text)
        CitiesCheckedListBox.Items.Clear()
        For Each city In cities
            Dim itemIndex = CitiesCheckedListBox.Items.Add(city)

            If alreadyCheckedCity.Contains(city) Then
                CitiesCheckedListBox.SetItemChecked(itemIndex, True)
            End If
        Next
    End Sub

    Private Sub FilterTextBox_TextChanged(sender As Object, e As EventArgs) Handles FilterTextBox.TextChanged
        LoadCities()
    End Sub

    Private Sub AjouterButton_Click(sender As Object, e As EventArgs) Handles AjouterButton.Click
        If CitiesCheckedListBox.CheckedItems.Count = 0 Then
            MessageBox.Show(My.Resources.NoCityChecked, String.Format(My.Resources.ErrorTitle, My.Resources.ApplicationName), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        ' The form is hidden rather than closed, so its checked items can still be read
        ' afterwards.
        DialogResult = Windows.Forms.DialogResult.Yes
        Hide()
    End Sub

    Private Sub SelectAllButton1_Click(sender As Object, e As Common.Utilities.SelectAllButtonClickEventArgs) Handles SelectAllButton1.Click
        ' Only the items currently listed, as narrowed by the filter, are checked or unchecked.
        Dim checkValue = e.SelectAction = SelectAllButton.enumTypeSelection.Check

        For i = 0 To CitiesCheckedListBox.Items.Count - 1
            CitiesCheckedListBox.SetItemChecked(i, checkValue)
        Next
    End Sub
End Class
