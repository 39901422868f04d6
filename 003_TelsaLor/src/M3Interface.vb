' Connects to the M3 payroll system through its COM libraries and turns an onboarding employee
' record into an M3 employee. The constructor logs in once and keeps the system object that every
' other method uses, so it has to succeed before anything else is called. GetMappingConfig reads a
' company's EH note to decide which company and cost-center values apply, and its result is passed
' to EmployeeExists and CreateEmployee. CreateEmployee builds the employee through an
' EmployeeCreator and then adds child records; if a later step throws, it deletes the employee
' again. Debug events go to a CSV log file through LogEvent.
Imports MILLSYSTEMLib
Imports MILLCOMPANYLib
Imports MILLEMPLOYEELib

Public Class M3Interface

    ''' <summary>
    ''' Logged-in system session shared by every lookup. It is left as Nothing when the login
    ''' returns no user, or a user with an empty name.
    ''' </summary>
    Private Property _M3System As MILLSYSTEMLib.System
    ''' <summary>
    ''' Path of the CSV log that LogEvent creates on first use and appends to afterwards.
    ''' </summary>
    Private Property _LogFile As String

    ''' <summary>
    ''' Loads the system for the data source in settings, then logs in with the user name and
    ''' password from settings, both decrypted first. A failed login does not throw; it only leaves
    ''' _M3System as Nothing. Any exception from loading or logging in is rethrown unchanged to the
    ''' caller.
    ''' </summary>
    Public Sub New(ByVal LogFile As String)
        Try
            _M3System = New MILLSYSTEMLib.System
            _M3System.Load(My.Settings.M3DSN, 0)
            Dim CurrentUser As Entity = _M3System.Login(New Crypto().DecryptData(My.Settings.M3UserName), New Crypto().DecryptData(My.Settings.M3Password))
            If CurrentUser Is Nothing Then
                _M3System = Nothing
            Else
                ' The login result is cast to SUser so its userName can be checked. An empty name
                ' is treated the same as no login.
                Dim M3User As SUser = CType(CurrentUser, SUser)
                If M3User.userName = "" Then
                    _M3System = Nothing
                Else
                    'good
                End If
            End If
            _LogFile = LogFile
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Looks up a company by its code and returns it refreshed, or returns Nothing.
    ''' </summary>
    Public Function GetM3Company(ByVal M3CompanyCode As String) As Company
        Dim Co As Company = Nothing
        Try
            Co = _M3System.GetEntity("MillCompany.Company", M3CompanyCode, 0)
            ' IsNewObject marks an object that GetEntity created instead of finding. In that case
            ' Co becomes Nothing, Refresh then throws, and the empty Catch swallows it, so the
            ' method returns Nothing. Any other lookup failure also returns Nothing rather than
            ' throwing.
            If Co.IsNewObject <> 0 Then Co = Nothing
            Co.Refresh()
        Catch ex As Exception
        End Try
        Return Co
    End Function

    ''' <summary>
    ''' Reports whether the target company already has an employee with the same SSN. The company
    ''' comes from the mapping's CompanyCode when that is set, otherwise from the employee's own
    ''' company number, which is the same choice CreateEmployee makes. Errors are rethrown.
    ''' </summary>
    Public Function EmployeeExists(ByVal EFEmployee As FenbeVex.Employee, ByVal Mapping As MappingConfig) As Boolean
        Dim retVal As Boolean = False
        Dim Co As Company = Nothing
        Try
            If Mapping.CompanyCode <> String.Empty Then
                Co = _M3System.GetEntity("MillCompany.Company", Mapping.CompanyCode, 0)
            Else
                Co = _M3System.GetEntity("MillCompany.Company", EFEmployee.CompanyInfo.CompanyNumber, 0)
            End If
            ' The filter is built as text, so single quotes in the SSN are doubled to keep it
            ' inside the quoted literal; O'1 becomes O''1. The company code is inserted as it is.
            Dim Emps As Object = CType(Co, IMPICompany).EnumerateChildren("MillEmployee.Employee", "[co] = '" & Co.co & "' AND [ssn] = '" & Replace(EFEmployee.SSN, "'", "''") & "'", "", "", 0, "", 0)
            ' EnumerateChildren returns an array. An empty result has UBound -1, so any match
            ' gives True.
            If UBound(Emps) > -1 Then
                retVal = True
            End If
            Return retVal
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Creates one M3 employee and returns a status string: "Success" when nothing was reported,
    ''' otherwise the collected messages. Cost-center misses are warnings that do not stop creation.
    ''' A failure inside the creator stops before any child record is written. Once the employee
    ''' exists, a later exception deletes it and returns the error text instead, dropping any
    ''' earlier warnings.
    ''' </summary>
    Public Function CreateEmployee(ByVal EFEmployee As FenbeVex.Employee, ByVal Mapping As MappingConfig) As String
        ' Every error path first replaces "Success" with an empty string and then appends, so
        ' "Success" and error text never appear together.
        Dim m_Status As String = "Success"
        Dim Co As Company = Nothing
        Dim EmpCreator As EmployeeCreator = Nothing
        Dim Emp As Employee = Nothing
        Dim dd As EDirDep = Nothing
        Try
            'set defaults for company
            If Mapping.CompanyCode <> String.Empty Then
                Co = _M3System.GetEntity("MillCompany.Company", Mapping.CompanyCode, 0)
            Else
                Co = _M3System.GetEntity("MillCompany.Company", EFEmployee.CompanyInfo.CompanyNumber, 0)
            End If
            ' ApplyDefaults runs before the assignments below, so each assignment overrides a
            ' company default. Fields left unset keep the default.
            EmpCreator = Co.NewEmployeeCreator
            EmpCreator.ApplyDefaults()
            With EmpCreator
                'things that will be set by default when the employee record is created based off M3 settings. These will override defaults.
                If Not String.IsNullOrEmpty(EFEmployee.HRInformation.EmployeeID) Then .ID = EFEmployee.HRInformation.EmployeeID
                If Not EFEmployee.PostalAddressInformation Is Nothing Then
                    .address1 = EFEmployee.PostalAddressInformation.AddressStreet1
                    .address2 = EFEmployee.PostalAddressInformation.AddressStreet2
                    .city = EFEmployee.PostalAddressInformation.AddressCity
                    .state = EFEmployee.PostalAddressInformation.AddressState
                    .zip = EFEmployee.PostalAddressInformation.AddressZip
                ElseIf Not EFEmployee.AddressHistory Is Nothing Then
                    For Each EmployeeAddress As FenbeVex.ResidenceAddress In EFEmployee.AddressHistory
                        .address1 = EmployeeAddress.AddressStreet1
                        .address2 = EmployeeAddress.AddressStreet2
                        .city = EmployeeAddress.AddressCity
                        .state = EmployeeAddress.AddressState
                        .zip = EmployeeAddress.AddressZip
                        Exit For
                    Next
                End If
                If Not String.IsNullOrEmpty(EFEmployee.BirthDate) Then .birthDate = EFEmployee.BirthDate
                .firstname = EFEmployee.NameFirst
                .lastname = EFEmployee.NameLast
                .middleName = EFEmployee.NameMiddle
                .ssn = EFEmployee.SSN
                ' Pay rate one goes to rate for hourly pay and to Salary for any other
                ' PayRateType. Rate codes 1 and 2 further down use the same split.
                If EFEmployee.HRInformation.PayRateType = "Hourly" Then
                    If Not String.IsNullOrEmpty(EFEmployee.HRInformation.PayRateOne) Then .rate = EFEmployee.HRInformation.PayRateOne
                Else
                    If Not String.IsNullOrEmpty(EFEmployee.HRInformation.PayRateOne) Then .Salary = EFEmployee.HRInformation.PayRateOne
                End If
                ' Each cost-center level is set only when the mapped value exists among the
                ' company's departments of that level. Otherwise the company default is used; if
                ' that is empty too, a warning is appended and the level is left unset. Example:
                ' CC1 is Location with value 12, there is no level 1 department 12 and no default,
                ' giving "CC1 (Location) not found: 12; ". An empty mapped value skips the level.
                If Not String.IsNullOrEmpty(Mapping.CC1Value) Then
                    Dim m_Found As Boolean = False
                    For Each L1 As CDept1 In Co.L1Departments
                        If L1.cc1 = Mapping.CC1Value Then
                            .cc1 = Mapping.CC1Value
                            m_Found = True
                            Exit For
                        End If
                    Next
                    If Not m_Found Then
                        If Co.defaultCC1 <> "" Then
                            .cc1 = Co.defaultCC1
                        Else
                            If m_Status = "Success" Then m_Status = ""
                            m_Status = m_Status & "CC1 (" & Mapping.CC1 & ") not found: " & Mapping.CC1Value & "; "
                        End If
                    End If
                End If
                If Not String.IsNullOrEmpty(Mapping.CC2Value) Then
                    Dim m_Found As Boolean = False
                    For Each L2 As CDept2 In Co.L2Departments
                        If L2.cc2 = Mapping.CC2Value Then
                            .cc2 = Mapping.CC2Value
                            m_Found = True
                            Exit For
                        End If
                    Next
                    If Not m_Found Then
                        If Co.defaultCC2 <> "" Then
                            .cc2 = Co.defaultCC2
                        Else
                            If m_Status = "Success" Then m_Status = ""
                            m_Status = m_Status & "CC2 (" & Mapping.CC2 & ") not found: " & Mapping.CC2Value & "; "
                        End If
                    End If
                End If
                If Not String.IsNullOrEmpty(Mapping.CC3Value) Then
                    Dim m_Found As Boolean = False
                    For Each L3 As CDept3 In Co.L3Departments
                        If L3.cc3 = Mapping.CC3Value Then
                            .cc3 = Mapping.CC3Value
                            m_Found = True
                            Exit For
                        End If
                    Next
                    If Not m_Found Then
                        If Co.defaultCC3 <> "" Then
                            .cc3 = Co.defaultCC3
                        Else
                            If m_Status = "Success" Then m_Status = ""
                            m_Status = m_Status & "CC3 (" & Mapping.CC3 & ") not found: " & Mapping.CC3Value & "; "
                        End If
                    End If
                End If
                ' When Debug is on, a failed log write throws here, and the outer Catch turns it
                ' into the returned status before any employee exists.
                If My.Settings.Debug Then LogEvent("Employee CC Mapping Values: CC1=" & Mapping.CC1Value & ";CC2=" & Mapping.CC2Value & ";CC3=" & Mapping.CC3Value)
                .empStatus = EFEmployee.HRInformation.EmpStatus
                If Not String.IsNullOrEmpty(EFEmployee.HRInformation.HireDate) Then .hireDate = CDate(EFEmployee.HRInformation.HireDate)
                ' Only the first character is kept, so "Weekly" becomes "W". Gender is shortened
                ' the same way.
                If Not String.IsNullOrEmpty(EFEmployee.HRInformation.PayFrequency) Then .payFrequency = EFEmployee.HRInformation.PayFrequency.Substring(0, 1)
                If Not String.IsNullOrEmpty(EFEmployee.Gender) Then .sex = EFEmployee.Gender.Substring(0, 1)

                ' Unlisted classifications, including an empty one, fall back to W2, the same as
                ' W-4.
                Select Case EFEmployee.HRInformation.Classification
                    Case "W-4 (W-2 Employee)"
                        .taxForm = "W2"
                    Case "W-9 (1099 Employee)", "Corp to Corp"
                        .taxForm = "1099M"
                    Case Else
                        .taxForm = "W2"
                End Select
                ' Filing statuses 1 and 3 map to S and 2 maps to M. Any other value leaves
                ' fitwStatus at whatever ApplyDefaults set.
                .fitw = "FITW"
                'fitw setting - default with effective date
                Select Case EFEmployee.FederalFilingStatus
                    Case "1"
                        .fitwStatus = "S"
                    Case "2"
                        .fitwStatus = "M"
                    Case "3"
                        .fitwStatus = "S"
                End Select
                If Not String.IsNullOrEmpty(EFEmployee.FederalTotalAllowances) Then .fitwExemptions = CDbl(EFEmployee.FederalTotalAllowances)
                .sitw = EFEmployee.WithholdingState
                ' The state status copies the federal status, so this line must follow the
                ' filing-status mapping above.
                .sitwStatus = .fitwStatus
                ' SUI and work state both take the employee's work state.
                .sui = EFEmployee.HRInformation.WorkState
                .workState = EFEmployee.HRInformation.WorkState
                ' State allowances are applied only when the text is numeric. Federal allowances
                ' above are converted without that check, so non-numeric federal text throws and
                ' reaches the outer Catch.
                If EFEmployee.StateTotalAllowances <> "" Then
                    If IsNumeric(EFEmployee.StateTotalAllowances) Then
                        .sitwExemptions = CDbl(EFEmployee.StateTotalAllowances)
                    End If
                End If

            End With
            Try
                ' If creation throws, Emp stays Nothing and every post-creation step below is
                ' skipped, unless only the ACA status record failed.
                Emp = EmpCreator.CreateEmployee()
            Catch ex As Exception
                ' This error text is not added to the status, so the result can stay
                ' "Success". The employee was created, so the steps below still run for it.
                If EmpCreator.LastError.ToUpper.Contains("UNABLE TO ADD ACA STATUS RECORD") Then
                    Emp = Co.Employees(EmpCreator.ID)
                Else
                    If m_Status = "Success" Then m_Status = ""
                    m_Status = m_Status & EmpCreator.LastError & "; " & EmpCreator.LastErrorExtended & "; "
                    m_Status = m_Status & ex.Message & "; " & ex.ToString
                    Exit Try
                End If
            End Try
            ' This Try covers every step after creation. Its Catch deletes the new employee, so no
            ' partly filled record is left behind.
            Try
                If Not Emp Is Nothing Then
                    If My.Settings.Debug Then LogEvent("New Employee Created - Company: " & Emp.co & "; ID: " & Emp.ID)
                    ' Contact, type and EEO fields are set on the object and written by one
                    ' SaveChanges after the With block. Only the Part Time and Full Time statuses
                    ' set empType; any other status keeps the creator's default.
                    With Emp

                        'Contact Info
                        .homePhone = EFEmployee.PhonePrimary
                        .cellPhone = EFEmployee.PhoneSecondary
                        .emailAddress = EFEmployee.EmailPrimary
                        .salutation = EFEmployee.NamePrefix
                        .nickname = EFEmployee.NameNickname

                        'employee specific data
                        Select Case EFEmployee.HRInformation.EmployeeStatus
                            Case "Part Time"
                                .empType = "RPT"
                            Case "Full Time"
                                .empType = "RFT"
                        End Select

                        If Not String.IsNullOrEmpty(EFEmployee.MaritalStatus) Then .maritalStatus = EFEmployee.MaritalStatus.Substring(0, 1)
                        .workPhone = EFEmployee.HRInformation.WorkPhone
                        .veteranDesc = EFEmployee.EEO.Veteran
                        .disabilityDesc = EFEmployee.EEO.Disabled
                        ' I-9 fields are copied only when an E-Verify case number is present, and
                        ' that case number also marks the employee as I-9 verified.
                        If EFEmployee.I9.EverifyCaseNumber <> "" Then
                            .i9verified = 1
                            .citizenship = EFEmployee.I9.CitizenshipStatus
                            .visaType = EFEmployee.I9.AuthorizedAlienDocType
                            .visaExpiration = EFEmployee.I9.AuthorizedAlienDocExpDate
                        End If

                        'Ethnicity
                        '  ethnicity field is a single character
                        '  M3 value of T if two or more are indicated
                        '  Single values include:
                        '   B - Black
                        '   H - Hispanic
                        '   A - Asian
                        '   W - White
                        '   P - Pacific Islander
                        '   I - Indian/Alaskan Native
                        '   O - Other (default)
                        '   D - Do not wish to disclose
                        Dim EthnicityCount As Integer = 0
                        If EFEmployee.EEO.AfricanAmerican = "Yes" Then .ethnicity = "B" : EthnicityCount += 1
                        If EFEmployee.EEO.AlaskanNative = "Yes" Then .ethnicity = "I" : EthnicityCount += 1
                        If EFEmployee.EEO.AmericanIndian = "Yes" Then .ethnicity = "I" : EthnicityCount += 1
                        If EFEmployee.EEO.Asian = "Yes" Then .ethnicity = "A" : EthnicityCount += 1
                        If EFEmployee.EEO.HispanicOrLatino = "Yes" Then .ethnicity = "H" : EthnicityCount += 1
                        If EFEmployee.EEO.NativeHawaiian = "Yes" Then .ethnicity = "P" : EthnicityCount += 1
                        If EFEmployee.EEO.Other = "Yes" Then .ethnicity = "O" : EthnicityCount += 1
                        If EFEmployee.EEO.PacificIslander = "Yes" Then .ethnicity = "P" : EthnicityCount += 1
                        If EFEmployee.EEO.White = "Yes" Then .ethnicity = "W" : EthnicityCount += 1
                        If EFEmployee.EEO.DeclineToDisclose = "Yes" Then .ethnicity = "D" : EthnicityCount += 1
                        ' With one Yes, the last matching line sets the code. Two or more Yes
                        ' answers give T, even when both map to the same letter: AlaskanNative and
                        ' AmericanIndian both Yes gives a count of 2 and T, not I. No Yes at all
                        ' leaves the default.
                        If EthnicityCount > 1 Then .ethnicity = "T"
                    End With
                    ' Writes the fields set above. The child records below are added after this
                    ' save, each with its own SaveChanges.
                    Emp.SaveChanges()

                    'Emergency Contacts
                    For Each EFContact As FenbeVex.EmergencyContact In EFEmployee.EmergencyContacts
                        ' A contact is added when either name part is present. The stored name
                        ' joins first and last name with a space, so a missing first name leaves a
                        ' leading space.
                        If Not String.IsNullOrEmpty(EFContact.NameFirst) Or Not String.IsNullOrEmpty(EFContact.NameLast) Then
                            Dim EmergencyContact As EEmerg = Emp.EmergencyContacts.NewItem
                            With EmergencyContact
                                .address1 = EFContact.AddressStreet1
                                .address2 = EFContact.AddressStreet2
                                .city = EFContact.AddressCity
                                .homePhone = EFContact.PhonePrimary
                                .name = EFContact.NameFirst & " " & EFContact.NameLast
                                .relationship = EFContact.Relationship
                                .state = EFContact.AddressState
                                .workPhone = EFContact.PhoneSecondary
                                .zip = EFContact.AddressZip
                            End With
                            EmergencyContact.SaveChanges()
                        End If
                    Next

                    'Employment History
                    For Each EFJob As FenbeVex.Job In EFEmployee.EmploymentHistory
                        ' Jobs without an employer name are skipped. businessType uses the
                        ' free-text EmploymentTypeOther when the type is Other, and each date is
                        ' set only when IsDate accepts it, so unparseable dates leave those fields
                        ' unset.
                        If Not String.IsNullOrEmpty(EFJob.Employer) Then
                            Dim M3Job As EPrevEmpl = Emp.PreviousEmployers.NewItem
                            With M3Job
                                If EFJob.EmploymentType <> "Other" Then
                                    .businessType = EFJob.EmploymentType
                                Else
                                    .businessType = EFJob.EmploymentTypeOther
                                End If
                                ' IIf maps Yes to 1 and anything else, including empty, to 0.
                                .canContact = IIf(EFJob.ContactEmployer = "Yes", 1, 0)
                                .duties = EFJob.JobDuties
                                .employer = EFJob.Employer
                                If IsDate(EFJob.DateTo) Then .endDate = EFJob.DateTo
                                .jobTitle = EFJob.Position
                                .phone = EFJob.EmployerPhone
                                If IsDate(EFJob.DateFrom) Then .startDate = EFJob.DateFrom
                                .supervisor = EFJob.SupervisorName
                                .termReason = EFJob.ReasonForLeaving
                            End With
                            M3Job.SaveChanges()
                        End If
                    Next

                    'DirectDeposits --can contain up to 999 - only add those that have an account number
                    Dim NextSequence As Integer = 0
                    For Each EFDirDep As FenbeVex.DepositAccount In EFEmployee.DirectDepositAccounts
                        ' Both the account number and the routing number are required. An account
                        ' missing either one is skipped without a warning, and the Checking
                        ' account type maps to 1, anything else to 0.
                        If Not String.IsNullOrEmpty(EFDirDep.AccountNumber) AndAlso Not String.IsNullOrEmpty(EFDirDep.RoutingNumber) Then
                            dd = Emp.DirectDeposits.NewItem
                            With dd
                                .account = EFDirDep.AccountNumber
                                .checking = IIf(EFDirDep.AccountType = "Checking", 1, 0)
                                .transit = EFDirDep.RoutingNumber
                                ' "All" accounts always get sequence 99 and 100 percent. Other
                                ' accounts are numbered 0, 1, 2 in input order, and
                                ' NextSequence advances only for them. Example: Partial, All,
                                ' Partial gives 0, 99, 1.
                                If EFDirDep.DepositType = "All" Then
                                    .sequence = 99
                                    .amount = 100 'set everything not distributed to the last d/d to the amount only if the amount value if null (all)
                                    .amountCode = "%"
                                Else 'Not All
                                    .sequence = NextSequence 'up to 999
                                    .amount = EFDirDep.DepositAmount
                                    .amountCode = ""
                                    NextSequence += 1
                                End If
                            End With
                            dd.SaveChanges()
                        End If
                    Next

                    'Education
                    For Each EFSchool As FenbeVex.School In EFEmployee.EducationHistory
                        ' Schools without a name are skipped. years joins start and end as text:
                        ' 2010 and 2014 give "2010-2014", and two empty values give "-".
                        If Not String.IsNullOrEmpty(EFSchool.SchoolName) Then
                            Dim M3School As EEdu = Emp.Education.NewItem
                            With M3School
                                .degree = EFSchool.DegreeReceived
                                .notes = EFSchool.SchoolType
                                .school = EFSchool.SchoolName
                                .years = EFSchool.DateStart & "-" & EFSchool.DateEnd
                            End With
                            M3School.SaveChanges()
                        End If
                    Next

                    'Seniority Date
                    If EFEmployee.HRInformation.LastHireDate <> "" Then
                        ' The last hire date becomes the adjusted seniority date. It is written by
                        ' the second SaveChanges on the employee further down.
                        Emp.adjSeniorityDate = EFEmployee.HRInformation.LastHireDate
                    End If

                    'Deductions
                    If Not String.IsNullOrEmpty(EFEmployee.FederalAdditionalAmountWithheld) Then
                        ' Only the FITW tax row gets the additional amount. A failed save of that
                        ' row is ignored, so creation continues.
                        For Each ETax As ETax In Emp.Taxes
                            If ETax.tcode = "FITW" Then
                                ETax.additionalAmount = EFEmployee.FederalAdditionalAmountWithheld
                                Try
                                    ETax.SaveChanges()
                                Catch ex As Exception
                                End Try
                            End If
                        Next
                    End If
                    ' Employees of company ORLA or CAPC are marked as ineligible for 401k.
                    If Emp.co = "ORLA" Or Emp.co = "CAPC" Then Emp.ee401kStatus = "Ineligible"
                    ' Saves the seniority date and 401k status, set after the first save.
                    Emp.SaveChanges()

                    ' With LinkCCToRates set, the existing BASE rate (matched regardless of case)
                    ' gets cost centers from the first department and position codes. Each level
                    ' follows its mapped name: Location uses the mapped value, while Department
                    ' and Position use the employee's codes. An unknown or empty name leaves that
                    ' level unchanged.
                    If Mapping.LinkCCToRates Then
                        For Each EmpRate As ERate In Emp.Rates
                            Select Case EmpRate.rateCode.ToUpper
                                Case "BASE"
                                    With EmpRate
                                        Select Case Mapping.CC1
                                            Case "Location" : .cc1 = Mapping.CC1Value
                                            Case "Department" : .cc1 = EFEmployee.HRInformation.DepartmentOneCode
                                            Case "Position" : .cc1 = EFEmployee.HRInformation.PositionOneCode
                                        End Select
                                        Select Case Mapping.CC2
                                            Case "Location" : .cc2 = Mapping.CC2Value
                                            Case "Department" : .cc2 = EFEmployee.HRInformation.DepartmentOneCode
                                            Case "Position" : .cc2 = EFEmployee.HRInformation.PositionOneCode
                                        End Select
                                        Select Case Mapping.CC3
                                            Case "Location" : .cc3 = Mapping.CC3Value
                                            Case "Department" : .cc3 = EFEmployee.HRInformation.DepartmentOneCode
                                            Case "Position" : .cc3 = EFEmployee.HRInformation.PositionOneCode
                                        End Select
                                        .SaveChanges()
                                    End With
                            End Select
                        Next
                    End If

                    'Rates
                    Dim HasRateCode1 As Boolean = False
                    Dim HasRateCode2 As Boolean = False

                    ' Extra rates are added only for rate codes 1 and 2 that the company defines,
                    ' and only when the matching pay rate two or three is present.
                    For Each code As CRateCodes In Co.RateCodes
                        If code.rateCode = "1" Then HasRateCode1 = True
                        If code.rateCode = "2" Then HasRateCode2 = True
                    Next

                    If HasRateCode1 And Not String.IsNullOrEmpty(EFEmployee.HRInformation.PayRateTwo) Then
                        Dim Rate1 As ERate = Emp.Rates.NewItem
                        With Rate1
                            .rateCode = "1"
                            If EFEmployee.HRInformation.PayRateType = "Hourly" Then
                                .rate = EFEmployee.HRInformation.PayRateTwo
                            Else
                                .Salary = EFEmployee.HRInformation.PayRateTwo
                            End If
                            ' New rates start on the check date of the company's current calendar
                            ' entry. Rate code 1 uses the Two department and position codes; rate
                            ' code 2 below uses the Three codes.
                            .startDate = Co.CurrentCalendarEntry.checkDate
                            If Mapping.LinkCCToRates Then
                                Select Case Mapping.CC1
                                    Case "Location" : .cc1 = Mapping.CC1Value
                                    Case "Department" : .cc1 = EFEmployee.HRInformation.DepartmentTwoCode
                                    Case "Position" : .cc1 = EFEmployee.HRInformation.PositionTwoCode
                                End Select
                                Select Case Mapping.CC2
                                    Case "Location" : .cc2 = Mapping.CC2Value
                                    Case "Department" : .cc2 = EFEmployee.HRInformation.DepartmentTwoCode
                                    Case "Position" : .cc2 = EFEmployee.HRInformation.PositionTwoCode
                                End Select
                                Select Case Mapping.CC3
                                    Case "Location" : .cc3 = Mapping.CC3Value
                                    Case "Department" : .cc3 = EFEmployee.HRInformation.DepartmentTwoCode
                                    Case "Position" : .cc3 = EFEmployee.HRInformation.PositionTwoCode
                                End Select
                            End If
                            .SaveChanges()
                        End With
                    End If

                    If HasRateCode2 And Not String.IsNullOrEmpty(EFEmployee.HRInformation.PayRateThree) Then
                        Dim Rate2 As ERate = Emp.Rates.NewItem
                        With Rate2
                            .rateCode = "2"
                            If EFEmployee.HRInformation.PayRateType = "Hourly" Then
                                .rate = EFEmployee.HRInformation.PayRateThree
                            Else
                                .Salary = EFEmployee.HRInformation.PayRateThree
                            End If
                            .startDate = Co.CurrentCalendarEntry.checkDate
                            If Mapping.LinkCCToRates Then
                                Select Case Mapping.CC1
                                    Case "Location" : .cc1 = Mapping.CC1Value
                                    Case "Department" : .cc1 = EFEmployee.HRInformation.DepartmentThreeCode
                                    Case "Position" : .cc1 = EFEmployee.HRInformation.PositionThreeCode
                                End Select
                                Select Case Mapping.CC2
                                    Case "Location" : .cc2 = Mapping.CC2Value
                                    Case "Department" : .cc2 = EFEmployee.HRInformation.DepartmentThreeCode
                                    Case "Position" : .cc2 = EFEmployee.HRInformation.PositionThreeCode
                                End Select
                                Select Case Mapping.CC3
                                    Case "Location" : .cc3 = Mapping.CC3Value
                                    Case "Department" : .cc3 = EFEmployee.HRInformation.DepartmentThreeCode
                                    Case "Position" : .cc3 = EFEmployee.HRInformation.PositionThreeCode
                                End Select
                            End If
                            .SaveChanges()
                        End With
                    End If
                End If
            Catch ex As Exception
                ' Any earlier status, including cost-center warnings, is discarded here. The
                ' returned text holds the employee's error, then the last direct deposit's error,
                ' or just the exception when neither has one.
                m_Status = ""
                If Emp.LastError <> "" Then m_Status = m_Status & Emp.LastError & " " & ex.Message & " " & ex.ToString
                ' dd still refers to the last direct deposit created, so its error is reported
                ' even when the failure came from a later step.
                If Not dd Is Nothing AndAlso dd.LastError <> "" Then m_Status = m_Status & dd.LastError & " " & dd.LastErrorExtended & " " & ex.Message & " " & ex.ToString
                If m_Status = "" Then m_Status = ex.Message & " " & ex.ToString
                ' Emp is never Nothing here, because this Try only does work when Emp is set. If
                ' Delete itself throws, the outer Catch takes over and tries the delete again.
                Emp.Delete()
                Return m_Status
            End Try

        Catch ex As Exception
            ' Reached by failures before or during the creator setup, or by a failing delete in
            ' the inner Catch. The creator's error is used when it has one.
            m_Status = ""
            If Not EmpCreator Is Nothing AndAlso EmpCreator.LastError <> "" Then m_Status = m_Status & EmpCreator.LastError & " " & ex.Message & " " & ex.ToString
            If m_Status = "" Then m_Status = ex.Message & " " & ex.ToString
            Try
                ' Rolls back the new employee, if one was created. A failed delete is ignored.
                If Not Emp Is Nothing Then Emp.Delete()
            Catch xx As Exception
            End Try
            Return m_Status
        End Try
        ' Reached when creation succeeded, or when it failed inside the creator. Holds "Success",
        ' the warnings, or the creator's error.
        Return m_Status
    End Function

    ''' <summary>
    ''' Builds the MappingConfig that tells CreateEmployee and EmployeeExists which company and
    ''' cost-center values to use. Settings come from the memo of the company's note with category
    ''' and code EH. Without that note, CC1 is the location number, CC2 the first department code,
    ''' and there is no CC3. Errors are rethrown.
    ''' </summary>
    Public Function GetMappingConfig(ByVal EFEmployee As FenbeVex.Employee) As MappingConfig
        Dim MConfig As New MappingConfig
        Dim m_Company As String = Nothing
        Dim m_LinkCCToRates As Boolean = False
        ' These defaults apply only when the company has no EH note.
        Dim m_CC1 As String = "Location"
        Dim m_CC2 As String = "Department"
        Dim m_CC3 As String = Nothing
        Dim m_Co As Company = Nothing
        Try
            'Get Company Specific Settings
            m_Co = _M3System.GetEntity("MillCompany.Company", EFEmployee.CompanyInfo.CompanyNumber, 0)
            Dim Settings As String = Nothing
            For Each N As CNotes In m_Co.Notes
                If N.category = "EH" And N.CODE = "EH" Then
                    Settings = N.memo
                    ' Once a note is found, the CC1 and CC2 defaults are cleared, so only the
                    ' levels named in the memo get a value.
                    m_CC1 = Nothing
                    m_CC2 = Nothing
                    Exit For
                End If
            Next
            If Settings IsNot Nothing Then
                ' The memo holds Key:Value lines split on CR, and Trim drops any line feed left
                ' over from CRLF. Keys are matched regardless of case, values are used as written,
                ' and unknown keys are ignored. Example memo lines: "Company:Location",
                ' "CC1:Department", "LinkCCToRates:True".
                Dim Lines() As String = Settings.Split(vbCr)
                For i As Integer = 0 To UBound(Lines)
                    Dim prop() As String = Lines(i).Trim.Split(":")
                    Select Case prop(0).Trim.ToUpper
                        Case "COMPANY" : m_Company = prop(1)
                        ' The text is converted to Boolean implicitly, so "True" or "False" is
                        ' expected. Other text throws and is rethrown.
                        Case "LINKCCTORATES" : m_LinkCCToRates = prop(1)
                        Case "CC1" : m_CC1 = prop(1)
                        Case "CC2" : m_CC2 = prop(1)
                        Case "CC3" : m_CC3 = prop(1)
                    End Select
                Next
                If My.Settings.Debug Then LogEvent("Company Config (" & m_Co.co & "): Company=" & m_Company & ";LinkCCToRates=" & m_LinkCCToRates & ";CC1=" & m_CC1 & ";CC2=" & m_CC2 & ";CC3=" & m_CC3)
            End If

            'Assign Configs
            If Settings = Nothing Then
                'DEFAULT
                MConfig.CompanyCode = String.Empty
                ' Comparing a string with Nothing is also true for an empty memo, so an empty EH
                ' note lands here too, with CC1 and CC2 already cleared. CompanyCode is empty, so
                ' callers fall back to the employee's own company number.
                MConfig.CC1 = m_CC1
                MConfig.CC1Value = EFEmployee.LocationInfo.LocationNumber
                MConfig.CC2 = m_CC2
                MConfig.CC2Value = EFEmployee.HRInformation.DepartmentOneCode
                MConfig.CC3 = m_CC3
                MConfig.CC3Value = String.Empty
                MConfig.LinkCCToRates = False
            Else
                ' The Company key picks which employee value names the target company;
                ' Company:Location makes the location number the company code.
                If m_Company IsNot Nothing Then
                    Select Case m_Company
                        Case "Location" : MConfig.CompanyCode = EFEmployee.LocationInfo.LocationNumber
                        Case "Department" : MConfig.CompanyCode = EFEmployee.HRInformation.DepartmentOneCode
                        Case "Position" : MConfig.CompanyCode = EFEmployee.HRInformation.PositionOneCode
                    End Select
                End If
                MConfig.CC1 = m_CC1
                If m_CC1 IsNot Nothing Then
                    Select Case m_CC1
                        Case "Location" : MConfig.CC1Value = EFEmployee.LocationInfo.LocationNumber
                        Case "Department" : MConfig.CC1Value = EFEmployee.HRInformation.DepartmentOneCode
                        Case "Position" : MConfig.CC1Value = EFEmployee.HRInformation.PositionOneCode
                    End Select
                End If
                MConfig.CC2 = m_CC2
                If m_CC2 IsNot Nothing Then
                    Select Case m_CC2
                        Case "Location" : MConfig.CC2Value = EFEmployee.LocationInfo.LocationNumber
                        Case "Department" : MConfig.CC2Value = EFEmployee.HRInformation.DepartmentOneCode
                        Case "Position" : MConfig.CC2Value = EFEmployee.HRInformation.PositionOneCode
                    End Select
                End If
                MConfig.CC3 = m_CC3
                If m_CC3 IsNot Nothing Then
                    Select Case m_CC3
                        Case "Location" : MConfig.CC3Value = EFEmployee.LocationInfo.LocationNumber
                        Case "Department" : MConfig.CC3Value = EFEmployee.HRInformation.DepartmentOneCode
                        Case "Position" : MConfig.CC3Value = EFEmployee.HRInformation.PositionOneCode
                    End Select
                End If
                MConfig.LinkCCToRates = m_LinkCCToRates
            End If
        Catch ex As Exception
            Throw
        End Try
        Return MConfig
    End Function

    ''' <summary>
    ''' Appends one CSV line: the current time, the event text, the file name without its folder,
    ''' then company, employee and message. When the file is missing, the header row is written
    ''' first. Any I/O failure is rethrown as AccessViolationException carrying only the original
    ''' message.
    ''' </summary>
    Private Sub LogEvent(ByVal EventText As String, Optional ByVal FileName As String = "", Optional ByVal Company As String = "", Optional ByVal Employee As String = "", Optional ByVal Message As String = "")
        Dim text As String = Now.ToString & "," & EventText & "," & IO.Path.GetFileName(FileName) & "," & Company & "," & Employee & "," & Message
        Try
            If Not IO.File.Exists(_LogFile) Then

                ' Create a file to write to. 
                Dim sw As IO.StreamWriter = IO.File.CreateText(_LogFile)
                sw.WriteLine("Date/Time,Event,File,Company,Employee,Message")
                sw.Close()
            End If

            Dim sw2 As IO.StreamWriter = IO.File.AppendText(_LogFile)
            sw2.WriteLine(text)
            sw2.Flush()
            sw2.Close()
        Catch ex As Exception
            Throw New AccessViolationException(ex.Message)
        End Try
    End Sub

End Class
