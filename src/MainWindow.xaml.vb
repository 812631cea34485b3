' Shows every Aluno row in a DataGrid and writes grid changes back to the database. Loading fills
' the grid from a fresh context. Committing a row edit inserts the row when its Id is not found,
' or updates the stored row otherwise. The delete command asks for confirmation before removing
' the row through the window's long-lived context. txtStatus reports the last operation.
Imports System.Windows
Imports System.Data.Linq
Imports System.Windows.Input
Imports System.Windows.Controls

Partial Public Class MainWindow
    ''' <summary>
    ''' Lives as long as the window and is used only by the delete handler; the load and edit
    ''' handlers create their own contexts.
    ''' </summary>
    Dim contexto As CadastroDataContext = New CadastroDataContext

    Public Sub New()

        ' esta chamada é exigida pelo designer.
        InitializeComponent()

        ' Adicione qualquer inicialização após a chamada InitializeComponent().

    End Sub

    Private Sub MainWindow_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Dim contexto As CadastroDataContext = New CadastroDataContext

        ' The query is not run until ToList, and each ToList call below runs it again.
        Dim alunos = (From _aluno In contexto.Alunos
        Select _aluno)
        ' The message appears only when at least one row was read.
        If alunos.ToList.Count > 0 Then
            txtStatus.Text = "Operação de leitura do arquivo."
        End If
        dgData.ItemsSource = alunos.ToList

    End Sub

    Private Sub dgData_PreviewExecuted(sender As Object, e As System.Windows.Input.ExecutedRoutedEventArgs)

        ' Anything that is not an Aluno yields Nothing, and the command then goes ahead without
        ' any database work.
        Dim AlunoSelecionado As Aluno = TryCast(dgData.SelectedItem, Aluno)

        If AlunoSelecionado IsNot Nothing Then
            Dim querySelectedAluno = (From em In contexto.GetTable(Of Aluno)()
          Where em.Id = AlunoSelecionado.Id).SingleOrDefault()

            If e.Command.Equals(DataGrid.DeleteCommand) Then
                If System.Windows.MessageBox.Show("Deseja excluir este registro ?", "Confirma Exclusão !", MessageBoxButton.YesNo) <> MessageBoxResult.Yes Then
                    ' Marking the event handled stops the grid from removing the row, so grid and
                    ' table stay in step.
                    e.Handled = True
                Else
                    ' The shared context may hold this row as it was first read: reload it so the
                    ' DELETE checks the current column values.
                    contexto.Refresh(RefreshMode.OverwriteCurrentValues, querySelectedAluno)
                    contexto.Alunos.DeleteOnSubmit(querySelectedAluno)
                    contexto.SubmitChanges()
                    txtStatus.Text = "O registro foi excluído."
                End If

            End If

        End If
    End Sub

    Private Sub dgData_RowEditEnding(sender As System.Object, e As System.Windows.Controls.DataGridRowEditEndingEventArgs)
        ' Cancelled edits never reach the database; only commits do.
        If e.EditAction = DataGridEditAction.Commit Then

            Dim contexto As CadastroDataContext = New CadastroDataContext

            Dim EmEdicao As Aluno = TryCast(e.Row.DataContext, Aluno)

            ' A row added in the grid still has Id 0, which an identity column seeded at 1 never
            ' produces, so the lookup returns Nothing and the insert branch runs.
            Dim querySelectedAluno = (From em In contexto.GetTable(Of Aluno)()
     Where em.Id = EmEdicao.Id).SingleOrDefault()

            If querySelectedAluno Is Nothing Then

                Dim Tabela As Table(Of Aluno) = contexto.GetTable(Of Aluno)()

                ' A fresh Aluno is inserted instead of the grid's own object, so the grid item is
                ' never attached to this context.
                Dim NovoAluno As New Aluno

                NovoAluno.Nome = EmEdicao.Nome
                NovoAluno.Idade = EmEdicao.Idade
                NovoAluno.Email = EmEdicao.Email

                Tabela.InsertOnSubmit(NovoAluno)
                Tabela.Context.SubmitChanges()
                ' After SubmitChanges, AutoSync has copied the generated Id into NovoAluno;
                ' passing it to the grid item makes later edits of that row take the update
                ' branch.
                EmEdicao.Id = NovoAluno.Id
                txtStatus.Text = "Dados Inseridos."

            Else

                ' Setters that receive unchanged values raise no change, so SubmitChanges sends an
                ' UPDATE only for fields that actually differ.
                querySelectedAluno.Nome = EmEdicao.Nome
                querySelectedAluno.Idade = EmEdicao.Idade
                querySelectedAluno.Email = EmEdicao.Email

                contexto.SubmitChanges()

                txtStatus.Text = "Dados atualizados"

            End If

        End If
    End Sub
End Class
