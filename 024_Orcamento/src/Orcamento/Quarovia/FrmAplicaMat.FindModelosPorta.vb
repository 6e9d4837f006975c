Imports System.IO

Namespace Orcamento.Quarovia
Partial Public Class FrmAplicaMat
    Inherits System.Windows.Forms.Form

    ''' <summary>Encontra modelo de porta apartir do código fornecido e da base e altura encontradas das peças do modelo 8
    ''' <return>
    ''' <para>string caminho do modelo do projeto da porta para desenhar</para>
    ''' </return>
    ''' <param name="codigo">Código da Porta</param>
    ''' <param name="base">Base do Tampo</param>
    ''' <param name="altura">Altura do Tampo</param> 
    ''' </summary> 
    Private Function FindModelosPorta(codigo As String, base As String, altura As String) As String
        Dim ModeloPorta As String = Nothing
        Dim b As String = base.Substring(0, 1)
        Dim a As String = altura.Substring(0, 1)
        ' Inserts the first character of base and of altura after the first two characters of
        ' codigo: "np12", "600", "700" gives "np6712". Throws if codigo is shorter than two
        ' characters or base or altura is empty.
        Dim modelo As String = codigo.Substring(0, 2) & b & a & codigo.Substring(2)

        ' Templates sit in the parent of the application folder, with a trailing backslash.
        Dim Caminho As String = My.Application.Info.DirectoryPath.Substring(0, My.Application.Info.DirectoryPath.LastIndexOf(IO.Path.DirectorySeparatorChar)) & "\"
        Dim di As New IO.DirectoryInfo(Caminho)
        If File.Exists(Caminho + modelo + ".dwg") Then
            ModeloPorta = Caminho + modelo + ".dwg"
        Else
            ' Fallback ignores size: the first "np" file, in GetFiles order, whose name minus
            ' characters 2 and 3 equals codigo ignoring case wins.
            Dim diar1 As IO.FileInfo() = di.GetFiles("*.dwg")
            Dim dra As IO.FileInfo
            For Each dra In diar1
                If dra.Name.Substring(0, dra.Name.LastIndexOf(".")).Length > 4 Then
                    Dim NomeCode As String = dra.Name.Substring(0, dra.Name.LastIndexOf("."))
                    If NomeCode.Substring(0, 2) = "np" Then
                        modelo = NomeCode.Substring(0, 2) + NomeCode.Substring(4)
                        Dim base1 As String = NomeCode.Substring(2, 1)
                        Dim altura1 As String = NomeCode.Substring(3, 1)
                        If LCase(modelo) = LCase(codigo) Then
                            ModeloPorta = dra.FullName
                            Exit For
                        End If
                    End If
                End If
            Next
        End If

        ' Nothing when no file matches.
        Return ModeloPorta
    End Function

    Private Sub DtvModulos_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DtvModulos.CellEnter
        Application.DoEvents()
    End Sub

    Private Sub DtvPecas_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DtvPecas.CellEnter
        Application.DoEvents()
    End Sub

End Class
End Namespace
