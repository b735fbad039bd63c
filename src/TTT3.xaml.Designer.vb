Partial Public Class TTT3
    Inherits System.Windows.Controls.Page
    
    Friend WithEvents PF1 As System.Windows.Controls.Label
    
    Friend WithEvents PF2 As System.Windows.Controls.Label
    
    Friend WithEvents PF3 As System.Windows.Controls.Label
    
    Friend WithEvents PF4 As System.Windows.Controls.Label
    
    Friend WithEvents PF5 As System.Windows.Controls.Label
    
    Friend WithEvents PF6 As System.Windows.Controls.Label
    
    Friend WithEvents PF7 As System.Windows.Controls.Label
    
    Friend WithEvents PF8 As System.Windows.Controls.Label
    
    Friend WithEvents PF9 As System.Windows.Controls.Label
    
    Friend WithEvents lblpreF As System.Windows.Controls.Label
    
    Friend WithEvents TPH1 As System.Windows.Controls.Label
    
    Friend WithEvents TPH2 As System.Windows.Controls.Label
    
    Friend WithEvents TPH3 As System.Windows.Controls.Label
    
    Friend WithEvents TPH4 As System.Windows.Controls.Label
    
    Friend WithEvents TPH5 As System.Windows.Controls.Label
    
    Friend WithEvents TPH6 As System.Windows.Controls.Label
    
    Friend WithEvents TPH7 As System.Windows.Controls.Label
    
    Friend WithEvents TPH8 As System.Windows.Controls.Label
    
    Friend WithEvents TPH9 As System.Windows.Controls.Label
    
    Friend WithEvents LblAlgo3 As System.Windows.Controls.Label
    
    Friend WithEvents lblblock1 As System.Windows.Controls.Label
    
    Friend WithEvents T2PH1 As System.Windows.Controls.Label
    
    Friend WithEvents T2PH2 As System.Windows.Controls.Label
    
    Friend WithEvents T2PH3 As System.Windows.Controls.Label
    
    Friend WithEvents T2PH4 As System.Windows.Controls.Label
    
    Friend WithEvents T2PH5 As System.Windows.Controls.Label
    
    Friend WithEvents T2PH6 As System.Windows.Controls.Label
    
    Friend WithEvents T2PH7 As System.Windows.Controls.Label
    
    Friend WithEvents T2PH8 As System.Windows.Controls.Label
    
    Friend WithEvents T2PH9 As System.Windows.Controls.Label
    
    Friend WithEvents AlgoResp3 As System.Windows.Controls.Label
    
    Friend WithEvents F1 As System.Windows.Controls.Label
    
    Friend WithEvents F2 As System.Windows.Controls.Label
    
    Friend WithEvents F3 As System.Windows.Controls.Label
    
    Friend WithEvents F4 As System.Windows.Controls.Label
    
    Friend WithEvents F5 As System.Windows.Controls.Label
    
    Friend WithEvents F6 As System.Windows.Controls.Label
    
    Friend WithEvents F7 As System.Windows.Controls.Label
    
    Friend WithEvents F8 As System.Windows.Controls.Label
    
    Friend WithEvents F9 As System.Windows.Controls.Label
    
    Friend WithEvents lblHitF As System.Windows.Controls.Label
    
    Friend WithEvents FPH1 As System.Windows.Controls.Label
    
    Friend WithEvents FPH2 As System.Windows.Controls.Label
    
    Friend WithEvents FPH3 As System.Windows.Controls.Label
    
    Friend WithEvents FPH4 As System.Windows.Controls.Label
    
    Friend WithEvents FPH5 As System.Windows.Controls.Label
    
    Friend WithEvents FPH6 As System.Windows.Controls.Label
    
    Friend WithEvents FPH7 As System.Windows.Controls.Label
    
    Friend WithEvents FPH8 As System.Windows.Controls.Label
    
    Friend WithEvents FPH9 As System.Windows.Controls.Label
    
    Friend WithEvents LblAlgo4 As System.Windows.Controls.Label
    
    Friend WithEvents lblblock2 As System.Windows.Controls.Label
    
    Friend WithEvents H1 As System.Windows.Controls.Label
    
    Friend WithEvents H2 As System.Windows.Controls.Label
    
    Friend WithEvents H3 As System.Windows.Controls.Label
    
    Friend WithEvents H4 As System.Windows.Controls.Label
    
    Friend WithEvents H5 As System.Windows.Controls.Label
    
    Friend WithEvents H6 As System.Windows.Controls.Label
    
    Friend WithEvents H7 As System.Windows.Controls.Label
    
    Friend WithEvents H8 As System.Windows.Controls.Label
    
    Friend WithEvents H9 As System.Windows.Controls.Label
    
    Friend WithEvents lblHitH As System.Windows.Controls.Label
    
    Friend WithEvents I1 As System.Windows.Controls.Label
    
    Friend WithEvents I2 As System.Windows.Controls.Label
    
    Friend WithEvents I3 As System.Windows.Controls.Label
    
    Friend WithEvents I4 As System.Windows.Controls.Label
    
    Friend WithEvents I5 As System.Windows.Controls.Label
    
    Friend WithEvents I6 As System.Windows.Controls.Label
    
    Friend WithEvents I7 As System.Windows.Controls.Label
    
    Friend WithEvents I8 As System.Windows.Controls.Label
    
    Friend WithEvents I9 As System.Windows.Controls.Label
    
    Friend WithEvents lblHitI As System.Windows.Controls.Label
    
    Friend WithEvents STH1 As System.Windows.Controls.Label
    
    Friend WithEvents STH2 As System.Windows.Controls.Label
    
    Friend WithEvents STH3 As System.Windows.Controls.Label
    
    Friend WithEvents STH4 As System.Windows.Controls.Label
    
    Friend WithEvents STH5 As System.Windows.Controls.Label
    
    Friend WithEvents STH6 As System.Windows.Controls.Label
    
    Friend WithEvents STH7 As System.Windows.Controls.Label
    
    Friend WithEvents STH8 As System.Windows.Controls.Label
    
    Friend WithEvents STH9 As System.Windows.Controls.Label
    
    Friend WithEvents lblSixthHit As System.Windows.Controls.Label
    
    Friend WithEvents G1 As System.Windows.Controls.Label
    
    Friend WithEvents G2 As System.Windows.Controls.Label
    
    Friend WithEvents G3 As System.Windows.Controls.Label
    
End Class
