Partial Class fmSelectItem
    Inherits System.Windows.Forms.Form

    Friend WithEvents fgTmp As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
End Class
