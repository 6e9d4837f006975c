' Registers the add-in's AutoCAD commands and hands each one to a form or routine elsewhere in the
' program. Most commands pass through the same gate. Each stores the active drawing in the shared
' doc and checks NeoKey.ChamaHardlock, then runs FrmLicence.VerificaLicenca. Only if that form's
' DialogResult is OK does it call Service() or GetUser, and only then does it open its form with
' doc and conexão. Because of AndAlso, Service or GetUser is never called when the licence result
' is not OK. The update commands instead write and launch a batch file that runs CheckUpdate.exe,
' and HMAR only starts a help executable.
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.DatabaseServices


''' <summary>
''' These are instance command methods, so AutoCAD creates one Orca per document that runs them, and
''' FrmLic lives per drawing.
''' </summary>
Public Class Orca

    ''' <summary>
    ''' Holds the licence form of the latest gated command; each command replaces it before reading
    ''' DialogResult, so an earlier result never decides a new check.
    ''' </summary>
    Private FrmLic As FrmLicence

    <CommandMethod("DCLOGIN")>
    Sub login()
        ' doc is shared state outside this class; every gated command sets it first so the forms
        ' receive the drawing the command was typed in.
        doc = Application.DocumentManager.MdiActiveDocument
        ' When ChamaHardlock is False the command ends without doing anything and shows no
        ' message.
        If NeoKey.ChamaHardlock Then
            FrmLic = New FrmLicence
            FrmLic.VerificaLicenca()
            ' The result is read from FrmLic after VerificaLicenca returns; anything but OK skips
            ' Service() entirely.
            If FrmLic.DialogResult = DialogResult.OK AndAlso Service() Then
                ' The login form gets the same drawing and conexão pair that every gated form
                ' receives.
                Dim FrmLog As New Login.FrmLogin(doc, conexão)
                ' Any result but OK, including closing the dialog, shows the wrong ID or password
                ' message.
                If FrmLog.ShowDialog <> DialogResult.OK Then
                    MsgBox("Id de usuário ou senha incorretas. ", MsgBoxStyle.Critical, "Atenção!")
                End If
            End If
        End If
    End Sub

    <CommandMethod("ATU")>
    Sub UpdateSite()
        doc = Application.DocumentManager.MdiActiveDocument
        ' Keeps mpath up to the last "Orcamento\" and appends the file name, e.g.
        ' C:\Apps\Orcamento\bin\ gives C:\Apps\CheckUpdate.exe; if mpath lacks that text,
        ' LastIndexOf returns -1 and Substring throws.
        Dim CheckupExe As String = mpath.Substring(0, mpath.LastIndexOf("Orcamento\")) & "CheckUpdate.exe"
        Dim CheckupBat As String = mpath.Substring(0, mpath.LastIndexOf("Orcamento\")) & "CheckUpdate.bat"
        ' MsgBox returns a MsgBoxResult whose Yes, No and Cancel values equal those of
        ' DialogResult, so the comparisons below match.
        Dim Resp As DialogResult = MsgBox("Se houver atualização disponível o programa será encerrado." & vbNewLine &
               "Deseja salvar este projeto?", MsgBoxStyle.YesNoCancel)
        If Resp = DialogResult.Yes Then
            ' Saves over the drawing's current name before the updater may close the program.
            doc.Database.SaveAs(doc.Name, True, DwgVersion.Current, doc.Database.SecurityParameters)
        ElseIf Resp = DialogResult.No Then
            'Não salva
        ElseIf Resp = DialogResult.Cancel Then
            ' Cancel, or closing the box, stops before any batch file is written.
            Exit Sub
        End If
        ' Without CheckUpdate.exe the command ends silently, after the save if one was chosen.
        If IO.File.Exists(CheckupExe) Then
            ' The writer replaces any earlier CheckUpdate.bat, and Close flushes it before
            ' Process.Start runs it.
            Dim SW As New IO.StreamWriter(CheckupBat)
            SW.WriteLine("@echo off")
            SW.WriteLine("title Checar Atualizacoes")
            SW.WriteLine("mode 50,10")
            SW.WriteLine("color 0a")
            SW.WriteLine("cls")
            SW.WriteLine("echo ..........Checando Atualizacoes..........")
            ' Switches to the batch file's own folder so the relative names below resolve next to
            ' CheckUpdate.exe.
            SW.WriteLine("cd /d ""%~dp0""")
            ' A copy is run so CheckUpdate.exe itself is not held open by a running process and
            ' can be replaced; the copy is deleted once the call returns.
            SW.WriteLine("copy CheckUpdate.exe CheckUpdateTmp.exe /Y")
            ' Unlike ATU0, this passes -info to the updater.
            SW.WriteLine("call CheckUpdateTmp.exe -info")
            SW.WriteLine("del /f /a CheckUpdateTmp.exe")
            SW.Close()
            Dim zkn As New ProcessStartInfo
            zkn.FileName = CheckupBat
            ' The batch runs with a hidden window, and Process.Start returns without waiting for
            ' it.
            zkn.WindowStyle = ProcessWindowStyle.Hidden
            Process.Start(zkn)
        End If
    End Sub

    <CommandMethod("ATU0")>
    Sub UpdateSite0()
        ' Same path rule as ATU, but this command neither refreshes doc nor offers to save.
        Dim CheckupExe As String = mpath.Substring(0, mpath.LastIndexOf("Orcamento\")) & "CheckUpdate.exe"
        Dim CheckupBat As String = mpath.Substring(0, mpath.LastIndexOf("Orcamento\")) & "CheckUpdate.bat"
        If IO.File.Exists(CheckupExe) Then
            Dim SW As New IO.StreamWriter(CheckupBat)
            SW.WriteLine("@echo off")
            SW.WriteLine("title Checar Atualizacoes")
            SW.WriteLine("mode 50,10")
            SW.WriteLine("color 0a")
            SW.WriteLine("cls")
            SW.WriteLine("echo ..........Checando Atualizacoes..........")
            SW.WriteLine("cd /d ""%~dp0""")
            SW.WriteLine("copy CheckUpdate.exe CheckUpdateTmp.exe /Y")
            ' Runs the updater without the -info argument.
            SW.WriteLine("call CheckUpdateTmp.exe")
            SW.WriteLine("del /f /a CheckUpdateTmp.exe")
            SW.Close()
            Dim zkn As New ProcessStartInfo
            zkn.FileName = CheckupBat
            zkn.WindowStyle = ProcessWindowStyle.Hidden
            Process.Start(zkn)
        End If
    End Sub

    <CommandMethod("APM")>
    Sub AplicarMat()
        doc = Application.DocumentManager.MdiActiveDocument
        If NeoKey.ChamaHardlock Then
            FrmLic = New FrmLicence
            FrmLic.VerificaLicenca()
            If FrmLic.DialogResult = DialogResult.OK AndAlso Service() Then
                ' A new FrmAplicaMat is built on every command and only one routine of it is
                ' called; this class never shows it as a form.
                Dim Carrega As New Quarovia.FrmAplicaMat(doc, conexão)
                Carrega.meload()
            End If
        End If
    End Sub

    <CommandMethod("ATL")>
    Sub AtualizarMat()
        doc = Application.DocumentManager.MdiActiveDocument
        If NeoKey.ChamaHardlock Then
            FrmLic = New FrmLicence
            FrmLic.VerificaLicenca()
            If FrmLic.DialogResult = DialogResult.OK AndAlso Service() Then
                Dim Carrega As New Quarovia.FrmAplicaMat(doc, conexão)
                ' Same gate and host object as APM, calling atualizar instead of meload.
                Carrega.atualizar()
            End If
        End If
    End Sub

    <CommandMethod("RTR")>
    Sub RestaurarMat()
        doc = Application.DocumentManager.MdiActiveDocument
        If NeoKey.ChamaHardlock Then
            FrmLic = New FrmLicence
            FrmLic.VerificaLicenca()
            If FrmLic.DialogResult = DialogResult.OK AndAlso Service() Then
                Dim Carrega As New Quarovia.FrmAplicaMat(doc, conexão)
                ' Same pattern, calling restaurar.
                Carrega.restaurar()
            End If
        End If
    End Sub

    <CommandMethod("USI")>
    Sub Usinagens()
        doc = Application.DocumentManager.MdiActiveDocument
        If NeoKey.ChamaHardlock Then
            FrmLic = New FrmLicence
            FrmLic.VerificaLicenca()
            If FrmLic.DialogResult = DialogResult.OK AndAlso Service() Then
                Dim Form As New Relatorios.Carregando(doc, conexão)
                ' Modo picks the Carregando mode: 2 here, 0 for NORC and 1 for RELM, each shown
                ' modally.
                Form.Modo = 2
                Form.ShowDialog()
            End If
        End If
    End Sub

    <CommandMethod("LTS")>
    Sub ListarPecas()
        doc = Application.DocumentManager.MdiActiveDocument
        If NeoKey.ChamaHardlock Then
            FrmLic = New FrmLicence
            FrmLic.VerificaLicenca()
            If FrmLic.DialogResult = DialogResult.OK AndAlso Service() Then
                Dim Carrega As New Quarovia.FrmAplicaMat(doc, conexão)
                Carrega.listar()
            End If
        End If
    End Sub

    <CommandMethod("VEIO")>
    Sub RotacionarVeio()
        doc = Application.DocumentManager.MdiActiveDocument
        If NeoKey.ChamaHardlock Then
            FrmLic = New FrmLicence
            FrmLic.VerificaLicenca()
            If FrmLic.DialogResult = DialogResult.OK AndAlso Service() Then
                Dim Carrega As New Quarovia.FrmAplicaMat(doc, conexão)
                ' Same FrmAplicaMat pattern, calling RotacionarVeio.
                Carrega.RotacionarVeio()
            End If
        End If
    End Sub

    <CommandMethod("REDX")>
    Sub PropsPeca()
        doc = Application.DocumentManager.MdiActiveDocument
        If NeoKey.ChamaHardlock Then
            FrmLic = New FrmLicence
            FrmLic.VerificaLicenca()
            If FrmLic.DialogResult = DialogResult.OK AndAlso Service() Then
                Dim Carrega As New Quarovia.FrmAplicaMat(doc, conexão)
                ' Same FrmAplicaMat pattern, calling Props.
                Carrega.Props()
            End If
        End If
    End Sub

    <CommandMethod("CMAT")>
    Sub CadastroMats()
        doc = Application.DocumentManager.MdiActiveDocument
        If NeoKey.ChamaHardlock Then
            FrmLic = New FrmLicence
            FrmLic.VerificaLicenca()
            ' The register and editor screens, like CMAT here, gate on GetUser(False) instead of
            ' Service().
            If FrmLic.DialogResult = DialogResult.OK AndAlso GetUser(False) Then
                Dim FrmMat As New TelaMateriais.FrmMateriais(doc, conexão)
                FrmMat.ShowDialog()
            End If
        End If
    End Sub

    <CommandMethod("NMV")>
    Sub NomearModulos()
        doc = Application.DocumentManager.MdiActiveDocument
        If NeoKey.ChamaHardlock Then
            FrmLic = New FrmLicence
            FrmLic.VerificaLicenca()
            If FrmLic.DialogResult = DialogResult.OK AndAlso Service() Then
                Dim FrmMod As New NomeModulo.NomearPecas(doc, conexão)
                ' Gated on Service() and handled by NomearMovel on a new NomearPecas.
                FrmMod.NomearMovel()
            End If
        End If
    End Sub

    <CommandMethod("LTAB")>
    Sub EditarListaTabelas()
        doc = Application.DocumentManager.MdiActiveDocument
        If NeoKey.ChamaHardlock Then
            FrmLic = New FrmLicence
            FrmLic.VerificaLicenca()
            If FrmLic.DialogResult = DialogResult.OK AndAlso GetUser(False) Then
                ' Shown modally, so the command returns only after the editor closes.
                Dim Edt As New EditaListaTabela.FrmEditorLista(doc, conexão)
                Edt.ShowDialog()
            End If
        End If
    End Sub

    <CommandMethod("EMD")>
    Sub EditarListaModulos()
        doc = Application.DocumentManager.MdiActiveDocument
        If NeoKey.ChamaHardlock Then
            FrmLic = New FrmLicence
            FrmLic.VerificaLicenca()
            If FrmLic.DialogResult = DialogResult.OK AndAlso GetUser(False) Then
                Dim Edt As New EditaListaTabela.FrmEditorModulos(doc, conexão)
                Edt.ShowDialog()
            End If
        End If
    End Sub

    <CommandMethod("CCLI")>
    Sub TelaClientes()
        doc = Application.DocumentManager.MdiActiveDocument
        If NeoKey.ChamaHardlock Then
            FrmLic = New FrmLicence
            FrmLic.VerificaLicenca()
            ' GetUser(True) is used only here and in NORC; every other GetUser call passes False.
            If FrmLic.DialogResult = DialogResult.OK AndAlso GetUser(True) Then
                ' Only this command passes Usuario to its form: the user logged in to this drawing.
                Usuario = ObterVar("mUser")
                Dim FrmCli As New Clientes.FrmListaClientes(doc, conexão, Usuario)
                FrmCli.ShowDialog()
            End If
        End If
    End Sub

    <CommandMethod("LTPP")>
    Sub StartTelaListagem()
        doc = Application.DocumentManager.MdiActiveDocument
        If NeoKey.ChamaHardlock Then
            FrmLic = New FrmLicence
            FrmLic.VerificaLicenca()
            If FrmLic.DialogResult = DialogResult.OK AndAlso Service() Then
                Dim Carrega As New Quarovia.FrmAplicaMat(doc, conexão)
                ' Runs the same atualizar as ATL before the listing screen starts.
                Carrega.atualizar()
                Dim Lista As New ListagemPecas.TelaListagem(doc, conexão)
                Lista.StartTela()
            End If
        End If
    End Sub

    <CommandMethod("MEXP")>
    Sub StartExportarListagem()
        doc = Application.DocumentManager.MdiActiveDocument
        If NeoKey.ChamaHardlock Then
            FrmLic = New FrmLicence
            FrmLic.VerificaLicenca()
            If FrmLic.DialogResult = DialogResult.OK AndAlso Service() Then
                Dim Carrega As New Quarovia.FrmAplicaMat(doc, conexão)
                ' Same refresh as LTPP, then the export routine in place of the screen.
                Carrega.atualizar()
                Dim Lista As New ListagemPecas.TelaListagem(doc, conexão)
                Lista.StartExportar()
            End If
        End If
    End Sub

    <CommandMethod("PRM")>
    Sub Parametros()
        doc = Application.DocumentManager.MdiActiveDocument
        If NeoKey.ChamaHardlock Then
            FrmLic = New FrmLicence
            FrmLic.VerificaLicenca()
            If FrmLic.DialogResult = DialogResult.OK AndAlso GetUser(False) Then
                Dim FrmMat As New Parametros.FrmConfig(doc, conexão)
                FrmMat.ShowDialog()
            End If
        End If
    End Sub

    <CommandMethod("HMAR")>
    Sub Help()
        ' No licence check here; if HelpOrca.exe is missing under the Help folder of
        ' My.Application.Info.DirectoryPath, nothing happens.
        Dim filePathZip As String = My.Application.Info.DirectoryPath & "\Help\HelpOrca.exe"
        If IO.File.Exists(filePathZip) Then
            Process.Start(My.Application.Info.DirectoryPath & "\Help\HelpOrca.exe")
        End If
    End Sub

    <CommandMethod("NORC")>
    Sub GerarOrcamento()
        doc = Application.DocumentManager.MdiActiveDocument
        If NeoKey.ChamaHardlock Then
            FrmLic = New FrmLicence
            FrmLic.VerificaLicenca()
            ' Carregando mode 0, gated on GetUser(True) rather than Service().
            If FrmLic.DialogResult = DialogResult.OK AndAlso GetUser(True) Then
                Dim Form As New Relatorios.Carregando(doc, conexão)
                Form.Modo = 0
                Form.ShowDialog()
            End If
        End If
    End Sub

    <CommandMethod("RELM")>
    Sub Relatorios()
        doc = Application.DocumentManager.MdiActiveDocument
        If NeoKey.ChamaHardlock Then
            FrmLic = New FrmLicence
            FrmLic.VerificaLicenca()
            If FrmLic.DialogResult = DialogResult.OK AndAlso GetUser(False) Then
                Dim Form As New Relatorios.Carregando(doc, conexão)
                ' Carregando mode 1, gated on GetUser(False).
                Form.Modo = 1
                Form.ShowDialog()
            End If
        End If
    End Sub

    <CommandMethod("EDP")>
    Sub TrocarPortas()
        doc = Application.DocumentManager.MdiActiveDocument
        If NeoKey.ChamaHardlock Then
            FrmLic = New FrmLicence
            FrmLic.VerificaLicenca()
            If FrmLic.DialogResult = DialogResult.OK AndAlso Service() Then
                Dim Carrega As New EditorPortas.FrmAplicar(doc, conexão)
                ' Show is modeless, so the command returns while FrmAplicar stays open, unlike the
                ' ShowDialog calls elsewhere.
                Carrega.Show()
            End If
        End If
    End Sub

End Class
