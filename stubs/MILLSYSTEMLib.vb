' Stand-in for the M3 payroll system's COM library MILLSYSTEMLib, which can't be had here.
' The DSN is the path of one XML data file that serves as the database; it lives in memory.
Imports System.Xml.Linq

Namespace MILLSYSTEMLib

    Public Class Entity
        Public Property LastError As String = ""
        Public Property LastErrorExtended As String = ""

        ' Items are kept from NewItem on; saving has nothing more to write.
        Public Overridable Sub SaveChanges()
        End Sub
    End Class

    Public Class SUser
        Inherits Entity
        Public Property userName As String = ""
    End Class

    Public Class System
        Private ReadOnly _users As New Dictionary(Of String, String)
        Private ReadOnly _companies As New List(Of MILLCOMPANYLib.Company)

        ' The data file holds <User userName password/> and <Company> elements; a company's
        ' attributes and children are named after its members and collections.
        Public Sub Load(ByVal dsn As String, ByVal flags As Integer)
            Dim root As XElement = XDocument.Load(dsn).Root
            For Each user As XElement In root.Elements("User")
                _users(user.@userName) = user.@password
            Next
            For Each element As XElement In root.Elements("Company")
                Dim company As New MILLCOMPANYLib.Company
                Fill(company, element)
                _companies.Add(company)
            Next
        End Sub

        Private Shared Sub Fill(ByVal target As Object, ByVal element As XElement)
            For Each attribute As XAttribute In element.Attributes()
                CallByName(target, attribute.Name.LocalName, CallType.Let, attribute.Value)
            Next
            For Each child As XElement In element.Elements()
                Dim member As Object = CallByName(target, child.Name.LocalName, CallType.Get)
                Fill(If(TypeOf member Is GenericCollection, member.NewItem(), member), child)
            Next
        End Sub

        Public Function Login(ByVal userName As String, ByVal password As String) As Entity
            Dim onFile As String = Nothing
            If _users.TryGetValue(userName, onFile) AndAlso onFile = password Then Return New SUser With {.userName = userName}
            Return Nothing
        End Function

        Public Function GetEntity(ByVal progId As String, ByVal key As String, ByVal flags As Integer) As Entity
            Dim found As MILLCOMPANYLib.Company = _companies.Find(Function(c) c.co = key)
            Return If(found, New MILLCOMPANYLib.Company With {.co = key, .IsNewObject = 1})
        End Function
    End Class

    Public Class GenericCollection
        Implements IEnumerable

        Private ReadOnly _items As New List(Of Object)
        Private ReadOnly _newItem As Func(Of Object)
        Private ReadOnly _keyName As String

        Public Sub New(ByVal newItem As Func(Of Object), Optional ByVal keyName As String = Nothing)
            _newItem = newItem
            _keyName = keyName
        End Sub

        Public Function NewItem() As Object
            Dim item As Object = _newItem()
            _items.Add(item)
            Return item
        End Function

        Default Public ReadOnly Property Item(ByVal key As Object) As Object
            Get
                Return _items.First(Function(i) CStr(CallByName(i, _keyName, CallType.Get)) = CStr(key))
            End Get
        End Property

        Friend Sub Remove(ByVal item As Object)
            _items.Remove(item)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class
End Namespace
