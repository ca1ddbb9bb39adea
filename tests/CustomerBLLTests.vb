Imports System.Data
Imports BLL
Imports Xunit

' Runs against the database that db/setup.sh loads from db/customers.sql.
Public Class CustomerBLLTests

    ''' <summary>
    ''' xUnit creates a new instance of the test class for each fact, so every test gets its own
    ''' CustomerBLL.
    ''' </summary>
    Private ReadOnly bll As New CustomerBLL()

    <Fact>
    Public Sub GetCustomerId_returns_the_customer_with_that_id()
        Dim customer As Customer = bll.GetCustomerId("ARAUJ")

        Assert.Equal("ARAUJ", customer.CustomerID)
        Assert.Equal("Araujo Tecidos Ltda", customer.CompanyName)
        Assert.Equal("PE", customer.Region)
        Assert.Equal("(81) 3224-1181", customer.Fax)
    End Sub

    <Fact>
    Public Sub GetListaCustomer_returns_every_row()
        ' The ids are sorted before comparing, so the order the rows come back in does not matter,
        ' but any fifth seeded row would fail the test.
        Dim ids = bll.GetListaCustomer().Select(Function(c) c.CustomerID).OrderBy(Function(id) id)

        Assert.Equal({"ARAUJ", "BREMA", "LUZES", "O'BRI"}, ids)
    End Sub

    <Fact>
    Public Sub GetCustomer_maps_the_first_row_of_a_table()
        Dim table As New DataTable
        ' This table is built in memory, so this test checks only the mapping from the row and
        ' never touches the database.
        For Each name In {"CustomerID", "CompanyName", "ContactName", "ContactTitle", "Address", "City", "Region", "PostalCode", "Country", "Phone", "Fax"}
            table.Columns.Add(name)
        Next
        table.Rows.Add("FIRST", "First Co", "Ana", "Owner", "Rua 1", "Natal", "RN", "59000", "Brazil", "84 1111", "84 2222")
        ' A second row is added so the asserts show that only row 0 is mapped.
        table.Rows.Add("SECND", "Second Co", "Bia", "Buyer", "Rua 2", "Lima", "LM", "15000", "Peru", "51 3333", "51 4444")

        Dim customer As Customer = bll.GetCustomer(table)

        Assert.Equal("FIRST", customer.CustomerID)
        Assert.Equal("Ana", customer.ContactName)
        Assert.Equal("84 2222", customer.Fax)

        ' Indexes 2, 3, 4, 5, 7, 8 and 9 are ContactName, ContactTitle, Address, City, PostalCode,
        ' Country and Phone, in the same order as the array checked below.
        For Each column In {2, 3, 4, 5, 7, 8, 9}
            table.Rows(0)(column) = DBNull.Value
        Next
        customer = bll.GetCustomer(table)
        Assert.Equal(Enumerable.Repeat("Não Informado", 7), {customer.ContactName, customer.ContactTitle, customer.Address, customer.City, customer.PostalCode, customer.Country, customer.Phone})
    End Sub

    <Fact>
    Public Sub Lookups_that_find_nothing_give_Nothing()
        Assert.Null(bll.GetCustomerId("NOPE"))
        ' A table with no rows and no columns also yields Nothing rather than throwing.
        Assert.Null(bll.GetCustomer(New DataTable))
    End Sub

    <Fact>
    Public Sub An_id_holding_a_single_quote_finds_its_row()
        ' The single quote in the id must be matched literally against the stored value.
        Assert.Equal("O'Brien Hardware", bll.GetCustomerId("O'BRI").CompanyName)
    End Sub

    <Fact>
    Public Sub Null_Region_and_Fax_come_back_as_Nao_Informado()
        Assert.Equal("Não Informado", bll.GetCustomerId("BREMA").Region)
        Assert.Equal("Não Informado", bll.GetCustomerId("LUZES").Fax)

        ' This line checks that the full-list path maps the null Region and Fax to the same text
        ' as the single-id lookup above.
        Dim luzes As Customer = bll.GetListaCustomer().Single(Function(c) c.CustomerID = "LUZES")
        Assert.Equal("Não Informado", luzes.Region)
        Assert.Equal("Não Informado", luzes.Fax)
    End Sub

End Class
