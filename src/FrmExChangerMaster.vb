''' <summary>
''' Exchanger master: the ledger master (FrmAcHeadMaster) for the parties of category EXCHANGER only,
''' which the exchanging screen lists its parties from.
''' </summary>
Public Class FrmExChangerMaster
    Inherits FrmAcHeadMaster

    Public Sub New()
        MyBase.New()
        FixedCategory = "EXCHANGER"
        Me.Text = "EXCHANGER MASTER"
    End Sub
End Class
