Imports System.IO
Imports System.Xml
Imports FenbeVexCrypto.EFCrypto
Imports MILLEMPLOYEELib
Imports TelsaLor
Imports Xunit

' One class, so that the test that changes a setting runs alone.
Public Class M3InterfaceTests

    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets its own temporary log file,
    ''' named by a new GUID; DebugWritesTheCsvEventLog reads that file back.
    ''' </summary>
    Private ReadOnly _log As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".csv")
    Private ReadOnly _session As New M3Interface(_log)

    ''' <summary>
    ''' Reloads NewHire.xml from the test output folder on each call, so a test can change its copy
    ''' of the first employee without affecting the other tests.
    ''' </summary>
    Private Shared Function NewHire() As FenbeVex.Employee
        Dim doc As New XmlDocument
        doc.Load(Path.Combine(AppContext.BaseDirectory, "NewHire.xml"))
        Return FenbeVex.ExportedEmployees.DeserializeXML(doc).Employees(0)
    End Function

    ''' <summary>
    ''' Follows the program's order for one hire: the mapping is read first and then passed to
    ''' CreateEmployee, which returns the result text.
    ''' </summary>
    Private Function Hire(ByVal EFEmployee As FenbeVex.Employee) As String
        Return _session.CreateEmployee(EFEmployee, _session.GetMappingConfig(EFEmployee))
    End Function

    <Fact>
    Public Sub SessionLogsInWithTheDecryptedSettingsAndARefusedLoginLeavesItUnusable()
        ' This call runs before the setting is changed, so it uses the session built from the
        ' stored password.
        Assert.False(_session.EmployeeExists(NewHire(), New MappingConfig))

        ' The settings class sits in the tested assembly, so it is reached by reflection through
        ' its shared Default instance; the late-bound indexer takes setting names.
        Dim settings As Object = GetType(M3Interface).Assembly.GetType("TelsaLor.My.MySettings").GetProperty("Default").GetValue(Nothing)
        Dim password As String = settings("M3Password")
        ' The stored setting is kept encrypted, so the wrong password is encrypted the same way;
        ' this lets decryption succeed and the refusal happen at login.
        settings("M3Password") = New Crypto().Encryptdata("wrong")
        Try
            ' A refused login does not make the constructor throw; the failure only shows when a
            ' later call uses the session, here as a NullReferenceException.
            Dim refused As New M3Interface(_log)
            Assert.Throws(Of NullReferenceException)(Function() refused.GetMappingConfig(NewHire()))
        Finally
            ' Default is shared by every session in the process, so the real password is put back
            ' even when an assertion fails.
            settings("M3Password") = password
        End Try
    End Sub

    <Fact>
    Public Sub GetM3CompanyGivesTheCompanyOrNothing()
        Assert.Equal("ACME", _session.GetM3Company("ACME").co)
        Assert.Null(_session.GetM3Company("NONE"))
    End Sub

    <Fact>
    Public Sub GetMappingConfigGivesTheDefaultsWithoutAnEHNote()
        Dim mapping As MappingConfig = _session.GetMappingConfig(NewHire())
        ' With no note for the hire's company, the company code stays empty and CC1 and CC2 come
        ' from the location and the department; CC3 stays Nothing and its value is empty.
        Assert.Equal({"", "Location", "12", "Department", "D1", Nothing, ""}, {mapping.CompanyCode, mapping.CC1, mapping.CC1Value, mapping.CC2, mapping.CC2Value, mapping.CC3, mapping.CC3Value})
        Assert.False(mapping.LinkCCToRates)
    End Sub

    <Fact>
    Public Sub GetMappingConfigReadsTheEHNoteOfTheHiresCompany()
        Dim EFEmployee As FenbeVex.Employee = NewHire()
        ' For MAPD, the note sets the target company to 12, leaves CC2 unset, fills CC3 from the
        ' position and turns on LinkCCToRates.
        EFEmployee.CompanyInfo.CompanyNumber = "MAPD"
        Dim mapping As MappingConfig = _session.GetMappingConfig(EFEmployee)
        Assert.Equal({"12", "Department", "D1", Nothing, Nothing, "Position", "P1"}, {mapping.CompanyCode, mapping.CC1, mapping.CC1Value, mapping.CC2, mapping.CC2Value, mapping.CC3, mapping.CC3Value})
        Assert.True(mapping.LinkCCToRates)
    End Sub

    <Fact>
    Public Sub EmployeeExistsMatchesTheSSNInTheTargetCompanyOnly()
        Dim EFEmployee As FenbeVex.Employee = NewHire()
        ' This SSN is on file in the default company, reached through an empty CompanyCode, but
        ' not in MAPD, so the lookup is limited to the mapping's company.
        EFEmployee.SSN = "111-11-1111"
        Assert.True(_session.EmployeeExists(EFEmployee, New MappingConfig))
        Assert.False(_session.EmployeeExists(EFEmployee, New MappingConfig With {.CompanyCode = "MAPD"}))
    End Sub

    <Fact>
    Public Sub CreateEmployeeFilesTheWholeHire()
        Assert.Equal("Success", Hire(NewHire()))

        ' With this data, the creator gives the new hire ID 2001; the employee is read back
        ' through the company's Employees collection.
        Dim emp As Employee = _session.GetM3Company("ACME").Employees("2001")
        Assert.Equal({"Ann", "B", "Carter", "123-45-6789", "12", "D1", "M", "M", "W", "F", "RFT", "M", "T"},
                     {emp.firstname, emp.middleName, emp.lastname, emp.ssn, emp.cc1, emp.cc2, emp.fitwStatus, emp.sitwStatus, emp.payFrequency, emp.sex, emp.empType, emp.maritalStatus, emp.ethnicity})
        Assert.Equal(21.5D, emp.rate)
        Assert.Equal(New Date(2026, 12, 1), emp.hireDate)
        Assert.Equal("Bob Carter", emp.EmergencyContacts.Cast(Of EEmerg).Single().name)
        Dim job As EPrevEmpl = emp.PreviousEmployers.Cast(Of EPrevEmpl).Single()
        Assert.Equal({"Widgets Inc", "Clerk"}, {job.employer, job.jobTitle})
        Assert.Equal(1, job.canContact)
        Assert.Equal({0, 99, 1}, emp.DirectDeposits.Cast(Of EDirDep).Select(Function(d) d.sequence))
        Assert.Equal("2008-2012", emp.Education.Cast(Of EEdu).Single().years)
        Assert.Equal(15D, emp.Taxes.Cast(Of ETax).Single(Function(t) t.tcode = "FITW").additionalAmount)
        ' Decimal keeps its scale, so "21.50" shows the rate was stored with two decimals, while
        ' Equal(21.5D) above still passes because Decimal equality ignores scale.
        Assert.Equal({"BASE:21.50", "1:23.00", "2:25.00"}, emp.Rates.Cast(Of ERate).Select(Function(r) r.rateCode & ":" & r.rate))
    End Sub

    <Fact>
    Public Sub CreateEmployeeWarnsOfACostCentreThatIsNotOnFile()
        Dim EFEmployee As FenbeVex.Employee = NewHire()
        EFEmployee.LocationInfo.LocationNumber = "99"
        ' A cost centre code that the company doesn't have gives a warning that ends in "; "
        ' instead of "Success".
        Assert.Equal("CC1 (Location) not found: 99; ", Hire(EFEmployee))
    End Sub

    <Fact>
    Public Sub CreateEmployeeGivesTheCreatorsErrorForAnIDOnFile()
        Dim EFEmployee As FenbeVex.Employee = NewHire()
        EFEmployee.HRInformation.EmployeeID = "1"
        ' The result joins the creator's LastError and LastErrorExtended, with "; " after each
        ' one.
        Assert.StartsWith("Employee ID already on file; Company ACME, employee 1; ", Hire(EFEmployee))

        ' A hire that fails before creation leaves the employee on file under that ID alone.
        EFEmployee.HRInformation.HireDate = "not a date"
        ' A hire date that can't be parsed is reported in quotes.
        Assert.Contains("""not a date""", Hire(EFEmployee))
        ' Employee 1 still has last name Hart, so neither failed hire replaced or removed the
        ' record already on file.
        Assert.Equal("Hart", CType(_session.GetM3Company("ACME").Employees("1"), Employee).lastname)
    End Sub

    <Fact>
    Public Sub CreateEmployeeRollsBackAHireWithABadTransitNumber()
        Dim EFEmployee As FenbeVex.Employee = NewHire()
        EFEmployee.DirectDepositAccounts(1).RoutingNumber = "12345"
        ' The routing number is rejected while the deposit accounts are saved, and the hire is
        ' undone, so no employee with this SSN is left in the company.
        Assert.StartsWith("Invalid transit number", Hire(EFEmployee))
        Assert.False(_session.EmployeeExists(EFEmployee, New MappingConfig))
    End Sub

    <Fact>
    Public Sub DebugWritesTheCsvEventLog()
        Hire(NewHire())
        Dim lines() As String = File.ReadAllLines(_log)
        ' The first line of the log is this CSV header.
        Assert.Equal("Date/Time,Event,File,Company,Employee,Message", lines(0))
        Assert.Contains(lines, Function(l) l.Contains(",New Employee Created - Company: ACME; ID: 2001,"))
    End Sub
End Class
