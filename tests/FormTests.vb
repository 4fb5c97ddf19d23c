' The form's jobs as the program runs them: against stubs/run.sh, with the rows of stubs/Northwind.sql.
Public Class FormTests
    Private Function ShownForm() As WindowsApplication1.frmComboExample
        Dim form As New WindowsApplication1.frmComboExample()
        form.Show()
        Return form
    End Function

    <Fact>
    Public Sub GetCustomersAddsTheCompanyNamesInOrderAfterTheItemsThereOnEachClick()
        Dim form = ShownForm()
        Dim combo = CType(form.Controls("ComboBox1"), ComboBox)
        combo.Items.Add("Already there")
        Dim names = {"Alpine Ropes", "Corvid Books", "Harbor Lights Bakery", "Millstone Grains", "Zephyr Kites"}
        CType(form.Controls("btnGetCustInfo"), Button).PerformClick()
        Assert.Equal({"Already there"}.Concat(names), combo.Items.Cast(Of String)())
        ' A second click loads the list again, after what the first one added.
        CType(form.Controls("btnGetCustInfo"), Button).PerformClick()
        Assert.Equal({"Already there"}.Concat(names).Concat(names), combo.Items.Cast(Of String)())
        form.Dispose()
    End Sub

    <Fact>
    Public Sub QuitClosesTheForm()
        Dim form = ShownForm()
        CType(form.Controls("btnQuit"), Button).PerformClick()
        Assert.True(form.IsDisposed)
    End Sub
End Class
