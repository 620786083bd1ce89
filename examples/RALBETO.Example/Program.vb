Imports Deklarit.Data
Imports RALBETO

''' <summary>
''' Points AppConfig's ConnectionString at the database file named on the command line, saves a
''' company type and two companies of that type through the factory's adapters inside one
''' DeklaritTransaction, and prints the companies back through CompanyDataAdapter.Fill and the
''' company types through CompanyTypeDataReader.Open.
''' </summary>
Module Program
    Function Main(ByVal args() As String) As Integer
        If args.Length <> 1 Then
            Console.Error.WriteLine("usage: RALBETO.Example.exe <database file made from RALBETO.sql>")
            Return 1
        End If
        AppConfig.Config.Instance.SetValueByName("ConnectionString", "Data Source=" & args(0))

        Dim factory As New SimpleDataAdapterFactory()
        Using transaction As IDeklaritTransaction = factory.GetDeklaritTransaction()
            ' A company lies in a state and a suburb, so those are saved first.
            Dim states As New StateDataSet()
            Dim state As StateDataSet.StateRow = states.State.AddStateRow("Victoria")
            factory.GetStateDataAdapter().Update(states)

            Dim suburbs As New SuburbDataSet()
            Dim suburb As SuburbDataSet.SuburbRow = suburbs.Suburb.AddSuburbRow("Footscray", "3011", "VIC")
            factory.GetSuburbDataAdapter().Update(suburbs)

            Dim types As New CompanyTypeDataSet()
            Dim companyType As CompanyTypeDataSet.CompanyTypeRow = types.CompanyType.NewCompanyTypeRow()
            companyType.CompanyTypeDesc = "Wholesale"
            companyType.CompanyTypeInactive = False
            types.CompanyType.AddCompanyTypeRow(companyType)
            factory.GetCompanyTypeDataAdapter().Update(types)

            ' The adapters wrote the new keys back into the rows; the companies refer to them.
            Dim companies As New CompanyDataSet()
            For Each name As String In New String() {"Harbour Bakery", "Westside Grocers"}
                Dim company As CompanyDataSet.CompanyRow = companies.Company.NewCompanyRow()
                company.CompanyName = name
                company.SuburbID = suburb.SuburbID
                company.StateID = state.StateID
                company.CompanyTypeID = companyType.CompanyTypeID
                companies.Company.AddCompanyRow(company)
            Next
            factory.GetCompanyDataAdapter().Update(companies)

            transaction.Commit()
        End Using

        Dim saved As New CompanyDataSet()
        factory.GetCompanyDataAdapter().Fill(saved)
        For Each company As CompanyDataSet.CompanyRow In saved.Company
            Console.WriteLine(company.CompanyID & "  " & company.CompanyName & "  " & company.CompanyTypeDesc & "  " & company.SuburbName)
        Next

        Dim reader As New CompanyTypeDataReader()
        Using types As IDataReader = reader.Open()
            While types.Read()
                Console.WriteLine(types.GetInt16(0) & "  " & types.GetString(2))
            End While
        End Using
        reader.Close()
        Return 0
    End Function
End Module
