' Builds Customer objects from rows of the Customers table, which it fetches through GetDataTable.
' GetCustomerId runs a query for one ID and passes the resulting table to GetCustomer, which maps
' only the first row. GetListaCustomer maps every row of the whole table. Both mappings read
' columns by position 0 to 10, so the column order must match the property order. An empty result
' gives Nothing rather than an empty object or list.
Imports DAL.AcessoDB
Imports System.Data

Public Class CustomerBLL


    Public Function GetCustomerId(ByVal id As String) As Customer
        Try
            ' Each apostrophe is doubled so the ID stays inside the quoted literal; for example,
            ' O'Neil becomes 'O''Neil'.
            Dim Query As String = "SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, City, Region, PostalCode, Country, Phone, Fax FROM Customers WHERE CustomerID = '" + Replace(id, "'", "''") + "'"
            Dim table As DataTable = GetDataTable(Query)
            Return GetCustomer(table)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function GetCustomer(ByVal tabela As DataTable) As Customer
        Try
            Dim novo As New Customer()
            ' Only the first row is mapped and any extra rows are ignored. When there are no rows
            ' the method returns Nothing, which callers must treat as not found.
            If tabela.Rows.Count > 0 Then
                ' CustomerID and CompanyName get no DBNull check, so a null in either one makes
                ' the String conversion throw, and that exception is rethrown.
                novo.CustomerID = tabela.Rows(0)(0)

                novo.CompanyName = tabela.Rows(0)(1)
                ' IIf evaluates both branches and returns the placeholder when the cell is DBNull.
                ' Its Object result is converted to String on assignment.
                novo.ContactName = IIf(IsDBNull(tabela.Rows(0)(2)), "Não Informado", tabela.Rows(0)(2))
                novo.ContactTitle = IIf(IsDBNull(tabela.Rows(0)(3)), "Não Informado", tabela.Rows(0)(3))
                novo.Address = IIf(IsDBNull(tabela.Rows(0)(4)), "Não Informado", tabela.Rows(0)(4))
                novo.City = IIf(IsDBNull(tabela.Rows(0)(5)), "Não Informado", tabela.Rows(0)(5))
                novo.Region = IIf(IsDBNull(tabela.Rows(0)(6)), "Não Informado", tabela.Rows(0)(6))
                novo.PostalCode = IIf(IsDBNull(tabela.Rows(0)(7)), "Não Informado", tabela.Rows(0)(7))
                novo.Country = IIf(IsDBNull(tabela.Rows(0)(8)), "Não Informado", tabela.Rows(0)(8))
                novo.Phone = IIf(IsDBNull(tabela.Rows(0)(9)), "Não Informado", tabela.Rows(0)(9))
                novo.Fax = IIf(IsDBNull(tabela.Rows(0)(10)), "Não Informado", tabela.Rows(0)(10))

                Return novo

            Else

                novo = Nothing
                Return novo
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function GetListaCustomer() As List(Of Customer)

        Try
            Dim lista As New List(Of Customer)
            Dim contador As Integer = 0
            ' Select * depends on the table's own column order matching positions 0 to 10 used
            ' below.
            Dim table As DataTable = GetDataTable("Select * from Customers")


            If table.Rows.Count > 0 Then

                ' contador goes up by one per row in step with the loop, so table.Rows(contador)
                ' is the same row as linha.
                For Each linha As DataRow In table.Rows

                    Dim new_customer As New Customer
                    new_customer.CustomerID = table.Rows(contador)(0)
                    new_customer.CompanyName = table.Rows(contador)(1)
                    new_customer.ContactName = IIf(IsDBNull(table.Rows(contador)(2)), "Não Informado", table.Rows(contador)(2))
                    new_customer.ContactTitle = IIf(IsDBNull(table.Rows(contador)(3)), "Não Informado", table.Rows(contador)(3))
                    new_customer.Address = IIf(IsDBNull(table.Rows(contador)(4)), "Não Informado", table.Rows(contador)(4))
                    new_customer.City = IIf(IsDBNull(table.Rows(contador)(5)), "Não Informado", table.Rows(contador)(5))
                    new_customer.Region = IIf(IsDBNull(table.Rows(contador)(6)), "Não Informado", table.Rows(contador)(6))
                    new_customer.PostalCode = IIf(IsDBNull(table.Rows(contador)(7)), "Não Informado", table.Rows(contador)(7))
                    new_customer.Country = IIf(IsDBNull(table.Rows(contador)(8)), "Não Informado", table.Rows(contador)(8))
                    new_customer.Phone = IIf(IsDBNull(table.Rows(contador)(9)), "Não Informado", table.Rows(contador)(9))
                    new_customer.Fax = IIf(IsDBNull(table.Rows(contador)(10)), "Não Informado", table.Rows(contador)(10))

                    lista.Add(new_customer)
                    contador = contador + 1


                Next



                Return lista
            Else
                ' An empty table returns Nothing instead of an empty list, so callers must check
                ' for it before iterating.
                lista = Nothing
                Return lista
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function

End Class
