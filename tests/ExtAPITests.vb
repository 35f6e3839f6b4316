Imports System.ComponentModel
Imports Xunit
Imports ExtAPI

Public Class ExtAPITests

    <Fact>
    Public Sub ProvidersSortByPropertyBothWays()
        Dim list As New blProviders()
        For Each name In {"Moss", "Adler", "Zane"}
            list.Add(New blProviders.drProvider With {.LastName = name})
        Next
        Dim lastName = TypeDescriptor.GetProperties(GetType(blProviders.drProvider))("LastName")
        Dim bl As IBindingList = list

        bl.ApplySort(lastName, ListSortDirection.Ascending)
        Assert.True(bl.IsSorted)
        Assert.Equal({"Adler", "Moss", "Zane"}, list.Select(Function(p) p.LastName).ToArray())

        bl.ApplySort(lastName, ListSortDirection.Descending)
        Assert.Equal({"Zane", "Moss", "Adler"}, list.Select(Function(p) p.LastName).ToArray())
    End Sub

End Class
