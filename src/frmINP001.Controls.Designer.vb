Partial Class frmINP001
    Inherits PelreFen.frmBase

    Friend WithEvents pnlRunButton As System.Windows.Forms.Panel
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents treItemList As System.Windows.Forms.TreeView
    Friend WithEvents btnGroupNm As System.Windows.Forms.Button
    Friend WithEvents icoGroupNm As TORVAVIK.Win.Controls.ComboEx
    Friend WithEvents grpDetail As System.Windows.Forms.GroupBox
    Friend WithEvents lblQuantityTitle As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblDetail1Title As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblDetail3Title As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblDetail5Title As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblDetail4Title As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblDetail2Title As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents iedDetail1Value As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents inuQuantityValue As TORVAVIK.Win.Controls.NumberEx
    Friend WithEvents iedDetail5Value As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents iedDetail4Value As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents iedDetail3Value As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents iedDetail2Value As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents inuDetail5Value As TORVAVIK.Win.Controls.NumberEx
    Friend WithEvents inuDetail4Value As TORVAVIK.Win.Controls.NumberEx
    Friend WithEvents inuDetail3Value As TORVAVIK.Win.Controls.NumberEx
    Friend WithEvents inuDetail2Value As TORVAVIK.Win.Controls.NumberEx
    Friend WithEvents inuDetail1Value As TORVAVIK.Win.Controls.NumberEx
    Friend WithEvents icoDetail5Value As TORVAVIK.Win.Controls.ComboEx
    Friend WithEvents icoDetail4Value As TORVAVIK.Win.Controls.ComboEx
    Friend WithEvents icoDetail3Value As TORVAVIK.Win.Controls.ComboEx
    Friend WithEvents icoDetail2Value As TORVAVIK.Win.Controls.ComboEx
    Friend WithEvents icoDetail1Value As TORVAVIK.Win.Controls.ComboEx
    Friend WithEvents grpSub As System.Windows.Forms.GroupBox
    Friend WithEvents inuUnitCost As TORVAVIK.Win.Controls.NumberEx
    Friend WithEvents lblUnitCost As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblUnitPrice As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents inuUnitPrice As TORVAVIK.Win.Controls.NumberEx
    Friend WithEvents chkTaxFlg As TORVAVIK.Win.Controls.CheckBoxEx
    Friend WithEvents chkSalesCostFlg As TORVAVIK.Win.Controls.CheckBoxEx
    Friend WithEvents lblDetailMemo As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents iedDetailMemo As TORVAVIK.Win.Controls.EditEx

End Class
