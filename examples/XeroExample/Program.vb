Imports Valtatia.XeroInterface
Imports Xero.Api.Core.Model

''' <summary>
''' Imports two invoices for a contact through clsXero, made on the base URL of App.config, and
''' reads them back by date range.
''' </summary>
Module Program
    Sub Main()
        Dim xero As New clsXero()
        Dim contact As New Contact With {.Name = "Harbour Bakery"}

        xero.ImportInvoices(New List(Of Invoice) From {
            New Invoice With {.Contact = contact, .Date = New Date(2024, 3, 6)},
            New Invoice With {.Contact = contact, .Date = New Date(2024, 3, 14)}})

        For Each objInvoice In xero.GetInvoicesByDateRange(New Date(2024, 3, 1), New Date(2024, 3, 31))
            Console.WriteLine(objInvoice.Date.ToString("yyyy-MM-dd") & "  " & objInvoice.Contact.Name)
        Next
    End Sub
End Module
