' Recomputes every detail row of MsfDetails whose column 3 is positive, reformatting its numeric
' columns and deriving columns 13, 14 and 16 from them. Detail rows whose column 1 matches column
' 21 of the current Msf row are summed into that row's columns 6, 12 and 14. Columns 7, 10 and 11
' of that row are then recomputed from those sums.
Imports System.Data.SqlClient
Partial Public Class FrmSmithReceipt
    Inherits System.Windows.Forms.Form

#Region "Methods"


    Private Sub FillDetails()

        With MsfDetails
            Dim i As Integer = 0

            ' These are cleared first so the loop can accumulate into them from zero; otherwise
            ' calling this again would add onto the old sums.
            Msf.Item(Msf.Row, 6) = ""       'Total Fine
            Msf.Item(Msf.Row, 14) = ""
            Msf.Item(Msf.Row, 12) = ""


            Msf.Item(Msf.Row, 6) = ""

            ' The loop starts at row 1, leaving row 0 alone. Rows where column 3 is empty, zero or
            ' non-numeric are skipped, since Val returns 0 for them.
            For i = 1 To .Rows.Count - 1
                If Val(.Item(i, 3) & "") > 0 Then
                    .Item(i, 3) = Format(Val(.Item(i, 3) & ""), "0.000")
                    .Item(i, 5) = Format(Val(.Item(i, 5) & ""), "0.000")
                    .Item(i, 7) = Format(Val(.Item(i, 7) & ""), "0.00")
                    .Item(i, 8) = Format(Val(.Item(i, 8) & ""), "0.000")
                    .Item(i, 9) = Format(Val(.Item(i, 9) & ""), "0.00")
                    .Item(i, 10) = Format(Val(.Item(i, 10) & ""), "0.00")

                    .Item(i, 12) = Format(Val(.Item(i, 12) & ""), "0.00")


                    .Item(i, 13) = Val(.Item(i, 8) & "") * Val(.Item(i, 4) & "") 'Total Weight
                    .Item(i, 13) = Format(Val(.Item(i, 13) & ""), "0.000")

                    .Item(i, 14) = Format(Val(.Item(i, 14) & ""), "0.00")
                    .Item(i, 15) = Format(Val(.Item(i, 15) & ""), "0.00")
                    ' Column 16 becomes column 15 times column 4, rounded to a whole number, only
                    ' when column 15 is nonzero; otherwise its existing value is just reformatted.
                    If Val(.Item(i, 15) & "") <> 0 Then .Item(i, 16) = Format(Val(.Item(i, 15) & "") * Val(.Item(i, 4) & ""), "0")
                    .Item(i, 16) = Format(Val(.Item(i, 16) & ""), "0.00")



                    If Val(.Item(i, 7) & "") > 0 Then

                        ' Adds column 7 percent of column 5, rounded to two decimals. For example,
                        ' column 8 = 2, column 4 = 5, column 7 = 10 and column 5 = 3 give 10 +
                        ' 0.30 = 10.300.
                        .Item(i, 13) = Format(Val(.Item(i, 13)) + Val(Format(Val(Val(.Item(i, 7) & "") * Val(.Item(i, 5) & "")) / 100, "0.00")), "0.000")

                    End If


                    ' Column 10 times column 4 takes precedence. Column 9 times column 5 is used
                    ' only when column 10 is not positive, and 0 when neither is positive.
                    If Val(.Item(i, 10) & "") > 0 Then

                        .Item(i, 14) = Format(Val(.Item(i, 10) & "") * Val(.Item(i, 4) & ""), "0")

                    Else

                        If Val(.Item(i, 9) & "") > 0 Then

                            .Item(i, 14) = Format(Val(.Item(i, 9) & "") * Val(.Item(i, 5) & ""), "0")

                        Else

                            .Item(i, 14) = 0

                        End If

                    End If

                    ' Every matching detail row adds into the same Msf row.
                    If Val(.Item(i, 1) & "") = Val(Msf.Item(Msf.Row, 21) & "") Then


                        Msf.Item(Msf.Row, 3) = Format(Val(Msf.Item(Msf.Row, 3) & ""), "0.000")
                        Msf.Item(Msf.Row, 4) = Format(Val(Msf.Item(Msf.Row, 4) & ""), "0.000")
                        Msf.Item(Msf.Row, 5) = Format(Val(Msf.Item(Msf.Row, 5) & ""), "0.000")
                        Msf.Item(Msf.Row, 6) = Format(Val(Msf.Item(Msf.Row, 6) & ""), "0.000")
                        Msf.Item(Msf.Row, 9) = .Item(i, 7) & ""
                        Msf.Item(Msf.Row, 8) = Format(Val(.Item(i, 12) & ""), "0.000")
                        Msf.Item(Msf.Row, 14) = Format(Val(Val(Format(Val(.Item(i, 16) & ""), "0.000")) + Val(Msf.Item(Msf.Row, 14) & "")), "0.00")

                        Msf.Item(Msf.Row, 12) = Format(Val(Val(Format(Val(.Item(i, 14) & ""), "0.000")) + Val(Msf.Item(Msf.Row, 12) & "")), "0.00")
                        Msf.Item(Msf.Row, 6) = Format(Val(Val(Format(Val(.Item(i, 13) & ""), "0.000")) + Val(Msf.Item(Msf.Row, 6) & "")), "0.000")
                        ' These are recomputed after each match from the running sums, so the last
                        ' match leaves them reflecting all matching rows.
                        Msf.Item(Msf.Row, 7) = Format(Val(Msf.Item(Msf.Row, 5) & "") + Val(Msf.Item(Msf.Row, 6) & ""), "0.000")
                        Msf.Item(Msf.Row, 10) = Format(Val(Msf.Item(Msf.Row, 8) & "") + Val(Msf.Item(Msf.Row, 9) & ""), "0.00")

                        ' When column 9 is positive, the percentage in column 10 applies to column
                        ' 5 alone; otherwise it applies to columns 5 and 6 together.
                        If Val(Msf.Item(Msf.Row, 9) & "") > 0 Then
                            Msf.Item(Msf.Row, 11) = Format((Val(Msf.Item(Msf.Row, 5) & "") * Val(Msf.Item(Msf.Row, 10) & "")) / 100, "0.000")
                        Else
                            Msf.Item(Msf.Row, 11) = Format(((Val(Msf.Item(Msf.Row, 5) & "") + Val(Msf.Item(Msf.Row, 6) & "")) * Val(Msf.Item(Msf.Row, 10) & "")) / 100, "0.000")
                        End If

                        Msf.Item(Msf.Row, 12) = Format(Val(Msf.Item(Msf.Row, 12) & ""), "0.00")
                        Msf.Item(Msf.Row, 13) = Format(Val(Msf.Item(Msf.Row, 13) & ""), "0.00")
                        Msf.Item(Msf.Row, 14) = Format(Val(Msf.Item(Msf.Row, 14) & ""), "0.00")

                    End If

                End If

            Next



        End With

    End Sub

#End Region

End Class
