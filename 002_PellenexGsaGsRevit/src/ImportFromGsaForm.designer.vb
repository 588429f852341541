Partial Class ImportFromGsaForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents RadioButton_AnalLayer As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_DesLayer As System.Windows.Forms.RadioButton
    Friend WithEvents cmbGSALists As System.Windows.Forms.ComboBox
    Friend WithEvents WizardControl1 As WizardBase.WizardControl
    Friend WithEvents StartStep1 As WizardBase.StartStep
    Friend WithEvents Label_Legend As System.Windows.Forms.Label
    Friend WithEvents FinishStep1 As WizardBase.FinishStep
End Class
