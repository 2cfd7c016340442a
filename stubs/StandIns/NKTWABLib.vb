' STAND-IN for NKTWABLib, the Windows Address Book library (not here): the address book is read from
' AddressBook.csv in the working folder, with the columns FirstName, LastName, CompanyName,
' MobileTelephoneNumber, BusinessTelephoneNumber, HomeTelephoneNumber, HomeAddressCountry. An empty field
' reads as "". Only the members the Contact Importer calls are here.
Namespace NKTWABLib
    Public Class NKTWAB
        Private ReadOnly contacts As List(Of NKTWABContact) = Csv.ReadRows("AddressBook.csv").Select(Function(r) New NKTWABContact(r)).ToList()

        Public ReadOnly Property Count As Integer
            Get
                Return contacts.Count
            End Get
        End Property

        ''' <summary>1-based.</summary>
        Public Function GetItem(ByVal index As Integer) As NKTWABContact
            Return contacts(index - 1)
        End Function
    End Class

    Public Class NKTWABContact
        Private ReadOnly row As New Dictionary(Of String, String)

        Public Sub New()
        End Sub

        Friend Sub New(ByVal fields As Dictionary(Of String, String))
            row = fields
        End Sub

        Public ReadOnly Property FirstName As String
            Get
                Return Csv.Value(row, "FirstName")
            End Get
        End Property
        Public ReadOnly Property LastName As String
            Get
                Return Csv.Value(row, "LastName")
            End Get
        End Property
        Public ReadOnly Property CompanyName As String
            Get
                Return Csv.Value(row, "CompanyName")
            End Get
        End Property
        Public ReadOnly Property MobileTelephoneNumber As String
            Get
                Return Csv.Value(row, "MobileTelephoneNumber")
            End Get
        End Property
        Public ReadOnly Property BusinessTelephoneNumber As String
            Get
                Return Csv.Value(row, "BusinessTelephoneNumber")
            End Get
        End Property
        Public ReadOnly Property HomeTelephoneNumber As String
            Get
                Return Csv.Value(row, "HomeTelephoneNumber")
            End Get
        End Property
        Public ReadOnly Property HomeAddressCountry As String
            Get
                Return Csv.Value(row, "HomeAddressCountry")
            End Get
        End Property
    End Class
End Namespace
