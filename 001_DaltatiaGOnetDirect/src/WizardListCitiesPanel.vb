' Shows a supplied list of cities under a singular or plural label.
Imports Daltatia.Common

Public Class WizardListCitiesPanel
    Private Sub WizardListCitiesPanel_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Public Sub SetListCities(listCities As List(Of Cities.AzCity))
        ' A count of one uses singular text; other counts, zero included, fill the plural format.
        If listCities.Count = 1 Then
            CityLabel.Text = My.Resources.WizardCity
        Else
            CityLabel.Text = String.Format(My.Resources.WizardCities, listCities.Count)
        End If
        CitiesListBox.DataSource = listCities
    End Sub
End Class
