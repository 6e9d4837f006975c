' Declares a Windows Forms form that holds text boxes, labels, a tab page and buttons as
' WithEvents fields, and runs one routine when the form loads. The code-entry boxes come in sets
' of three per index, a LeftCodeBox, a CodeBox and a PrevCodeBox, declared from index 10 down to
' 1. Because the fields are Friend, other code in the same assembly can read and change these
' controls directly. The Load handler calls CarregaVariaveis with no arguments, so whatever that
' routine sets up is ready before the form first appears.
Partial Public Class DataEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents means that when a control is assigned to one of these fields, any Handles clauses
    ''' naming that field are attached to the new control, and they are detached from the previous
    ''' one.
    ''' </summary>
    Friend WithEvents TextBox354 As System.Windows.Forms.TextBox
    Friend WithEvents Label446 As System.Windows.Forms.Label
    Friend WithEvents TextBox355 As System.Windows.Forms.TextBox
    Friend WithEvents Label447 As System.Windows.Forms.Label
    Friend WithEvents Label448 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label484 As System.Windows.Forms.Label
    Friend WithEvents Label483 As System.Windows.Forms.Label
    Friend WithEvents Label482 As System.Windows.Forms.Label
    ''' <summary>
    ''' Each index gets a LeftCodeBox, a CodeBox and a PrevCodeBox together with two or three
    ''' labels, so code that works on index N must use the three boxes with the same number; for
    ''' example, index 10 uses LeftCodeBox10, CodeBox10 and PrevCodeBox10.
    ''' </summary>
    Friend WithEvents LeftCodeBox10 As System.Windows.Forms.TextBox
    Friend WithEvents CodeBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label479 As System.Windows.Forms.Label
    Friend WithEvents PrevCodeBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label480 As System.Windows.Forms.Label
    Friend WithEvents Label481 As System.Windows.Forms.Label
    Friend WithEvents LeftCodeBox9 As System.Windows.Forms.TextBox
    Friend WithEvents CodeBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label476 As System.Windows.Forms.Label
    Friend WithEvents PrevCodeBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label477 As System.Windows.Forms.Label
    Friend WithEvents Label478 As System.Windows.Forms.Label
    Friend WithEvents LeftCodeBox8 As System.Windows.Forms.TextBox
    Friend WithEvents CodeBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label473 As System.Windows.Forms.Label
    Friend WithEvents PrevCodeBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label474 As System.Windows.Forms.Label
    Friend WithEvents Label475 As System.Windows.Forms.Label
    Friend WithEvents LeftCodeBox7 As System.Windows.Forms.TextBox
    Friend WithEvents CodeBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label470 As System.Windows.Forms.Label
    Friend WithEvents PrevCodeBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label471 As System.Windows.Forms.Label
    Friend WithEvents Label472 As System.Windows.Forms.Label
    Friend WithEvents LeftCodeBox6 As System.Windows.Forms.TextBox
    Friend WithEvents CodeBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label467 As System.Windows.Forms.Label
    Friend WithEvents PrevCodeBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label468 As System.Windows.Forms.Label
    Friend WithEvents Label469 As System.Windows.Forms.Label
    Friend WithEvents LeftCodeBox5 As System.Windows.Forms.TextBox
    Friend WithEvents CodeBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label458 As System.Windows.Forms.Label
    Friend WithEvents PrevCodeBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label460 As System.Windows.Forms.Label
    Friend WithEvents Label462 As System.Windows.Forms.Label
    Friend WithEvents LeftCodeBox4 As System.Windows.Forms.TextBox
    Friend WithEvents CodeBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label455 As System.Windows.Forms.Label
    Friend WithEvents PrevCodeBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label456 As System.Windows.Forms.Label
    Friend WithEvents Label457 As System.Windows.Forms.Label
    Friend WithEvents LeftCodeBox3 As System.Windows.Forms.TextBox
    Friend WithEvents CodeBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label452 As System.Windows.Forms.Label
    Friend WithEvents PrevCodeBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label453 As System.Windows.Forms.Label
    Friend WithEvents Label454 As System.Windows.Forms.Label
    Friend WithEvents LeftCodeBox2 As System.Windows.Forms.TextBox
    Friend WithEvents CodeBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label449 As System.Windows.Forms.Label
    Friend WithEvents PrevCodeBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label450 As System.Windows.Forms.Label
    Friend WithEvents Label451 As System.Windows.Forms.Label
    ''' <summary>
    ''' Index 1 is the last set, and its labels are declared in a different order from the other
    ''' sets, so the label numbers cannot be used to find a set's boxes.
    ''' </summary>
    Friend WithEvents LeftCodeBox1 As System.Windows.Forms.TextBox
    Friend WithEvents CodeBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label466 As System.Windows.Forms.Label
    Friend WithEvents Label465 As System.Windows.Forms.Label
    Friend WithEvents Label464 As System.Windows.Forms.Label
    Friend WithEvents Label459 As System.Windows.Forms.Label
    Friend WithEvents PrevCodeBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label461 As System.Windows.Forms.Label
    Friend WithEvents Label463 As System.Windows.Forms.Label
    ''' <summary>
    ''' Only these four buttons are declared here, and none of them has a handler in this class.
    ''' </summary>
    Friend WithEvents Button68 As System.Windows.Forms.Button
    Friend WithEvents Button67 As System.Windows.Forms.Button
    Friend WithEvents Button66 As System.Windows.Forms.Button
    Friend WithEvents Button65 As System.Windows.Forms.Button

    ''' <summary>
    ''' Handles MyBase.Load binds this method to the form's Load event whatever the method is
    ''' called, so renaming it is harmless, but removing the clause stops it from running. Load
    ''' fires once, before the form is first shown.
    ''' </summary>
    Private Sub aju2012_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Any exception from this call is raised during Load, before the form has been displayed.
        CarregaVariaveis()
    End Sub
End Class
