Partial Class Form3
    Inherits System.Windows.Forms.Form

    Friend WithEvents TBox_Dente As System.Windows.Forms.TextBox
    Friend WithEvents TBox_HElev As System.Windows.Forms.TextBox
    Friend WithEvents TBox_Inclin As System.Windows.Forms.TextBox
    Friend WithEvents TBox_STesta As System.Windows.Forms.TextBox
    Friend WithEvents TBox_SGrad As System.Windows.Forms.TextBox
    Friend WithEvents TBox_HGrad As System.Windows.Forms.TextBox
    Friend WithEvents TBox_SNBase As System.Windows.Forms.TextBox
    Friend WithEvents TBox_SNTop As System.Windows.Forms.TextBox
    Friend WithEvents TBox_HNerv As System.Windows.Forms.TextBox
    Friend WithEvents TBox_intNerv As System.Windows.Forms.TextBox
    Friend WithEvents TBox_SLNerv As System.Windows.Forms.TextBox
    Friend WithEvents Button_OK As System.Windows.Forms.Button
    Friend WithEvents Button_Cancel As System.Windows.Forms.Button
    Friend WithEvents TBox_Gamma As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label_unita As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Tbox_Geq As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TBox_Inclp As System.Windows.Forms.TextBox
End Class
