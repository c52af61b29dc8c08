''' <summary>
''' The small window a long process shows while it runs: LblProcess carries the step the caller
''' writes there (e.g. "Processing ( 3 of 10 )"), imgFish the moving picture (a blank placeholder
''' here, as the picture is missing).
''' </summary>
Public Class FrmPleaseWait

End Class
