' フォーカス時に背景色を変える入力コントロール（frmMain.Designer.vb が使う）

Namespace GarrolioTextBoxEx
    ''' <summary>
    ''' Swaps BackColor on focus changes: OnEnter sets OnBackColor and OnLeave sets OutBackColor.
    ''' Each sets the colour before calling the base, so the form's Enter and Leave handlers already
    ''' see the new colour. A designer-set BackColor is replaced by OutBackColor on the first Leave.
    ''' </summary>
    Public Class GarrolioTextBoxEx
        Inherits TextBox

        ' フォーカスがある間の背景色
        Public Property OnBackColor As Color = Color.LemonChiffon
        ' フォーカスが離れた後の背景色
        Public Property OutBackColor As Color = Color.White

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            Me.BackColor = Me.OnBackColor
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            Me.BackColor = Me.OutBackColor
            MyBase.OnLeave(e)
        End Sub
    End Class
End Namespace

Namespace GarrolioCombBoxEx
    ''' <summary>
    ''' Same focus colouring as the text box above, applied to a ComboBox.
    ''' </summary>
    Public Class GarrolioComboBoxEx
        Inherits ComboBox

        ' フォーカスがある間の背景色
        Public Property OnBackColor As Color = Color.LemonChiffon
        ' フォーカスが離れた後の背景色
        Public Property OutBackColor As Color = Color.White

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            Me.BackColor = Me.OnBackColor
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            Me.BackColor = Me.OutBackColor
            MyBase.OnLeave(e)
        End Sub
    End Class
End Namespace

Namespace GarrolioDateTimePicker
    ''' <summary>
    ''' Adds nothing to DateTimePicker.
    ''' </summary>
    Public Class GarrolioDateTimePicker
        Inherits DateTimePicker
    End Class
End Namespace
