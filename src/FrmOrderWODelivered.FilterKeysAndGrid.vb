' Drives Enter-key movement through the filter controls and shows the current grid row's customer
' details in a list view. Enter on any of the three radio buttons moves focus to the from-date
' picker, then to the to-date picker, then to cboMetal, so the filters can be filled in without
' the mouse. When the grid's row changes or the grid is clicked, the row's TCusCode is looked up
' in Customer. The customer's name becomes the list view's only column header, and each non-blank
' address or contact field becomes one item. Only the row-change path checks ViewState first.
Partial Public Class FrmOrderWODelivered
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the back colour of whatever object is passed, resolved late-bound at run time, so the
    ''' object must expose a backcolor property: Pattern 1 gives yellow, 2 a light peach (255, 224,
    ''' 192), and any other value, such as 0 or 3, gives white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Yellow
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.FromArgb(255, 224, 192)
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        ' Only Enter moves focus; every other key is left to the date picker.
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub


    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            cboMetal.Focus()
        End If
    End Sub

    ''' <summary>
    ''' All three status radio buttons send focus to the same place, so whichever option is chosen,
    ''' Enter starts the date-range entry.
    ''' </summary>
    Private Sub RadioAll_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioAll.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        End If
    End Sub

    Private Sub RadioDelivered_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioDelivered.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        End If
    End Sub

    Private Sub RadioWODelivered_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioWODelivered.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        End If
    End Sub


    Private Sub Msf_RowColChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Msf.RowColChange
        Dim Add As String
        Dim Rs As SqlClient.SqlDataReader
        Add = ""

        ' While ViewState is False, row changes leave the list view exactly as it was.
        If ViewState = False Then
            Exit Sub
        End If

        With Msf
            ' A grid with a row count of one or less is treated as having no row to read.
            If .Rows.Count <= 1 Then Exit Sub
            ' Val turns blank or non-numeric text into 0, so such rows skip the lookup: "" gives 0
            ' and is skipped, while " 105 " gives 105 and is queried.
            If Val(Trim(.Item(.Row, "TCusCode") & "")) > 0 Then
                LstName.Items.Clear()
                ' Items.Clear removes only the items, while Clear also drops the columns, so the
                ' previous customer's name header does not linger.
                LstName.Clear()
                Rs = SKDATA("select * from Customer where cuscode=" & Val(Trim(Msf.Item(Msf.Row, "TCusCode") & "")) & "", MainCon)
                r = 0
                Do While Rs.Read = True
                    ' Because the list is wiped on each pass, if several Customer rows matched,
                    ' only the last one read stays on screen.
                    LstName.Clear()
                    ' A single 500-pixel column whose header is the customer name; a null name
                    ' yields an empty header.
                    LstName.Columns.Add(IIf(Rs.Item("cusname") & "" = "", "", Rs.Item("cusname")), 500, HorizontalAlignment.Left)
                    Add = ""
                    ' Appending "" turns a DBNull into an empty string, so null and empty fields
                    ' are tested alike, and trimmed blanks add no item, which keeps empty lines
                    ' out of the list.
                    Add = IIf(Rs.Item("sof") & "" = "", "", Rs.Item("sof"))
                    If Trim(Add) <> "" Then LstName.Items.Add(Trim(Add))
                    Add = ""
                    Add = IIf(Rs.Item("cof") & "" = "", "", Rs.Item("cof"))
                    If Trim(Add) <> "" Then LstName.Items.Add(Trim(Add))
                    Add = ""
                    Add = IIf(Rs.Item("doorno") & "" = "", "", Rs.Item("doorno"))
                    If Trim(Add) <> "" Then LstName.Items.Add(Trim(Add))
                    Add = ""
                    Add = IIf(Rs.Item("add1") & "" = "", "", Rs.Item("add1"))
                    If Trim(Add) <> "" Then LstName.Items.Add(Trim(Add))
                    Add = ""
                    Add = IIf(Rs.Item("add2") & "" = "", "", Rs.Item("add2"))
                    If Trim(Add) <> "" Then LstName.Items.Add(Trim(Add))
                    Add = ""
                    Add = IIf(Rs.Item("add3") & "" = "", "", Rs.Item("add3"))
                    If Trim(Add) <> "" Then LstName.Items.Add(Trim(Add))
                    Add = ""
                    Add = IIf(Rs.Item("area") & "" = "", "", Rs.Item("area"))
                    If Trim(Add) <> "" Then LstName.Items.Add(Trim(Add))
                    Add = ""
                    ' City and pincode share one line, separated by three spaces. When both are
                    ' blank the trimmed text is empty and nothing is added; when only the city is
                    ' present, Trim drops the trailing spaces.
                    Add = IIf(Rs.Item("city") & "" = "", "", Rs.Item("city")) & "   " & IIf(Rs.Item("pincode") & "" = "", "", Rs.Item("pincode"))
                    If Trim(Add) <> "" Then LstName.Items.Add(Trim(Add))
                    Add = ""
                    Add = IIf(Rs.Item("phone") & "" = "", "", Rs.Item("phone"))
                    If Trim(Add) <> "" Then LstName.Items.Add(Trim(Add))
                    Add = ""
                    Add = IIf(Rs.Item("cell") & "" = "", "", Rs.Item("cell"))
                    If Trim(Add) <> "" Then LstName.Items.Add(Trim(Add))
                    ' r ends up holding the number of Customer rows read for this code.
                    r = r + 1
                Loop
                Rs.Close()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Performs the same lookup as the row-change handler but without the ViewState check, so
    ''' clicking reloads the details even when row-change handling is off, and even on the
    ''' already-current row, which raises no row change.
    ''' </summary>
    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click
        Dim Add As String
        Dim Rs As SqlClient.SqlDataReader
        Add = ""
        With Msf
            If .Rows.Count <= 1 Then Exit Sub
            If Val(Trim(.Item(.Row, "TCusCode") & "")) > 0 Then
                LstName.Items.Clear()
                LstName.Clear()
                Rs = SKDATA("select * from Customer where cuscode=" & Val(Trim(Msf.Item(Msf.Row, "TCusCode") & "")) & "", MainCon)
                r = 0
                Do While Rs.Read = True
                    ' As in the row-change handler, only the last matching Customer row remains
                    ' shown.
                    LstName.Clear()
                    LstName.Columns.Add(IIf(Rs.Item("cusname") & "" = "", "", Rs.Item("cusname")), 500, HorizontalAlignment.Left)
                    Add = ""
                    Add = IIf(Rs.Item("sof") & "" = "", "", Rs.Item("sof"))
                    If Trim(Add) <> "" Then LstName.Items.Add(Trim(Add))
                    Add = ""
                    Add = IIf(Rs.Item("cof") & "" = "", "", Rs.Item("cof"))
                    If Trim(Add) <> "" Then LstName.Items.Add(Trim(Add))
                    Add = ""
                    Add = IIf(Rs.Item("doorno") & "" = "", "", Rs.Item("doorno"))
                    If Trim(Add) <> "" Then LstName.Items.Add(Trim(Add))
                    Add = ""
                    Add = IIf(Rs.Item("add1") & "" = "", "", Rs.Item("add1"))
                    If Trim(Add) <> "" Then LstName.Items.Add(Trim(Add))
                    Add = ""
                    Add = IIf(Rs.Item("add2") & "" = "", "", Rs.Item("add2"))
                    If Trim(Add) <> "" Then LstName.Items.Add(Trim(Add))
                    Add = ""
                    Add = IIf(Rs.Item("add3") & "" = "", "", Rs.Item("add3"))
                    If Trim(Add) <> "" Then LstName.Items.Add(Trim(Add))
                    Add = ""
                    Add = IIf(Rs.Item("area") & "" = "", "", Rs.Item("area"))
                    If Trim(Add) <> "" Then LstName.Items.Add(Trim(Add))
                    Add = ""
                    ' City and pincode are joined with three spaces, and the line is skipped when
                    ' both are blank.
                    Add = IIf(Rs.Item("city") & "" = "", "", Rs.Item("city")) & "   " & IIf(Rs.Item("pincode") & "" = "", "", Rs.Item("pincode"))
                    If Trim(Add) <> "" Then LstName.Items.Add(Trim(Add))
                    Add = ""
                    Add = IIf(Rs.Item("phone") & "" = "", "", Rs.Item("phone"))
                    If Trim(Add) <> "" Then LstName.Items.Add(Trim(Add))
                    Add = ""
                    Add = IIf(Rs.Item("cell") & "" = "", "", Rs.Item("cell"))
                    If Trim(Add) <> "" Then LstName.Items.Add(Trim(Add))
                    r = r + 1
                Loop
                Rs.Close()
            End If
        End With
    End Sub

    Private Sub Msf_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.EnterCell

    End Sub
End Class
