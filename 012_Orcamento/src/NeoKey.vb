Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Module NeoKey
    ''' <summary>
    ''' Mirrors the parameter block the hardlock library fills in. With sequential layout and Ansi
    ''' marshalling, each Char travels as one byte, so the fields make 1+1+1+8+2+1+2 = 16 bytes in
    ''' this order. Reordering or resizing them would misalign what the library writes.
    ''' </summary>
    <Serializable()> _
    <StructLayout(LayoutKind.Sequential)> _
    Structure LicenseParameters
        Dim Enable As Char
        Dim SingleInstance As Char
        Dim Netusers As Char
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=8)> _
        Dim ExpireDate() As Char
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=2)> _
        Dim Counter() As Char
        Dim ID As Char
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=2)> _
        Dim Reserved() As Char
    End Structure

    ''' <summary>
    ''' Single entry point to the hardlock library: cmd selects the operation (the routines below
    ''' use 1, 2, 3 and 7), and strings go as ANSI buffers. A return of 0 means success, and -2000
    ''' and -2001 are handled as an expired license.
    ''' </summary>
    Public Declare Ansi Function NeoKeyCall Lib "NeoKey\dmsorca64.dll" (ByVal cmd As Integer, ByVal param1 As String, ByVal size1 As Integer, ByVal param2 As String, ByVal size2 As Integer, ByVal param3 As String, ByVal size3 As Integer, ByRef param As NeoKey.LicenseParameters) As Short

    Public Declare Ansi Function NeoKey_GetLicense Lib "NeoKey\dmsorca64.dll" (ByVal ID As Char, ByRef Enable As Char, ByRef SingleInstance As Char, ByRef NetUsers As Char, ByRef ExpireDate() As Char, ByRef Counter As Integer) As Short

    ''' <summary>
    ''' Login disables it when authentication fails, which stops further periodic checks.
    ''' </summary>
    Public t As Timer = New Timer 'Definção do intervalo de verificações da licença

    Friend _
      dados As String = Nothing _
    , hl As String = Nothing _
    , tempo As String = Nothing _
    , tipo As String = Nothing _
    , tipotxt As String = Nothing _
    , versao As String = Nothing _
    , contato As String = Nothing _
    , vsnova As String = Nothing 'Informação sobre o software
    Public expira As String
    Private sincbytes() As Byte
    Private Function UnicodeBytesToString(ByVal bytes As Byte()) As String
        Return System.Text.Encoding.Unicode.GetString(bytes)
    End Function

    ''' <summary>
    ''' Checks that the hardlock is present with command 7, then asks NeoKey_GetLicense for the
    ''' license and, on success, fills DataExpire. Returns False only when the presence check fails;
    ''' it returns True even if the license query fails.
    ''' </summary>
    Friend Function LerLicenca() As Boolean

        Dim retValue, i As Integer, LSpar As LicenseParameters, dataV As Object = Nothing

        LSpar.ID = Chr(0)
        ' Lets pending window messages run before the blocking library call.
        Application.DoEvents() 'para não travar a tela
        retValue = NeoKeyCall(7, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, LSpar) 'analisa se a chave está presente e quanta memória ela possui
        If retValue <> 0 Then
            ' Expired-license codes launch NeoKeyUpdate.exe from the NeoKey folder when it exists;
            ' every other code is shown as a generic read error.
            If retValue = -2000 Or retValue = -2001 Then
                MsgBox("O Período de licença expirou! " & vbCrLf & "Solicite uma nova senha em nosso site: " & "www.empresa.example/solicitar-senha", vbOKOnly + vbInformation)
                If File.Exists(mpath & "NeoKey\NeoKeyUpdate.exe") Then
                    Process.Start(mpath & "NeoKey\NeoKeyUpdate.exe")
                End If
            Else
                MsgBox("Erro " & retValue & vbCrLf & "durante a leitura do hardlock!", vbOKOnly + vbCritical, "Ler Licença")
            End If
            Return False
        Else
            Dim Enable As Char, SingleInstance As Char, NetUsers As Char, ExpireDate As Char(), Counter As Integer
            If NeoKey_GetLicense(LSpar.ID, Enable, SingleInstance, NetUsers, ExpireDate, Counter) = 0 Then
                ' Builds the date from the character codes of the first three ExpireDate slots,
                ' each written as two digits. For example, codes 5, 12 and 30 give "05/12/30",
                ' which CDate parses with the current culture before it is reformatted as
                ' dd/MM/yyyy.
                dataV = Asc(LSpar.ExpireDate(0)).ToString("d2") & _
                    "/" & Asc(LSpar.ExpireDate(1)).ToString("d2") & _
                    "/" & Asc(LSpar.ExpireDate(2)).ToString("d2")
                If IsDBNull(dataV) = False Then
                    DataExpire = CDate(dataV).ToString("dd/MM/yyyy")
                End If
            End If

            Return True
        End If

    End Function

    ''' <summary>
    ''' Returns 32 when the first processor's registry Identifier contains "x86", and 64 for
    ''' anything else.
    ''' </summary>
    Function PegarBits_32_ou_64() As Integer

        'Pega a quantidade de bits do computador
        Dim r As RegistryKey = Registry.LocalMachine.OpenSubKey("Hardware\Description\System\CentralProcessor\0")
        If r.GetValue("Identifier").ToString.Contains("x86") Then
            Return 32
        Else
            Return 64
        End If

    End Function

    ''' <summary>
    ''' Sends the challenge with command 1 and returns the string as the call leaves it, or "" on
    ''' any error. A Declare statement lets the library's changes to a ByVal string flow back, so
    ''' Desafio can come back holding the library's response.
    ''' </summary>
    Friend Function Login(ByVal Desafio As String) As String
        ' 0x01 -> ENCRYPT
        ' 0x02 -> DECRYPT
        ' 0x07 -> READ LICENCE PARAMETERS

        Dim ID As Integer, retValue As Integer, param As LicenseParameters
        param.ID = Chr(0)
        param.Enable = Chr(0)
        Application.DoEvents()

        'Esta função faz a autenticação das duas chaves pelos segmentos com valores desafiadores
        retValue = NeoKeyCall(1, Desafio, Desafio.Length, 0, 0, 0, 0, param)

        If retValue <> 0 Then
            t.Enabled = False
            If retValue = -2000 Or retValue = -2001 Then
                MsgBox("O Período de licença expirou! " & vbCrLf & "Solicite uma nova senha em nosso site: " & "www.empresa.example/solicitar-senha", vbInformation + vbOKOnly)
                If File.Exists(mpath & "NeoKey\NeoKeyUpdate.exe") Then
                    Process.Start(mpath & "NeoKey\NeoKeyUpdate.exe")
                End If
            Else
                MsgBox("Erro " & retValue & vbCrLf & "Hardlock não detectado!", vbOKOnly + vbCritical, "Login")
            End If
            Return ""
        Else
            ' ChamaHardlock compares this returned buffer with its expected reply.
            Return Desafio
        End If
    End Function

    ''' <summary>
    ''' Reads memory segments Inicio through Fim with command 3, each into a four-character buffer
    ''' that the library overwrites, and joins them. For example, Inicio 0 and Fim 2 give three
    ''' reads and a 12-character string.
    ''' </summary>
    Friend Function LerHardelock(ByVal Inicio As Integer, ByVal Fim As Integer) As String
        '   0x00 -> GENERATE CHALLENGE
        '   0x01 -> ENCRYPT
        '   0x02 -> DECRYPT
        '   0x03 -> READ MEMORY
        '   0x04 -> WRITE MEMORY
        '   0x05 -> DEBIT
        '   0x06 -> CREDIT
        'Lê os dados do chip e retorna com uma string
        Dim LSpar As LicenseParameters, data As String = Nothing, retValue As Integer
        LSpar.ID = Chr(0)
        For i = Inicio To Fim
            Dim msg As String = "xxxx"
            retValue = NeoKeyCall(3, msg, i, Nothing, Nothing, Nothing, Nothing, LSpar)
            If retValue <> 0 Then
                'A função retornou um erro.

                If retValue = -2000 Or retValue = -2001 Then
                    MsgBox("O Período de licença expirou! " & vbCrLf & "Solicite uma nova senha em nosso site: " & "www.empresa.example/solicitar-senha", vbInformation + vbOKOnly)
                    If File.Exists(mpath & "NeoKey\NeoKeyUpdate.exe") Then
                        Process.Start(mpath & "NeoKey\NeoKeyUpdate.exe")
                    End If
                Else
                    MsgBox("Erro " & retValue & vbCrLf & "durante a leitura do hardlock!", vbOKOnly + vbCritical, "Hardlock")
                End If
                ' An error discards what was gathered so far, but the loop goes on, so the result
                ' then starts with the failing segment's buffer.
                data = Nothing
            End If
            data &= msg
        Next
        Return data
    End Function

    ''' <summary>
    ''' Performs the same reads, error handling and concatenation as LerHardelock; only the message
    ''' box title differs.
    ''' </summary>
    Friend Function LerMemoria(ByVal Inicio As Integer, ByVal Fim As Integer) As String
        '   0x00 -> GENERATE CHALLENGE
        '   0x01 -> ENCRYPT
        '   0x02 -> DECRYPT
        '   0x03 -> READ MEMORY
        '   0x04 -> WRITE MEMORY
        '   0x05 -> DEBIT
        '   0x06 -> CREDIT
        'Lê os dados do chip e retorna com uma string
        Dim LSpar As LicenseParameters, data As String = Nothing, retValue As Integer
        LSpar.ID = Chr(0)
        For i = Inicio To Fim
            Dim msg As String = "xxxx"
            retValue = NeoKeyCall(3, msg, i, Nothing, Nothing, Nothing, Nothing, LSpar)
            If retValue <> 0 Then
                'A função retornou um erro.

                If retValue = -2000 Or retValue = -2001 Then
                    MsgBox("O Período de licença expirou! " & vbCrLf & "Solicite uma nova senha em nosso site: " & "www.empresa.example/solicitar-senha", vbInformation + vbOKOnly)
                    If File.Exists(mpath & "NeoKey\NeoKeyUpdate.exe") Then
                        Process.Start(mpath & "NeoKey\NeoKeyUpdate.exe")
                    End If
                Else
                    MsgBox("Erro " & retValue & vbCrLf & "durante a leitura do hardlock!", vbOKOnly + vbCritical, "Memory")
                End If
                data = Nothing
            End If
            data &= msg
        Next
        Return data
    End Function

    ''' <summary>
    ''' Writes dados four characters at a time, each segment receiving the next slice. For example,
    ''' with Inicio 5, Fim 6 and "ABCDEFGH", segment 5 gets "ABCD" and segment 6 gets "EFGH"; a
    ''' short dados leaves shorter or empty slices for the last segments.
    ''' </summary>
    Friend Sub GravarMemoria(ByRef dados As String, ByVal Inicio As Integer, ByVal Fim As Integer)

        Dim demi As String, pos As Integer, LSpar As LicenseParameters
        LSpar.ID = Chr(0)
        pos = 1 'Posição inicial dos dados a serem gravados
        'preenchendo a variável com N segmentos de acordo com o parâmetro segments
        For i = Inicio To Fim
            demi = Mid(dados, pos, 4)
            ' Any nonzero return counts as failure; the message is shown and the remaining
            ' segments are still written.
            If NeoKeyCall(2, demi, i, 0, 0, 0, 0, LSpar) Then
                MsgBox("Erro, durante a gravação.")
            End If
            pos += 4
        Next
    End Sub

    ''' <summary>
    ''' Kills every running process whose name, given without the .exe extension, matches nome; if
    ''' nothing matches, it does nothing.
    ''' </summary>
    Public Sub ExitProgram(ByVal nome As String)

        'Finalizar processos abertos. Ex: ExitProgram("ApplicationFrameHost")

        Dim Proc() As Process

        Proc = Process.GetProcessesByName(nome)

        For Each ProcSel As Process In Proc

            ProcSel.Kill()

        Next


    End Sub

    ''' <summary>
    ''' Authenticates the key by sending a fixed 16-character challenge through Login and requiring
    ''' an exact 16-character reply. Because Login returns "" on error, a failed call ends here with
    ''' this message, after Login's own message.
    ''' </summary>
    Public Function ChamaHardlock() As Boolean

        If Login(Chr(36) & Chr(37) & _
         Chr(74) & Chr(107) & Chr(33) & Chr(35) & Chr(97) & Chr(65) & _
         Chr(101) & Chr(68) & Chr(67) & Chr(70) & Chr(42) & Chr(120) & _
         Chr(53) & Chr(43)) = Chr(53) & Chr(33) & Chr(104) & _
         Chr(72) & Chr(56) & Chr(106) & Chr(79) & Chr(35) & Chr(48) & _
         Chr(72) & Chr(37) & Chr(42) & Chr(47) & Chr(88) & _
         Chr(74) & Chr(36) Then

            Return True
        Else
            MsgBox("Erro de acesso ao Hardllock!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            Return False
        End If
    End Function

    Public Sub IdentificarHL()

    End Sub

    ''' <summary>
    ''' Has the event-handler signature; it reruns the license check and ignores the result.
    ''' </summary>
    Private Sub TimerOnTick(ByVal sender As Object, ByVal e As EventArgs)
        LerLicenca()
    End Sub

    ''' <summary>
    ''' Tries the license check a second time when the first one fails; the second result is
    ''' discarded, so the caller only sees the message boxes.
    ''' </summary>
    Friend Sub LeituraHardlock()
        If LerLicenca() = False Then
            LerLicenca()
        End If
    End Sub


End Module
