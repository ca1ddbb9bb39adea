Imports BLL

''' <summary>
''' Lists every customer, then looks up each id given on the command line.
''' </summary>
Module Program

    ''' <summary>
    ''' One CustomerBLL instance serves both the full listing and every per-id lookup, and each
    ''' command-line id is passed on exactly as typed, with no trimming or checking.
    ''' </summary>
    Sub Main(ByVal args() As String)
        Dim bll As New CustomerBLL()

        Dim lista As List(Of Customer) = bll.GetListaCustomer()
        ' Only Nothing counts as "no customers" here; a list that is not Nothing but empty skips
        ' the message and prints no lines at all.
        If lista Is Nothing Then
            Console.WriteLine("There are no customers.")
        Else
            For Each customer As Customer In lista
                Console.WriteLine(Describe(customer))
            Next
        End If

        ' With no arguments this loop does not run, so the program prints only the full listing.
        For Each id As String In args
            Dim customer As Customer = bll.GetCustomerId(id)
            If customer Is Nothing Then
                Console.WriteLine("No customer has the id " & id & ".")
            Else
                Console.WriteLine(Describe(customer))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Joins the eleven fields in a fixed order with " | ", so the row from the tests prints as
    ''' "FIRST | First Co | Ana | Owner | …".
    ''' </summary>
    Private Function Describe(ByVal c As Customer) As String
        Return String.Join(" | ", c.CustomerID, c.CompanyName, c.ContactName, c.ContactTitle, c.Address, c.City,
                           c.Region, c.PostalCode, c.Country, c.Phone, c.Fax)
    End Function

End Module
