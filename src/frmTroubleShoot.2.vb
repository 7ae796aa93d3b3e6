Imports DalreNor.DalreNor
Imports RENVOBEX.DAL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmTroubleShoot
    Inherits System.Windows.Forms.Form

End Class
