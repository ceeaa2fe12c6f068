Partial Class frmKT3D
    Inherits System.Windows.Forms.Form

    Friend WithEvents porosity_box As System.Windows.Forms.TextBox
    Friend WithEvents transmis_box As System.Windows.Forms.TextBox
    Friend WithEvents nptp_box As System.Windows.Forms.TextBox
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents btn_startlocfl As System.Windows.Forms.Button
    Friend WithEvents iback_box As System.Windows.Forms.TextBox
    Friend WithEvents track_type As System.Windows.Forms.ComboBox
End Class
