''' <summary>
''' The names of the focus colour patterns that the screens' BackColorSk takes (0, the colour of a
''' field that has lost the focus), as FrmOtherIssue passes them.
''' </summary>
Public Class BL
    Public Enum BackColor
        LostFocus = 0
    End Enum
End Class

''' <summary>
''' The ways FillComboBox1 lists a combo (its StringValue): 1 reads the code after the backtick as
''' a number, as the screens that pass 1 do.
''' </summary>
Public Enum E_Combo
    ComboWithCodeWithName = 1
End Enum
