Imports OBVITO

' The utilities: the year-end purge screen's posting of the non-tagged stock, through the screen
' as its menu handler opens it, behind the licence check.
Public Class UtilityTests

    <Fact>
    Public Sub YearEndPostingNetsTheNonTaggedStockUpToTheCutOff()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        ' A branch of the test's own, so the purge touches no other rows.
        Exec("DDDDD2627", "insert into NonTaged (Branch,ProCode,SubCode,RDate,RecIss,Pieces,GrsWeight,NetWeight,LessWeight,de) values " &
             "(@b,1,@b,'2026-04-05','R',10,20,18,2,'N'),(@b,1,@b,'2026-04-06','I',3,6,5.4,0.6,'N')," &
             "(@b,1,@b+1,'2026-04-07','R',2,4,4,0,'N'),(@b,1,@b+1,'2026-04-08','I',2,4,4,0,'N')," &
             "(@b,1,@b,'2026-04-20','R',1,2,2,0,'N')", P("@b", code))
        Try
            Dim screen As FrmDeleteTransaction = Global.OBVITO.My.MyProject.Forms.FrmDeleteTransaction
            Using New Answers("OK")
                OpenAsMenu(f, screen)
            End Using
            screen.CboBranch.Items.Add("TEST BRANCH`" & code)
            screen.CboBranch.SelectedIndex = screen.CboBranch.Items.Count - 1
            screen.DtpBillDate.Value = New Date(2026, 4, 10)
            Assert.True(CBool(Run(screen, "NonTagedPosting", "DDDDD2627.Dbo.")))

            Dim t As DataTable = Rows("DDDDD2627", "select * from NonTaged where Branch=@b order by RDate", P("@b", code))
            ' The first item nets to one row at the cut-off; the second nets to nothing and goes;
            ' the row after the cut-off stays as it was.
            Assert.Equal(2, t.Rows.Count)
            Assert.Equal(New Date(2026, 4, 10), CDate(t.Rows(0)("RDate")))
            Assert.Equal("R", CStr(t.Rows(0)("RecIss")))
            Assert.Equal("Y", CStr(t.Rows(0)("BckUp")))
            Assert.Equal(code, CInt(t.Rows(0)("SubCode")))
            Assert.Equal(7D, CDec(t.Rows(0)("Pieces")))
            Assert.Equal(14D, CDec(t.Rows(0)("GrsWeight")))
            Assert.Equal(12.6D, CDec(t.Rows(0)("NetWeight")))
            Assert.Equal(New Date(2026, 4, 20), CDate(t.Rows(1)("RDate")))
            Assert.Equal(1D, CDec(t.Rows(1)("Pieces")))

            ' Posting again changes nothing: the posted row is the only one up to the cut-off.
            Assert.True(CBool(Run(screen, "NonTagedPosting", "DDDDD2627.Dbo.")))
            Assert.Equal(7D, CDec(Scalar("DDDDD2627", "select sum(Pieces) from NonTaged where Branch=@b and RDate<='2026-04-10'", P("@b", code))))
            Assert.Equal(2, CInt(Scalar("DDDDD2627", "select count(*) from NonTaged where Branch=@b", P("@b", code))))
            screen.Close()
        Finally
            Exec("DDDDD2627", "delete from NonTaged where Branch=@b", P("@b", code))
        End Try
    End Sub
End Class
