Partial Class frmVar_st
    Inherits System.Windows.Forms.Form

End Class
