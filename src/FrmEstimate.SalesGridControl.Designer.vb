Partial Class FrmEstimate
#Region "Windows Form Designer generated code "
    Friend WithEvents MsfSA As C1.Win.C1FlexGrid.C1FlexGrid
#End Region

End Class
