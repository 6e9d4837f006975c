Imports System.IO
Imports System.Net.Mail
Imports System.Windows

''' <summary>
''' Checks the product licence record kept in the hardlock memory and, when needed, shows this form
''' so the user can activate the licence or keep evaluating. The record is read and written as one
''' 12-character string through LerMemoria/GravarMemoria at 70–72. Its layout is: type at position
''' 0, contact flag at 1, upgrade flag at 2, a literal "0" at 3, a ddMMyy start date at 4–9 and the
''' version at 10–11. VerificaLicenca decodes the record into shared fields such as tipo, contato,
''' tempo, versao, vsnova, tipotxt and hl. The activate and continue buttons then read those same
''' fields again, so VerificaLicenca must run before either button. When a record shows no prior
''' contact, a first-access e-mail is sent with Enviar.
''' </summary>
Public Class FrmLicence
    ''' <summary>
    ''' When set to True before the form loads, this hides the Continue button. VerificaLicenca then
    ''' takes its "F" branch instead of the normal evaluation flow.
    ''' </summary>
    Friend flagCNC As Boolean = False
    Private Sub FrmLicence_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The key icon is optional. When the file is missing under xres, the picture box stays
        ' empty.
        If File.Exists(xres & "icone_chave.png") Then
            Dim bmp As Bitmap = New Bitmap(Replace(xres & "icone_chave.png", "\", "/"))
            PictureBox1.Image = bmp
        End If
        If flagCNC = True Then
            btnContinuar.Visible = False
        Else
            btnContinuar.Visible = True
        End If

    End Sub

    Private Sub FrmLicence_FormClosing(sender As Object, e As EventArgs) Handles MyBase.FormClosing
    End Sub

    Private Sub FrmLicense_scale(sender As Object, e As EventArgs) Handles Me.SizeChanged, Me.Move, Me.ResizeEnd
    End Sub

    Public Function getMacAddress()
        ' Returns the physical address of the first interface listed, as a hex string with no
        ' separators.
        Return System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()(0).GetPhysicalAddress.ToString
    End Function


    Public Sub VerificaLicenca()
        ' Resets the result so each exit path below can set OK or Abort, or leave it to the button
        ' pressed during ShowDialog.
        Me.DialogResult = Windows.Forms.DialogResult.None
        dados = LerMemoria(70, 72).ToString
        ' Drops the first three characters of the hardlock reading. The rest is used as the
        ' hardlock number that is shown, mailed and used in activation.
        hl = LerHardelock(3, 4).Substring(3)
        Dim dia As Date = Date.Today
        Dim partes() As String = dia.ToString("dd/MM/yyyy").Split("/")
        ' Builds today's date as ddMMyy. For example, 05/03/2024 gives "050324", the same layout
        ' as the record's date field.
        Dim hj As String = partes(0) & partes(1) & partes(2).Substring(2)
        ' A non-numeric record is treated as a first run. A new evaluation record is written with
        ' type, contact and upgrade flags all at 0, today's date and the current nVersao, then
        ' read back.
        If IsNumeric(dados) = False Then
            Dim result As String = "0000" & hj & nVersao
            GravarMemoria(result, 70, 72)
            dados = LerMemoria(70, 72).ToString
            tipo = dados.Substring(0, 1)
            contato = dados.Substring(1, 1)
            tempo = dados.Substring(4, 6)
            versao = dados.Substring(10, 2)
            vsnova = dados.Substring(2, 1)
            tipotxt = "M"
            ' Rebuilds the date as dd-MM-20yy for CDate. Under a day-first culture, "050324"
            ' becomes 05/03/2024, and adding 30 days shows an expiry of 04/04/2024.
            Dim tempodia As String = tempo.Substring(0, 2)
            Dim tempomes As String = tempo.Substring(2, 2)
            Dim tempoano As String = "20" & tempo.Substring(4, 2)
            Dim tempdia As String = tempodia & "-" & tempomes & "-" & tempoano
            Dim di As Date = CDate(tempdia)
            Dim df As Date = di.AddDays(30)
            expira = "O período de avaliação expira em: " & df.ToString("dd/MM/yyyy")
            Lbtempo.Text = expira
            ' The record written just above has contact flag 0, so this path tries the
            ' first-access e-mail.
            If contato = "0" Then
                If Enviar() Then
                    contato = "1"
                    ' Rewrites the record with only the contact flag set to 1, so later runs skip
                    ' the e-mail. If sending fails, the record keeps 0 and the result is Abort, so
                    ' the e-mail is retried next time.
                    result = tipo & contato & vsnova & "0" & tempo & versao
                    GravarMemoria(result, 70, 72)
                    tempo = dados.Substring(4, 6)
                    LbVerLic.Text = versao & tipotxt & hl
                    LbAddress.Text = "Número do Hardlock: " & hl
                    ShowDialog()
                Else
                    Me.DialogResult = Windows.Forms.DialogResult.Abort
                End If
            Else
                tempo = dados.Substring(4, 6)
                LbVerLic.Text = versao & tipotxt & hl
                LbAddress.Text = "Número do Hardlock: " & hl
                ShowDialog()

            End If
        Else
            ' Existing numeric record: the fields are decoded in place, with blank fallbacks only
            ' when dados is empty.
            tipo = If(dados <> Nothing, dados.Substring(0, 1), " ")
            contato = If(dados <> Nothing, dados.Substring(1, 1), " ")
            tempo = If(dados <> Nothing, dados.Substring(4, 6), "      ")
            versao = If(dados <> Nothing, dados.Substring(10, 2), "  ")
            vsnova = If(dados <> Nothing, dados.Substring(2, 1), " ")
            tipotxt = "M"
            Dim tempodia As String = tempo.Substring(0, 2)
            Dim tempomes As String = tempo.Substring(2, 2)
            Dim tempoano As String = "20" & tempo.Substring(4, 2)
            Dim tempdia As String = tempodia & "-" & tempomes & "-" & tempoano
            ' A date that cannot be parsed is ignored here, which leaves the expiry label
            ' unchanged instead of stopping the check.
            Try
                Dim di As Date = CDate(tempdia)
                Dim df As Date = di.AddDays(30)
                expira = "O período de avaliação expira em: " & df.ToString("dd/MM/yyyy")
                Lbtempo.Text = expira
            Catch ex As Exception
            End Try

            If contato = "0" Then
                If Enviar() Then
                    contato = "1"
                    Dim result As String = tipo & contato & vsnova & "0" & tempo & versao
                    GravarMemoria(result, 70, 72)
                    tempo = dados.Substring(4, 6)
                    LbVerLic.Text = versao & tipotxt & hl
                    LbAddress.Text = "Número do Hardlock: " & hl
                    ' Only an evaluation record (type 0) opens the dialog. A record already
                    ' activated as type 1 or 2 returns OK without showing the form.
                    If tipo = "0" Then
                        ShowDialog()
                    End If
                    If tipo = "1" Or tipo = "2" Then
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                    End If
                Else
                    Me.DialogResult = Windows.Forms.DialogResult.Abort
                End If
            Else
                If Not flagCNC Then
                    tempo = dados.Substring(4, 6)
                    LbVerLic.Text = versao & tipotxt & hl
                    LbAddress.Text = "Número do Hardlock: " & hl
                    If tipo = "0" Then
                        ShowDialog()
                    End If
                    If tipo = "1" Or tipo = "2" Then
                        ' An installed nVersao newer than the recorded version means an upgrade is
                        ' needed. On the first detection (upgrade flag 0), the start date is reset
                        ' to today, the flag is set to 1, and the new version is stored before the
                        ' dialog opens.
                        If nVersao > CDbl(versao) And vsnova = "0" Then
                            ' Versão após  upgrade !
                            tempo = hj
                            vsnova = "1"
                            MsgBox("Atenção: " & vbNewLine &
                                   "Para utilizar esta versão do sistema é necesário fazer um upgrade!" & vbNewLine &
                                   "Entre em contato com a nossa equipe para que possamos lhe ajudar.", MsgBoxStyle.Information)
                            Dim result As String = tipo & contato & vsnova & "0" & tempo & CStr(nVersao)
                            GravarMemoria(result, 70, 72)
                            ShowDialog()
                        ElseIf nVersao > CDbl(versao) And vsnova = "1" Then
                            ' Se já estiver rodando a versão após upgrade !
                            MsgBox("Atenção: " & vbNewLine &
                                   "Para utilizar esta versão do sistema é necesário fazer um upgrade!" & vbNewLine &
                                   "Entre em contato com a nossa equipe para que possamos lhe ajudar.", MsgBoxStyle.Information)
                            ' The flag is already 1 here, so the stored date is kept while the
                            ' version is refreshed, and the dialog is shown again.
                            Dim result As String = tipo & contato & vsnova & "0" & tempo & CStr(nVersao)
                            GravarMemoria(result, 70, 72)
                            ShowDialog()
                        Else
                            Me.DialogResult = Windows.Forms.DialogResult.OK
                        End If
                    End If
                Else
                    ' In CNC mode the "F" activation formula applies. This changes the text in the
                    ' version label and the code that btnAtivar expects.
                    tipotxt = "F"
                    LbVerLic.Text = versao & tipotxt & hl
                    LbAddress.Text = "Número do Hardlock: " & hl
                    If nVersao > CDbl(versao) And vsnova = "0" Then
                        ' Versão após  upgrade !
                        tempo = hj
                        vsnova = "1"
                        MsgBox("Atenção: " & vbNewLine &
                               "Para utilizar esta versão do sistema é necesário fazer um upgrade!" & vbNewLine &
                               "Entre em contato com a nossa equipe para que possamos lhe ajudar.", MsgBoxStyle.Information)
                        Dim result As String = tipo & contato & vsnova & "0" & tempo & CStr(nVersao)
                        GravarMemoria(result, 70, 72)
                        ShowDialog()
                    ElseIf nVersao > CDbl(versao) And vsnova = "1" Then
                        ' Se já estiver rodando a versão após upgrade !
                        MsgBox("Atenção: " & vbNewLine &
                               "Para utilizar esta versão do sistema é necesário fazer um upgrade!" & vbNewLine &
                               "Entre em contato com a nossa equipe para que possamos lhe ajudar.", MsgBoxStyle.Information)
                        ShowDialog()
                    ElseIf tipo = "1" Or tipo = "0" Then
                        MsgBox("Atenção: " & vbNewLine &
                               "Para utilizar esta versão do sistema é necesário fazer um upgrade!" & vbNewLine &
                               "Entre em contato com a nossa equipe para que possamos lhe ajudar.", MsgBoxStyle.Information)
                        ShowDialog()
                    End If
                End If
            End If
        End If
        ' The form is disposed after every path, so each VerificaLicenca call needs a new instance
        ' of the form.
        Me.Dispose()
    End Sub

    Private Sub btnAtivar_Click(sender As Object, e As EventArgs) Handles btnAtivar.Click
        Try
            LbAddress.Text = "Tentando ativação..."
            Dim ln As String = ""
            ' Re-reads the record so activation starts from the stored date and version, not from
            ' values changed earlier in this session.
            dados = LerMemoria(70, 72).ToString
            tipo = dados.Substring(0, 1)
            contato = dados.Substring(1, 1)
            tempo = dados.Substring(4, 6)
            versao = dados.Substring(10, 2)
            vsnova = dados.Substring(2, 1)

            ' The expected code is built from each hardlock digit after the first. Each digit
            ' becomes digit×18 plus 12 for "M", or plus 13 for "F"; for example, 3 becomes 66 in
            ' "M". The pieces are joined, divided by the version and by 8, rounded to an Integer
            ' and padded to seven digits.
            Select Case tipotxt
                Case "M"
                    Dim msg = hl.Substring(1, hl.Length - 1)
                    Dim caractere As String
                    For i As Integer = 0 To msg.Length - 1
                        caractere = msg.Chars(i)
                        ln = ln & CStr(CInt(caractere) * 18 + 12)
                    Next
                    ' A non-digit character, a zero version, or a quotient too large for Integer
                    ' throws here. The Catch below then reports that activation failed.
                    Dim dividendo As Integer = ln / versao / 8
                    ln = dividendo.ToString("0000000")
                    ' Typed text that is not numeric also throws and ends in the failure message.
                    ' A wrong number only shows "Senha incorreta!" and leaves the form open for
                    ' another try.
                    If CInt(TextBox1.Text) = ln Then
                        tipo = "1"
                        contato = "1"
                        vsnova = "0"
                        ' Activation keeps the stored date and version but sets type 1 and clears
                        ' the upgrade flag. This lets VerificaLicenca return OK on later runs.
                        Dim result As String = tipo & contato & vsnova & "0" & tempo & versao
                        GravarMemoria(result, 70, 72)
                        MsgBox("CyneVex Marceneiro | Ativação bem sucedida!", MsgBoxStyle.Information)
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                    Else
                        MsgBox("Senha incorreta!", MsgBoxStyle.Critical)
                    End If

                Case "F"
                    Dim msg = hl.Substring(1, hl.Length - 1)
                    Dim caractere As String
                    For i As Integer = 0 To msg.Length - 1
                        caractere = msg.Chars(i)
                        ln = ln & CStr(CInt(caractere) * 18 + 13)
                    Next
                    Dim dividendo As Integer = ln / versao / 8
                    ln = dividendo.ToString("0000000")
                    If CInt(TextBox1.Text) = ln Then
                        tipo = "2"
                        contato = "1"
                        vsnova = "0"
                        Dim result As String = tipo & contato & vsnova & "0" & tempo & versao
                        GravarMemoria(result, 70, 72)
                        MsgBox("CyneVex CNC | Ativação bem sucedida!", MsgBoxStyle.Information)
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                    Else
                        MsgBox("Senha incorreta!", MsgBoxStyle.Critical)
                    End If

            End Select


        Catch ex As Exception
            MsgBox("Falha na ativação!", MsgBoxStyle.Critical)
            ' Only CNC mode closes the form on failure. Otherwise the user can try again.
            If flagCNC Then
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub btnContinuar_Click(sender As Object, e As EventArgs) Handles btnContinuar.Click
        Dim tempodia As String = tempo.Substring(0, 2)
        Dim tempomes As String = tempo.Substring(2, 2)
        Dim tempoano As String = "20" & tempo.Substring(4, 2)
        Dim tempdia As String = tempodia & "-" & tempomes & "-" & tempoano
        Dim di As Date = CDate(tempdia)
        Dim df As Date = di.AddDays(30)


        ' The comparison is inclusive, so use is still allowed on day 30. A start date of
        ' 05/03/2024 allows continuing through 04/04/2024.
        If Date.Compare(Date.Today, df) <= 0 Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            ' After the expiry notice closes, the result is Abort.
            Dim formx As New FrmExpired
            formx.ShowDialog()
            Me.DialogResult = Windows.Forms.DialogResult.Abort
        End If

    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim linkurl As String
        linkurl = "http://www.fornecedor.example/solicitar-senha"
        ' Chrome is tried at its fixed install path, with Internet Explorer as the fallback. A
        ' failure to launch only shows a message.
        If File.Exists("C:\Program Files (x86)\Google\Chrome\Application\chrome.exe") Then
            Try
                Shell("C:\Program Files (x86)\Google\Chrome\Application\chrome.exe " & linkurl, AppWinStyle.NormalFocus)
            Catch ex As Exception
                MsgBox("Seu navegador não está permitindo a conexão com " & linkurl)
            End Try
        Else
            Try
                Shell("C:\Program Files\Internet Explorer\IEXPLORE.exe " & linkurl, AppWinStyle.NormalFocus)
            Catch ex As Exception
                MsgBox("Seu navegador não está permitindo a conexão com " & linkurl)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the SMTP send finishes without an exception. The callers then mark
    ''' the contact flag as done.
    ''' </summary>
    Function Enviar() As Boolean
        Dim OK As Boolean = False
        Try
            'Login do servidor
            Dim para As String = "suporte@fornecedor.example"
            Dim para_um As String = "comercial@fornecedor.example"
            Dim serv As String = "smtp.fornecedor.example"
            Dim dmsacc As String = "contato@fornecedor.example"
            Dim dmspass As String = "<SMTP_PASSWORD>"
            Dim mailsend As New MailMessage
            mailsend.From = New MailAddress("<" & dmsacc & ">")
            mailsend.To.Add(New MailAddress("<" & para_um & ">"))
            mailsend.CC.Add(New MailAddress("<" & para & ">"))
            mailsend.Priority = MailPriority.Normal
            mailsend.IsBodyHtml = False
            mailsend.Subject = "Primeiro acesso - CyneVex Marceneiro"
            ' The body carries the hardlock number and the send date, so the recipients can tell
            ' which installation made its first access.
            mailsend.Body = "Dados da licença CyneVex " & vbNewLine & vbNewLine &
                            "Hardlock: " & hl & vbNewLine & vbNewLine &
                            "Acesso - CyneVex Marceneiro" & vbNewLine & Date.Now.ToString("dd/MM/yyyy") & ""

            ' Subject and body use ISO-8859-1 so the accented Portuguese text reaches the mail
            ' server encoded the same way.
            mailsend.SubjectEncoding = System.Text.Encoding.GetEncoding("ISO-8859-1")
            mailsend.BodyEncoding = System.Text.Encoding.GetEncoding("ISO-8859-1")
            Dim mailclient As New SmtpClient(serv, "587")
            mailclient.UseDefaultCredentials = False
            mailclient.Credentials = New System.Net.NetworkCredential(dmsacc, dmspass)
            mailclient.Host = serv
            mailclient.Port = 587
            ' The connection uses port 587 with SSL and a 10-second timeout. A slow server makes
            ' the send fail, and the method returns False instead of hanging.
            mailclient.EnableSsl = True
            mailclient.Timeout = 10000
            mailclient.Send(mailsend)
            OK = True
        Catch ex As Exception
            OK = False
        End Try
        Return OK



    End Function


End Class
