' Stand-in for the M3 payroll system's COM library MILLEMPLOYEELib, which can't be had here.
Imports GenericCollection = MILLSYSTEMLib.GenericCollection

Namespace MILLEMPLOYEELib

    ' The values an employee creator is given and the employee keeps, under the same names.
    Public MustInherit Class EmployeeValues
        Inherits MILLSYSTEMLib.Entity
        Public Property ID As String
        Public Property address1 As String
        Public Property address2 As String
        Public Property city As String
        Public Property state As String
        Public Property zip As String
        Public Property birthDate As Date
        Public Property firstname As String
        Public Property lastname As String
        Public Property middleName As String
        Public Property ssn As String
        Public Property rate As Decimal
        Public Property Salary As Decimal
        Public Property cc1 As String
        Public Property cc2 As String
        Public Property cc3 As String
        Public Property empStatus As String
        Public Property hireDate As Date
        Public Property payFrequency As String
        Public Property sex As String
        Public Property taxForm As String
        Public Property fitw As String
        Public Property fitwStatus As String
        Public Property fitwExemptions As Double
        Public Property sitw As String
        Public Property sitwStatus As String
        Public Property sui As String
        Public Property workState As String
        Public Property sitwExemptions As Double
    End Class

    Public Class Employee
        Inherits EmployeeValues

        Private ReadOnly _company As MILLCOMPANYLib.Company
        Public Property co As String
        Public Property homePhone As String
        Public Property cellPhone As String
        Public Property emailAddress As String
        Public Property salutation As String
        Public Property nickname As String
        Public Property empType As String
        Public Property maritalStatus As String
        Public Property workPhone As String
        Public Property veteranDesc As String
        Public Property disabilityDesc As String
        Public Property i9verified As Integer
        Public Property citizenship As String
        Public Property visaType As String
        Public Property visaExpiration As String
        Public Property ethnicity As String
        Public Property adjSeniorityDate As Date
        Public Property ee401kStatus As String
        Public ReadOnly Property EmergencyContacts As New GenericCollection(Function() New EEmerg)
        Public ReadOnly Property PreviousEmployers As New GenericCollection(Function() New EPrevEmpl)
        Public ReadOnly Property DirectDeposits As New GenericCollection(Function() New EDirDep)
        Public ReadOnly Property Education As New GenericCollection(Function() New EEdu)
        Public ReadOnly Property Rates As New GenericCollection(Function() New ERate)
        Public ReadOnly Property Taxes As New GenericCollection(Function() New ETax)

        Friend Sub New(ByVal company As MILLCOMPANYLib.Company)
            _company = company
            co = company.co
        End Sub

        ' Removes the employee, and with it every item filed under it, from the company.
        Public Sub Delete()
            _company.Employees.Remove(Me)
        End Sub
    End Class

    Public Class EEmerg
        Inherits MILLSYSTEMLib.Entity
        Public Property address1 As String
        Public Property address2 As String
        Public Property city As String
        Public Property state As String
        Public Property zip As String
        Public Property homePhone As String
        Public Property workPhone As String
        Public Property name As String
        Public Property relationship As String
    End Class

    Public Class EPrevEmpl
        Inherits MILLSYSTEMLib.Entity
        Public Property businessType As String
        Public Property canContact As Integer
        Public Property duties As String
        Public Property employer As String
        Public Property startDate As Date
        Public Property endDate As Date
        Public Property jobTitle As String
        Public Property phone As String
        Public Property supervisor As String
        Public Property termReason As String
    End Class

    Public Class EDirDep
        Inherits MILLSYSTEMLib.Entity
        Public Property account As String
        Public Property checking As Integer
        Public Property transit As String
        Public Property sequence As Integer
        Public Property amount As Decimal
        Public Property amountCode As String

        ' A transit (routing) number has nine digits.
        Public Overrides Sub SaveChanges()
            If Not Text.RegularExpressions.Regex.IsMatch(If(transit, ""), "^\d{9}$") Then
                LastError = "Invalid transit number"
                LastErrorExtended = "Transit number " & transit & " must have nine digits"
                Throw New InvalidOperationException(LastError)
            End If
        End Sub
    End Class

    Public Class EEdu
        Inherits MILLSYSTEMLib.Entity
        Public Property degree As String
        Public Property notes As String
        Public Property school As String
        Public Property years As String
    End Class

    Public Class ETax
        Inherits MILLSYSTEMLib.Entity
        Public Property tcode As String
        Public Property additionalAmount As Decimal
    End Class

    Public Class ERate
        Inherits MILLSYSTEMLib.Entity
        Public Property rateCode As String = ""
        Public Property rate As Decimal
        Public Property Salary As Decimal
        Public Property startDate As Date
        Public Property cc1 As String
        Public Property cc2 As String
        Public Property cc3 As String
    End Class
End Namespace
