' STAND-IN for Outlook's object model (Outlook is not here): the contacts folder is read from
' OutlookContacts.csv in the working folder, with the columns FirstName, LastName, CompanyName,
' MobileTelephoneNumber, BusinessTelephoneNumber, HomeTelephoneNumber, Language. An empty field reads
' as Nothing, as in Outlook. Only the members the Contact Importer calls are here.
Namespace Outlook
    Public Enum OlDefaultFolders
        olFolderContacts = 10
    End Enum

    Public Class Application
        ''' <summary>
        ''' The type argument is ignored here. Outlook only accepts "MAPI".
        ''' </summary>
        Public Function GetNamespace(ByVal type As String) As [NameSpace]
            Return New [NameSpace]
        End Function
    End Class

    Public Class [NameSpace]
        ''' <summary>
        ''' The folder argument is ignored, so every call returns the contacts read from the CSV
        ''' file. Outlook returns whichever folder is asked for.
        ''' </summary>
        Public Function GetDefaultFolder(ByVal folder As OlDefaultFolders) As MAPIFolder
            Return New MAPIFolder(Csv.ReadRows("OutlookContacts.csv").Select(Function(r) New ContactItem(r)))
        End Function
    End Class

    Public Class MAPIFolder
        ''' <summary>
        ''' Folders is always empty in this stub, so Count is 0. A real Outlook folder can hold
        ''' subfolders.
        ''' </summary>
        Public ReadOnly Property Folders As New Folders
        Public ReadOnly Property Items As Items

        Friend Sub New(ByVal contacts As IEnumerable(Of ContactItem))
            Items = New Items(contacts.ToList())
        End Sub
    End Class

    Public Class Folders
        Private ReadOnly list As New List(Of MAPIFolder)

        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property

        ''' <summary>1-based, as in Outlook.</summary>
        Public Function Item(ByVal index As Integer) As MAPIFolder
            Return list(index - 1)
        End Function
    End Class

    Public Class Items
        Private ReadOnly list As List(Of ContactItem)
        Private position As Integer

        Friend Sub New(ByVal contacts As List(Of ContactItem))
            list = contacts
        End Sub

        Public Function GetFirst() As ContactItem
            position = 0
            Return GetNext()
        End Function

        Public Function GetNext() As ContactItem
            If position >= list.Count Then Return Nothing
            position += 1
            Return list(position - 1)
        End Function
    End Class

    Public Class ContactItem
        Private ReadOnly row As Dictionary(Of String, String)

        Friend Sub New(ByVal fields As Dictionary(Of String, String))
            row = fields
        End Sub

        Private Function Field(ByVal name As String) As String
            Dim text As String = Csv.Value(row, name)
            Return If(text = "", Nothing, text)
        End Function

        Public ReadOnly Property FirstName As String
            Get
                Return Field("FirstName")
            End Get
        End Property
        Public ReadOnly Property LastName As String
            Get
                Return Field("LastName")
            End Get
        End Property
        Public ReadOnly Property CompanyName As String
            Get
                Return Field("CompanyName")
            End Get
        End Property
        Public ReadOnly Property MobileTelephoneNumber As String
            Get
                Return Field("MobileTelephoneNumber")
            End Get
        End Property
        Public ReadOnly Property BusinessTelephoneNumber As String
            Get
                Return Field("BusinessTelephoneNumber")
            End Get
        End Property
        Public ReadOnly Property HomeTelephoneNumber As String
            Get
                Return Field("HomeTelephoneNumber")
            End Get
        End Property
        Public ReadOnly Property Language As String
            Get
                Return Field("Language")
            End Get
        End Property
    End Class
End Namespace
