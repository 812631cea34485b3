Imports Xunit

''' <summary>
''' Checks that after an Aluno is attached, only a property given a different value is reported as
''' modified, with its original and current values.
''' </summary>
Public Class AlunoTests

    <Fact>
    Public Sub EditarAlunoSubmeteSoAColunaAlterada()
        Dim contexto As New CadastroDataContext
        Dim aluno As New Aluno With {.Id = 1, .Nome = "Ana", .Idade = Nothing, .Email = "ana@a.com"}
        contexto.Alunos.Attach(aluno)

        ' Reassigning equal values to Nome and Idade must not count as changes.
        aluno.Nome = "Ana"
        aluno.Idade = Nothing
        aluno.Email = "ana@b.com"

        Dim modificados = contexto.Alunos.GetModifiedMembers(aluno)
        Dim email = Assert.Single(modificados)
        Assert.Equal("Email", email.Member.Name)
        Assert.Equal("ana@a.com", email.OriginalValue)
        Assert.Equal("ana@b.com", email.CurrentValue)
    End Sub

End Class
