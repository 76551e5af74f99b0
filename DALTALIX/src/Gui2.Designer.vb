Partial Class GUI2
	Inherits System.Windows.Forms.Form

	Private WithEvents connectButton As New System.Windows.Forms.Button
	Private WithEvents disconnectButton As New System.Windows.Forms.Button
	Private WithEvents readDaltalixButton As New System.Windows.Forms.Button
	Private WithEvents assignButton As New System.Windows.Forms.Button
	Private WithEvents readFileButton As New System.Windows.Forms.Button
	Private WithEvents saveButton As New System.Windows.Forms.Button
	Private WithEvents presetButton As New System.Windows.Forms.Button
	Public WithEvents autoAssign As New System.Windows.Forms.CheckBox
	Public WithEvents autoSave As New System.Windows.Forms.CheckBox
	Private WithEvents borraPresetButton As System.Windows.Forms.Button
	Private WithEvents resetButton As System.Windows.Forms.Button
	Public infoLabel As New System.Windows.Forms.Label
	Private WithEvents tonoButton As System.Windows.Forms.Button
	Private WithEvents bundlesButton As System.Windows.Forms.Button
	Friend WithEvents Timer1 As System.Windows.Forms.Timer
	Private components As System.ComponentModel.IContainer
	Private WithEvents noiseButton As System.Windows.Forms.Button
	Private WithEvents namesButton As System.Windows.Forms.Button
	Private WithEvents mdlExpansionButton As System.Windows.Forms.Button

	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GUI2))
		Me.SuspendLayout()
		'
		'GUI2
		'
		Me.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
		Me.ClientSize = New System.Drawing.Size(409, 330)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "GUI2"
		Me.Text = " DALTALIX Equalizer 1.0.5"
		Me.ResumeLayout(False)

	End Sub
End Class
