' Maps a row of the dbo.Alunos table for LINQ to SQL and announces each property change so a
' DataContext can track edits and bound controls can refresh. Every setter compares the incoming
' value with its backing field. Only when they differ does it raise PropertyChanging, write the
' field, then raise PropertyChanged with the property name.
Imports System.Data.Linq.Mapping

<Table(Name:="dbo.Alunos")> _
Public Class Aluno
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' One shared args object with an empty property name is reused for every PropertyChanging
    ''' event, so listeners learn only that some property is about to change, not which one.
    ''' </summary>
    Private Shared emptyChangingEventArgs As  _
        System.ComponentModel.PropertyChangingEventArgs = _
        New System.ComponentModel.PropertyChangingEventArgs(String.Empty)

    Private _Id As Integer
    Private _Nome As String
    Private _Idade As Nullable(Of Integer)
    Private _Email As String

    Public Sub New()
        MyBase.New()
    End Sub

''' <summary>
''' The database identity column generates Id; AutoSync.OnInsert copies the new value into _Id after
''' an insert, and UpdateCheck.Never keeps it out of concurrency checks.
''' </summary>
<Column(Storage:="_Id", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)> _
public Property Id() As Integer
Get
Return Me._Id
End Get
Set
' Assigning the current value raises no events and leaves the entity unchanged for tracking.
If ((Me._Id = value)  _
= false) Then
Me.SendPropertyChanging
Me._Id = value
Me.SendPropertyChanged("Id")
End If
End Set
End Property

<Column(Storage:="_Nome", DbType:="NVarChar(50)")> _
public Property Nome() As String
Get
Return Me._Nome
End Get
Set
If (String.Equals(Me._Nome, value)  _
= false) Then
Me.SendPropertyChanging
Me._Nome = value
Me.SendPropertyChanged("Nome")
End If
End Set
End Property

<Column(Storage:="_Idade", DbType:="Int")> _
public Property Idade() As Nullable(Of Integer)
Get
Return Me._Idade
End Get
Set
' Nullable Equals treats two empty values as equal but Nothing and 0 as different, so going from
' Nothing to 0 counts as a change.
If (Me._Idade.Equals(value)  _
= false) Then
Me.SendPropertyChanging
Me._Idade = value
Me.SendPropertyChanged("Idade")
End If
End Set
End Property

<Column(Storage:="_Email", DbType:="NVarChar(50)")> _
public Property Email() As String
Get
Return Me._Email
End Get
Set
If (String.Equals(Me._Email, value)  _
= false) Then
Me.SendPropertyChanging
Me._Email = value
Me.SendPropertyChanged("Email")
End If
End Set
End Property

Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler _
 Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging

Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler _
 Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

Protected Overridable Sub SendPropertyChanging()
If (Not (Me.PropertyChangingEvent Is Nothing)) Then
RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
End If
End Sub

Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
If (Not (Me.PropertyChangedEvent Is Nothing)) Then
RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
End If
End Sub
End Class
