''' <summary>
''' Lab master: the ledger master (FrmAcHeadMaster) for the parties of category LAB only,
''' which the testing screen lists its labs from.
''' </summary>
Public Class FrmLabMaster
    Inherits FrmAcHeadMaster

    Public Sub New()
        MyBase.New()
        FixedCategory = "LAB"
        Me.Text = "LAB MASTER"
    End Sub
End Class
