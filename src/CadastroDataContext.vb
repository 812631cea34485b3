' Opens the Cadastro database through LINQ to SQL, building table mappings from the attributes on
' entity classes such as Aluno. Constructors take either a connection string or an IDbConnection,
' and the parameterless one reads the connection string from application settings. Alunos returns
' the table of Aluno rows for querying, inserting and deleting.
Imports System.Data.Linq
Imports System.Data.Linq.Mapping

<Database(Name:="Cadastro")> _
Public Class CadastroDataContext
    Inherits DataContext

    ''' <summary>
    ''' Shared, so every context instance reuses the same attribute-based mapping.
    ''' </summary>
    Private Shared mappingSource As MappingSource = New AttributeMappingSource()

    Public Sub New()
        MyBase.New(My.MySettings.Default.CadastroConnectionString, mappingSource)
    End Sub

    Public Sub New(ByVal connection As String)
        MyBase.New(connection, mappingSource)
    End Sub

    Public Sub New(ByVal connection As System.Data.IDbConnection)
        MyBase.New(connection, mappingSource)
    End Sub

    Public Sub New(ByVal connection As String, ByVal mappingSource As MappingSource)
        MyBase.New(connection, mappingSource)
    End Sub

    Public Sub New(ByVal connection As System.Data.IDbConnection, ByVal mappingSource As MappingSource)
        MyBase.New(connection, mappingSource)
    End Sub

    Public ReadOnly Property Alunos() As Table(Of Aluno)
        Get
            Return Me.GetTable(Of Aluno)()
        End Get
    End Property

End Class
