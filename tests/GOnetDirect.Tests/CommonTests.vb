' Checks three shared pieces by their observable results: the account-city lookup against the
' local city web service, the XML save and load helper with its error event, and the multiple-city
' picker dialog driven through its controls. UseCityWebService must run before the lookup so that
' the settings URL points at the running service. StartApplication must run before the dialog
' opens so that the program's city list is loaded.
Imports System.Xml.Linq
Imports Daltatia.Common.Cities
Imports Daltatia.Common.IO
Imports Daltatia.GOnetDirect

Public Class CommonTests

    <Fact>
    Public Sub GetUserCitiesGivesTheAccountsCitiesAndRefusesAWrongPassword()
        UseCityWebService()
        Dim url As String = Daltatia.GOnetDirect.My.MySettings.Default.UserCitiesUrl

        ' The cities come back in the order the service lists them, and their ToString gives the
        ' name, so the first one prints as Montréal.
        Dim cities As List(Of AzCity) = CitiesAccess.GetUserCities(url, "jtremblay", "Montreal2015")

        Assert.Equal({"66023", "65005", "25213"}, cities.Select(Function(c) c.Code))
        Assert.Equal("Montréal", cities(0).ToString())
        ' A wrong password, and an unknown account with an empty password, both raise
        ' UserException rather than returning an empty list.
        Assert.Throws(Of UserException)(Function() CitiesAccess.GetUserCities(url, "jtremblay", "Quebec2015"))
        Assert.Throws(Of UserException)(Function() CitiesAccess.GetUserCities(url, "inconnu", ""))
    End Sub

    <Fact>
    Public Sub XmlUtilitaireReadsBackWhatItSavedAndReportsWhatItCannotRead()
        Dim utilitaire As New XmlUtilitaire
        Dim messages As New List(Of String)
        AddHandler utilitaire.MessageErreur, Sub(mess) messages.Add(mess)
        ' The sous-dossier level does not exist yet, so Save must create the missing folder for
        ' the round trip to pass with no messages.
        Dim path As String = IO.Path.Combine(NewFolder(), "sous-dossier", "villes.xml")

        utilitaire.Save(path, New List(Of AzCity) From {New AzCity With {.Code = "25213", .Name = "Lévis"}})
        Dim cities As List(Of AzCity) = utilitaire.LoadXml(Of List(Of AzCity))(path)

        Assert.Equal("Lévis", cities.Single().Name)
        Assert.Empty(messages)
        ' A missing file yields Nothing and raises MessageErreur once instead of throwing.
        Assert.Null(utilitaire.LoadXml(Of List(Of AzCity))(path & ".absent"))
        Assert.Single(messages)
        ' GetXmlValue finds, among the given elements, the setting whose name attribute matches
        ' and returns its value text; an absent name gives Nothing.
        Dim settings = XDocument.Parse("<s><setting name=""AppKey""><value>G</value></setting></s>").Elements()
        Assert.Equal("G", utilitaire.GetXmlValue(settings, "AppKey"))
        Assert.Null(utilitaire.GetXmlValue(settings, "VersionConfig"))
    End Sub

    <Fact>
    Public Sub SelectMultipleCityFiltersTogglesAllAndKeepsChecksThroughTheFilter()
        StartApplication()
        Using dialog As New SelectMultipleCity
            dialog.Show()
            Dim list As CheckedListBox = dialog.Controls.OfType(Of CheckedListBox)().Single()
            Dim filter As TextBox = dialog.Controls.OfType(Of TextBox)().Single()

            filter.Text = "saint"
            Assert.Equal({"Saint-Jérôme", "Sainte-Adèle"}, list.Items.Cast(Of AzCity)().Select(Function(c) c.Name).OrderBy(Function(n) n, StringComparer.Ordinal))
            dialog.SelectAllButton1.PerformClick()
            Assert.Equal(2, list.CheckedItems.Count)
            ' After the filter is narrowed to sainte and widened back, only Sainte-Adèle is
            ' reported as selected.
            filter.Text = "sainte"
            filter.Text = "saint"
            Assert.Equal({"Sainte-Adèle"}, dialog.GetSelectedCities().Select(Function(c) c.Name))
            ' The select-all button acts as a toggle: with one of two checked it clears all, with
            ' none it checks both, and with both it clears again.
            dialog.SelectAllButton1.PerformClick()
            Assert.Empty(dialog.GetSelectedCities())
            dialog.SelectAllButton1.PerformClick()
            Assert.Equal(2, dialog.GetSelectedCities().Count)
            dialog.SelectAllButton1.PerformClick()

            Assert.Empty(dialog.GetSelectedCities())
            ' The message box is modal, so its closer is armed before the click; the returned list
            ' fills only once the box appears.
            Dim warnings = CloseNextMessageBox()
            dialog.Controls.OfType(Of Button)().Single(Function(b) b.Text = "Ajouter").PerformClick()
            Assert.Equal({Daltatia.GOnetDirect.My.Resources.NoCityChecked}, warnings)
            Assert.True(dialog.Visible)
        End Using
    End Sub

End Class
