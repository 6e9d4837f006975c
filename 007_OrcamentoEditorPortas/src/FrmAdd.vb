''' <summary>
''' Shows a dialog where the user picks one of three categories with radio buttons and browses for
''' an image file, plus a drawing file for the third category. A caller sets tipo before showing the
''' form so Load checks the matching button. Every radio change runs GetRdTipos, which writes tipo
''' back and shows or hides the drawing and value controls. Both browse buttons share one
''' OpenFileDialog, and the flags tell FileOk whether to store the chosen path in imgLoc or dwgloc.
''' </summary>
Public Class FrmAdd
    Public imgLoc As String
    Public dwgloc As String
    Public tipo As Integer = 0
    Dim flagImg As Boolean = False
    Dim flagDwg As Boolean = False
    Private Sub FrmAdd_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Select Case Me.tipo
            Case 0
                RdComum.Checked = True
            Case 1
                RdVidro.Checked = True
            Case 2
                RdEspecial.Checked = True
            ' Any other tipo leaves the radio buttons as designed.
            Case Else
                Return
        End Select
    End Sub
    Private Sub btnProcurar_Click(sender As Object, e As EventArgs) Handles btnProcurar.Click
        flagImg = True
        ' The other flag is cleared because a cancelled dialog leaves its own flag set.
        flagDwg = False
        OpenFileDialog1.Filter = "(Image Files)|*.jpg;*.png;*.bmp;*.gif;*.ico|Jpg, | *.jpg|Png, | *.png|Bmp, | *.bmp|Gif, | *.gif|Ico | *.ico"
        OpenFileDialog1.ShowDialog()
    End Sub

    Private Sub btnProcurarDwg_Click(sender As Object, e As EventArgs) Handles btnProcurarDwg.Click
        flagDwg = True
        flagImg = False
        OpenFileDialog1.Filter = "(AutoCAD Drawing Files)|*.dwg;|dwg, | *.dwg"
        OpenFileDialog1.ShowDialog()
    End Sub
    ''' <summary>
    ''' Fires only when a file is confirmed, so cancelling keeps earlier paths.
    ''' </summary>
    Private Sub OpenFileDialog1_FileOk(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        If flagImg Then
            imgLoc = OpenFileDialog1.FileName
            txtImg.Text = imgLoc
            flagImg = False
        ElseIf flagDwg Then
            dwgloc = OpenFileDialog1.FileName
            txtDwg.Text = dwgloc
            flagDwg = False
        End If
    End Sub
    ''' <summary>
    ''' Comum hides the drawing and value fields, Vidro shows only the value, and Especial shows
    ''' both.
    ''' </summary>
    Public Sub GetRdTipos()
        If Me.RdComum.Checked Then
            Me.tipo = 0
            txtDwg.Visible = False
            btnProcurarDwg.Visible = False
            Label4.Visible = False
            Label5.Visible = False
            txtValor.Visible = False
        ElseIf Me.RdVidro.Checked Then
            Me.tipo = 1
            txtDwg.Visible = False
            btnProcurarDwg.Visible = False
            Label4.Visible = False
            Label5.Visible = True
            txtValor.Visible = True
        ElseIf Me.RdEspecial.Checked Then
            Me.tipo = 2
            txtDwg.Visible = True
            btnProcurarDwg.Visible = True
            Label4.Visible = True
            Label5.Visible = True
            txtValor.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Both the button losing the check and the one gaining it raise this event, and each call
    ''' reads the same final state.
    ''' </summary>
    Private Sub RdComum_CheckedChanged(sender As Object, e As EventArgs) Handles RdComum.CheckedChanged
        GetRdTipos()
    End Sub

    Private Sub RdVidro_CheckedChanged(sender As Object, e As EventArgs) Handles RdVidro.CheckedChanged
        GetRdTipos()
    End Sub

    Private Sub RdEspecial_CheckedChanged(sender As Object, e As EventArgs) Handles RdEspecial.CheckedChanged
        GetRdTipos()
    End Sub
End Class
