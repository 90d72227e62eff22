' Stand-ins for the maker's two control libraries that frmMain's search bar uses.

Namespace WakoCombBoxEx

    ''' <summary>
    ''' A ComboBox whose back colour is OnBackColor while it has the focus and OutBackColor after.
    ''' </summary>
    Public Class WakoComboBoxEx
        Inherits ComboBox

        Public Property OnBackColor As Color
        Public Property OutBackColor As Color

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            Me.BackColor = OnBackColor
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            Me.BackColor = OutBackColor
            MyBase.OnLeave(e)
        End Sub

    End Class

End Namespace

Namespace WakoDateTimePicker

    Public Class WakoDateTimePicker
        Inherits DateTimePicker
    End Class

End Namespace
