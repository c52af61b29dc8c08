Partial Public Class FrmTagedScan
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Page head of the stock-check print (file 1, opened by P80col): company, the report name
    ''' with the scan choice, and the column heads in the widths P80col prints its rows in.
    ''' </summary>
    Private Sub CompanyHead()
        Dim Txt As String = "ALL"
        If RadioScan.Checked = True Then
            Txt = "SCANED"
        ElseIf RadioWoScan.Checked = True Then
            Txt = "WITHOUT SCANED"
        End If
        PrintLine(1, Chr(27) & Chr(14) & Trim(COM))
        PrintLine(1, Chr(27) & Chr(18) & "STOCK CHECK [" & Txt & "]   Date: " & Format(Now, "dd/MMM/yyyy hh:mm tt"))
        PrintLine(1, Chr(27) & Chr(15))
        PrintLine(1, "-----------------------------------------------------------------------------------------------------------------------------------------")
        PrintLine(1, LSet("PRODUCT", 22) & Space(1) & LSet("SUB PRODUCT", 30) & Space(1) & LSet("DATE", 10) & Space(1) & LSet("TAG ID", 15) & Space(1) & RSet("PIECES", 10) & Space(1) & RSet("GRS WEIGHT", 14) & Space(1) & RSet("NET WEIGHT", 14) & Space(1) & RSet("RATE ID", 14))
        PrintLine(1, "-----------------------------------------------------------------------------------------------------------------------------------------")
    End Sub
End Class
