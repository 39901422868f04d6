''' <summary>
''' Imports a new-hire export into the payroll system, or encrypts a text for the settings.
''' </summary>
Module Program

    Sub Main(ByVal args() As String)
        If args.Length = 0 Then
            Console.WriteLine("usage: <export.xml> [log.csv] | encrypt <text>")
        ElseIf args(0) = "encrypt" Then
            Console.WriteLine(New Crypto().Encryptdata(args(1)))
        Else
            Dim doc As New Xml.XmlDocument
            doc.Load(args(0))
            ' Without a second argument, the log goes to log.csv in the working directory.
            Dim session As New M3Interface(If(args.Length > 1, args(1), "log.csv"))
            For Each EFEmployee As FenbeVex.Employee In FenbeVex.ExportedEmployees.DeserializeXML(doc).Employees
                ' The mapping is read before the existence check because its CompanyCode decides
                ' which company the SSN is looked up in.
                Dim Mapping As MappingConfig = session.GetMappingConfig(EFEmployee)
                Dim name As String = EFEmployee.NameFirst & " " & EFEmployee.NameLast
                ' Hires already on file are skipped, so running the same export twice creates no
                ' duplicates.
                If session.EmployeeExists(EFEmployee, Mapping) Then
                    Console.WriteLine(name & ": already on file")
                Else
                    Console.WriteLine(name & ": " & session.CreateEmployee(EFEmployee, Mapping))
                End If
            Next
        End If
    End Sub
End Module
