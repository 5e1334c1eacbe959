Partial Class UIForm
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	Public WithEvents optRTypesERing As System.Windows.Forms.RadioButton
	Public WithEvents optRTypesInternal As System.Windows.Forms.RadioButton
	Public WithEvents optRTypesLugExternal As System.Windows.Forms.RadioButton
	Public WithEvents optRTypesExternal As System.Windows.Forms.RadioButton
	Public WithEvents fraRTypes As System.Windows.Forms.GroupBox
	Public WithEvents cboRSizeHousingDiameter As System.Windows.Forms.ComboBox
	Public WithEvents cboRSizeShaftDiameter As System.Windows.Forms.ComboBox
	Public WithEvents lblRSizeHousingDiameter As System.Windows.Forms.Label
	Public WithEvents lblRSizeShaftDiameter As System.Windows.Forms.Label
	Public WithEvents fraRSize As System.Windows.Forms.GroupBox
	Public WithEvents _ctlTabs_TabPage5 As System.Windows.Forms.TabPage
	Public WithEvents ctlTabs As System.Windows.Forms.TabControl
	Public WithEvents lblMaterial As System.Windows.Forms.Label
#End Region
End Class
