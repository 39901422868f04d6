' Stand-in for the M3 payroll system's COM library MILLCOMPANYLib, which can't be had here.
Imports System.Text.RegularExpressions
Imports GenericCollection = MILLSYSTEMLib.GenericCollection
Imports Employee = MILLEMPLOYEELib.Employee

Namespace MILLCOMPANYLib

    Public Interface IMPICompany
        Function EnumerateChildren(ByVal progId As String, ByVal filter As String, ByVal a As String, ByVal b As String, ByVal c As Integer, ByVal d As String, ByVal e As Integer) As Object
    End Interface

    Public Class Company
        Inherits MILLSYSTEMLib.Entity
        Implements IMPICompany

        Public Property co As String
        Public Property IsNewObject As Integer
        Public Property defaultCC1 As String = ""
        Public Property defaultCC2 As String = ""
        Public Property defaultCC3 As String = ""
        Public ReadOnly Property L1Departments As New GenericCollection(Function() New CDept1)
        Public ReadOnly Property L2Departments As New GenericCollection(Function() New CDept2)
        Public ReadOnly Property L3Departments As New GenericCollection(Function() New CDept3)
        Public ReadOnly Property RateCodes As New GenericCollection(Function() New CRateCodes)
        Public ReadOnly Property Notes As New GenericCollection(Function() New CNotes)
        Public ReadOnly Property CurrentCalendarEntry As New CCalendar
        Public ReadOnly Property Employees As GenericCollection

        Public Sub New()
            Employees = New GenericCollection(Function() New Employee(Me), "ID")
        End Sub

        ' The company lives in memory; there is nothing newer to read.
        Public Sub Refresh()
        End Sub

        Public ReadOnly Property NewEmployeeCreator As EmployeeCreator
            Get
                Return New EmployeeCreator(Me)
            End Get
        End Property

        ' The filter is "[field] = 'value'" terms joined by AND, with '' for a quote in a value.
        Public Function EnumerateChildren(ByVal progId As String, ByVal filter As String, ByVal a As String, ByVal b As String, ByVal c As Integer, ByVal d As String, ByVal e As Integer) As Object Implements IMPICompany.EnumerateChildren
            Dim terms As MatchCollection = Regex.Matches(filter, "\[(\w+)\]\s*=\s*'((?:[^']|'')*)'")
            Return Employees.Cast(Of Object).Where(Function(emp) terms.All(Function(t) CStr(CallByName(emp, t.Groups(1).Value, CallType.Get)) = t.Groups(2).Value.Replace("''", "'"))).ToArray()
        End Function
    End Class

    Public Class CDept1
        Public Property cc1 As String
    End Class

    Public Class CDept2
        Public Property cc2 As String
    End Class

    Public Class CDept3
        Public Property cc3 As String
    End Class

    Public Class CRateCodes
        Public Property rateCode As String = ""
    End Class

    Public Class CNotes
        Public Property category As String
        Public Property CODE As String
        Public Property memo As String
    End Class

    Public Class CCalendar
        Public Property checkDate As Date
    End Class

    Public Class EmployeeCreator
        Inherits MILLEMPLOYEELib.EmployeeValues

        Private ReadOnly _company As Company

        Friend Sub New(ByVal company As Company)
            _company = company
        End Sub

        Public Sub ApplyDefaults()
            cc1 = _company.defaultCC1
            cc2 = _company.defaultCC2
            cc3 = _company.defaultCC3
            ID = CStr(_company.Employees.Cast(Of Employee).Select(Function(e) Val(e.ID)).DefaultIfEmpty(0).Max() + 1)
        End Sub

        Public Function CreateEmployee() As Employee
            If _company.Employees.Cast(Of Employee).Any(Function(e) e.ID = ID) Then
                LastError = "Employee ID already on file"
            ElseIf String.IsNullOrEmpty(lastname) Then
                LastError = "Last name is required"
            ElseIf String.IsNullOrEmpty(ssn) Then
                LastError = "SSN is required"
            Else
                Dim emp As Employee = _company.Employees.NewItem()
                For Each value As Reflection.PropertyInfo In GetType(MILLEMPLOYEELib.EmployeeValues).GetProperties(Reflection.BindingFlags.DeclaredOnly Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)
                    value.SetValue(emp, value.GetValue(Me))
                Next
                Dim baseRate As MILLEMPLOYEELib.ERate = emp.Rates.NewItem()
                With baseRate
                    .rateCode = "BASE" : .rate = rate : .Salary = Salary : .startDate = hireDate
                    .cc1 = cc1 : .cc2 = cc2 : .cc3 = cc3
                End With
                For Each code As String In {fitw, sitw, sui}
                    If Not String.IsNullOrEmpty(code) Then CType(emp.Taxes.NewItem(), MILLEMPLOYEELib.ETax).tcode = code
                Next
                Return emp
            End If
            LastErrorExtended = "Company " & _company.co & ", employee " & ID
            Throw New InvalidOperationException(LastError)
        End Function
    End Class
End Namespace
