Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents imgFish As System.Windows.Forms.PictureBox

End Class
