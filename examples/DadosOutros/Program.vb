' Example for 026_Orcamento's frmDadosOutros, a dialog that nothing in the repository opens: as its
' caller would, it opens it to add a hardware item (no argument: tr = 2), or to change the item whose
' code is given (tr = 1: the fields, the type and the measures A..O filled from Outros and
' OutrosFuracao). Salvar writes both tables.

Module Program
    <System.STAThread()>
    Sub Main(args As String())
        Dim dialogo As New Orcamento.frmDadosOutros()
        dialogo.tr = 2
        If args.Length > 0 Then
            dialogo.tr = 1
            Using con As New SqlConnection(dialogo.ConnString)
                con.Open()
                Dim cmd As New SqlCommand("SELECT * FROM dbo.Outros WHERE Codigo = @codigo", con)
                cmd.Parameters.AddWithValue("@codigo", args(0))
                Using r = cmd.ExecuteReader()
                    If Not r.Read() Then
                        Console.WriteLine("Outros has no item " & args(0))
                        Return
                    End If
                    Dim campos = {"txtCodigo", "txtDescricao", "txtPreco", "txtGrupo", "txtSubGrupo", "txtContas"}
                    For i = 0 To 5
                        Campo(dialogo, campos(i)).Text = Replace(Trim(r(i).ToString), ".", If(i = 2, ",", "."))
                    Next
                    dialogo.imgloc = Trim(r(6).ToString)
                    dialogo.ObterSelect(r(7))
                    Dim marca = CType(Campo(dialogo, "ComboBox1"), ComboBox)
                    If Trim(r(8).ToString) <> "" Then marca.SelectedIndex = marca.Items.Add(Trim(r(8).ToString))
                    Campo(dialogo, "txtDwg").Text = Trim(r(9).ToString)
                End Using
                cmd = New SqlCommand("SELECT * FROM dbo.OutrosFuracao WHERE Codigo = @codigo", con)
                cmd.Parameters.AddWithValue("@codigo", args(0))
                Using r = cmd.ExecuteReader()
                    If r.Read() Then
                        For i = 0 To 14
                            Campo(dialogo, "txt" & Chr(65 + i)).Text = Replace(r(i + 2).ToString, ".", ",")
                        Next
                    End If
                End Using
            End Using
        End If
        dialogo.ShowDialog()
    End Sub

    ' A control of the dialog by name (the designer declares them Friend).
    Function Campo(f As Form, nome As String) As Control
        Return f.Controls.Find(nome, True)(0)
    End Function
End Module
