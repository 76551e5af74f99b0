' Builds the main DALTALIX window in code. The constructor sizes the form and places the
' connection buttons in a column on the right and the panel buttons along the bottom, all starting
' hidden or disabled. The connection code drives setState, which enables or disables this form's
' buttons and the sub-panels' controls through enabledButtons and disabledButtons, updates the
' status label and stores the state in Connection.connectionState. showPanels and hidePanels
' toggle the panel buttons and the mat2, gni2 and gno2 windows, and each click handler forwards to
' showPanel with a number or to a Connection call. Almost every method uses On Error Resume Next,
' so a failing statement is skipped and the lines after it still run.
Imports clszDaltalix80s02

Public Class GUI2
	''' <summary>
	''' Each of these arrays is declared with upper bound 8, so it has slots 0 to 8. The loops in
	''' this class only touch slots 1 to 8.
	''' </summary>
	Public inControlButtons(8) As System.Windows.Forms.Button
	Public outControlButtons(8) As System.Windows.Forms.Button
	Private compresorButtons(8) As System.Windows.Forms.Button
	Private limitadorButtons(8) As System.Windows.Forms.Button
	''' <summary>
	''' Set to True by showPanels and back to False by hidePanels.
	''' </summary>
	Private showingPanels As Boolean
	Dim pickLocation As Point
	Dim pickMouseLocation As Point
	Private counter As Integer = 0
	''' <summary>
	''' Upper bound 4 gives slots 0 to 4. The loops use slots 1 to 4, and each button's TabIndex
	''' equals its slot number.
	''' </summary>
	Private mixerButtons(4) As System.Windows.Forms.Button

	Public Sub New()
		MyBase.New()
		On Error Resume Next
		InitializeComponent()
		' This fixed size leaves room for the right-hand column at x = 670 and the bottom row at y
		' = 480.
		Me.Width = 772
		Me.Height = 590
		Me.BackColor = Color.LightGray
		CenterToScreen()

		' The connection column is laid out first, then the bottom row of panel buttons, then the
		' two password-protected buttons. Every panel button is created hidden, and showPanels
		' reveals them once the panels should appear.
		Call createConnectButtons()
		Call createTonoButton()
		Call createBundlesButton()
		Call createNoiseButton()
		Call createNamesButton()
		Call createMdlExpansionButton()
		Call createPresetButton()
		Call createBorrarPreset()
		Call createResetPreset()

		Call createInfoLabel()

		Me.AllowDrop = False
	End Sub

	Private Sub disabledButtons()
		'desactiva todos los botones del GUI2
		On Error Resume Next
		' The existing controls are switched off one by one. Because On Error Resume Next is in
		' effect, a control that is Nothing does not stop the lines after it.
		tonoButton.Enabled = False
		bundlesButton.Enabled = False
		Call disabledGains2()

		Dim n1 As Integer
		For n1 = 1 To 4
			' This skips mixer slots that were never filled by createMixerButtons.
			If (mixerButtons(n1) Is Nothing) = False Then
				mixerButtons(n1).Enabled = False
			End If
		Next

		For n1 = 1 To 8
			inControlButtons(n1).Enabled = False
			inControls(n1).EnableInputControl(False)
		Next
		For n1 = 1 To 8
			outControlButtons(n1).Enabled = False
			outControls(n1).EnableOutputControl(False)
		Next

		Dim n As Integer
		For n = 1 To 4
			mixerControls(n).EnableMixer(False)
		Next

		For n = 0 To 16
			inputNames(n).Enabled = False
		Next
		For n = 1 To 16
			outputNames(n).Enabled = False
		Next

		noiseButton.Enabled = False
		presetButton.Enabled = False
		namesButton.Enabled = False
		mdlExpansionButton.Enabled = False

		' Disabling is passed on to the sub-panels and the noise, tone and bundle objects, so
		' their own controls lock as well.
		mat2.DisableButtonsRouter()
		cnf2.DisableButtonPresets()
		white.EnableNoiseControl(False)
		pink.EnableNoiseControl(False)
		ton.EnableGeneralTonoControl(False)
		ObjBundle.EnableBdlControl(False)
	End Sub


	Private Sub enabledButtons()
		'activa todos los botones del GUI2
		On Error Resume Next
		tonoButton.Enabled = True
		bundlesButton.Enabled = True
		' This is the mirror of disabledButtons, except that mdlExpansionButton is always turned
		' on here. For the active state, setState then sets that button to the value it reads from
		' the device.
		Call enabledGains2()

		Dim n1 As Integer
		For n1 = 1 To 4
			If (mixerButtons(n1) Is Nothing) = False Then
				mixerButtons(n1).Enabled = True
			End If
		Next

		For n1 = 1 To 8
			inControlButtons(n1).Enabled = True
			inControls(n1).EnableInputControl(True)
		Next
		For n1 = 1 To 8
			outControlButtons(n1).Enabled = True
			outControls(n1).EnableOutputControl(True)
		Next

		Dim n As Integer
		For n = 1 To 4
			mixerControls(n).EnableMixer(True)
		Next

		For n = 0 To 22
			inputNames(n).Enabled = True
		Next
		For n = 1 To 16
			outputNames(n).Enabled = True
		Next

		noiseButton.Enabled = True
		presetButton.Enabled = True
		namesButton.Enabled = True
		mdlExpansionButton.Enabled = True

		mat2.EnableButtonsRouter()
		cnf2.EnableButtonPresets()
		white.EnableNoiseControl(True)
		pink.EnableNoiseControl(True)
		ton.EnableGeneralTonoControl(True)
		ObjBundle.EnableBdlControl(True)
	End Sub


	Private Sub createInfoLabel()
		On Error Resume Next
		Dim font1 As System.Drawing.Font = New System.Drawing.Font("Times New Roman", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
		' The label sits at the top of the right-hand column, above the Conectar button at y = 70.
		' setState rewrites its text and colour on every state change.
		Call infoLabel.SetBounds(670, 40, 100, 35)
		infoLabel.Font = font1
		infoLabel.ForeColor = Color.Red
		infoLabel.Parent = Me
		infoLabel.Text = "Desconectado"
	End Sub


	Private Sub createTonoButton()
		On Error Resume Next
		' The Times New Roman font set below is replaced by the last assignment to Module1.font1.
		' The same pattern appears in each create method, so all of these buttons end up sharing
		' Module1.font1.
		Dim font1 As System.Drawing.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
		Me.tonoButton = New System.Windows.Forms.Button
		' The bottom row starts here and advances 80 pixels per button: Tono 5, Bundles 85, G.
		' Ruido 165, Etiquetas 245, M. Expansión 325.
		Call Me.tonoButton.SetBounds(5, 480, 80, 35)
		Me.tonoButton.Parent = Me
		Me.tonoButton.TextAlign = ContentAlignment.MiddleCenter
		Me.tonoButton.Text = "Tono"
		Me.tonoButton.Font = font1
		Me.tonoButton.Visible = False
		tonoButton.Font = Module1.font1
	End Sub

	Private Sub createBundlesButton()
		On Error Resume Next
		Dim font1 As System.Drawing.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
		Me.bundlesButton = New System.Windows.Forms.Button
		Call Me.bundlesButton.SetBounds(85, 480, 80, 35)
		Me.bundlesButton.Parent = Me
		Me.bundlesButton.TextAlign = ContentAlignment.MiddleCenter
		Me.bundlesButton.Text = "Bundles"
		Me.bundlesButton.Font = font1
		Me.bundlesButton.Visible = False
		bundlesButton.Font = Module1.font1
	End Sub

	Private Sub createMixerButtons()
		On Error Resume Next
		Dim font1 As System.Drawing.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
		Dim n As Integer
		For n = 1 To 4
			mixerButtons(n) = New System.Windows.Forms.Button
			' mixerButton_Click reads TabIndex to choose the panel, so TabIndex has to stay equal
			' to n. With n = 3, for example, the button opens panel 19.
			mixerButtons(n).TabIndex = n
			mixerButtons(n).Parent = Me
			mixerButtons(n).TextAlign = ContentAlignment.MiddleCenter
			mixerButtons(n).Text = "Mezclador " & CStr(n)
			mixerButtons(n).Font = font1
			mixerButtons(n).Visible = False
			mixerButtons(n).Font = Module1.font1
			' All four buttons share one handler, which is attached here instead of through a
			' Handles clause.
			AddHandler mixerButtons(n).Click, AddressOf mixerButton_Click
		Next
		Call mixerButtons(1).SetBounds(10, 480, 80, 35)
		Call mixerButtons(2).SetBounds(10, 520, 80, 35)
		Call mixerButtons(3).SetBounds(100, 480, 80, 35)
		Call mixerButtons(4).SetBounds(100, 520, 80, 35)
	End Sub

	Private Sub createNoiseButton()
		On Error Resume Next
		Dim font1 As System.Drawing.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
		Me.noiseButton = New System.Windows.Forms.Button
		Call noiseButton.SetBounds(165, 480, 80, 35)
		noiseButton.Parent = Me
		noiseButton.TextAlign = ContentAlignment.MiddleCenter
		noiseButton.Text = "G. Ruido"
		noiseButton.Font = font1
		noiseButton.Visible = False
		noiseButton.Font = Module1.font1
	End Sub

	Private Sub createPresetButton()
		On Error Resume Next
		Dim font1 As System.Drawing.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
		Me.presetButton = New System.Windows.Forms.Button
		' This button shares its bounds and caption with assignButton. Because assignButton is
		' kept invisible, only this button shows once showPanels runs.
		Call Me.presetButton.SetBounds(670, 190, 90, 35)
		Me.presetButton.Parent = Me
		Me.presetButton.TextAlign = ContentAlignment.MiddleCenter
		Me.presetButton.Text = "Grabar Preset DALTALIX"
		Me.presetButton.Font = font1
		Me.presetButton.Visible = False
		presetButton.Font = Module1.font1
	End Sub

	Private Sub createNamesButton()
		On Error Resume Next
		Dim font1 As System.Drawing.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
		Me.namesButton = New System.Windows.Forms.Button
		Call namesButton.SetBounds(245, 480, 80, 35)
		namesButton.Parent = Me
		namesButton.TextAlign = ContentAlignment.MiddleCenter
		namesButton.Text = "Etiquetas"
		namesButton.Font = font1
		namesButton.Visible = False
		namesButton.Font = Module1.font1
	End Sub

	Private Sub createMdlExpansionButton()
		On Error Resume Next
		Dim font1 As System.Drawing.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
		Me.mdlExpansionButton = New System.Windows.Forms.Button
		Call mdlExpansionButton.SetBounds(325, 480, 80, 35)
		mdlExpansionButton.Parent = Me
		mdlExpansionButton.TextAlign = ContentAlignment.MiddleCenter
		mdlExpansionButton.Text = "M. Expansión"
		mdlExpansionButton.Font = font1
		mdlExpansionButton.Visible = False
		mdlExpansionButton.Font = Module1.font1
	End Sub

	Private Sub createBorrarPreset()
		On Error Resume Next
		Dim font1 As System.Drawing.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
		borraPresetButton = New Button
		Call borraPresetButton.SetBounds(670, 310, 90, 35)
		borraPresetButton.Parent = Me
		borraPresetButton.Text = "Cargar V. por defecto al DALTALIX"
		borraPresetButton.TextAlign = ContentAlignment.MiddleCenter
		borraPresetButton.Font = font1
		' The button starts disabled, and setState enables it only in the active state.
		borraPresetButton.Enabled = False
		borraPresetButton.Font = Module1.font1
	End Sub

	Private Sub createResetPreset()
		On Error Resume Next
		Dim font1 As System.Drawing.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
		resetButton = New Button
		Call resetButton.SetBounds(670, 350, 90, 35)
		resetButton.Parent = Me
		resetButton.Text = "Resetea DALTALIX"
		resetButton.TextAlign = ContentAlignment.MiddleCenter
		resetButton.Font = font1
		resetButton.Enabled = False
		resetButton.Font = Module1.font1
	End Sub

	Private Sub createConnectButtons()
		On Error Resume Next
		' The connect, disconnect, read, assign and save controls are not created here; this
		' method only positions and labels them. They are stacked 40 pixels apart at x = 670.
		Call Me.connectButton.SetBounds(670, 70, 90, 35)
		connectButton.Parent = Me
		Me.connectButton.Text = "Conectar"
		Me.connectButton.TextAlign = ContentAlignment.MiddleCenter
		connectButton.Font = Module1.font1

		Call Me.disconnectButton.SetBounds(670, 110, 90, 35)
		disconnectButton.Parent = Me
		Me.disconnectButton.Text = "Desconectar"
		Me.disconnectButton.TextAlign = ContentAlignment.MiddleCenter
		' Only Conectar starts enabled. setState switches the rest on when the state becomes
		' active.
		Me.disconnectButton.Enabled = False
		disconnectButton.Font = Module1.font1

		Call Me.readDaltalixButton.SetBounds(670, 150, 90, 35)
		readDaltalixButton.Parent = Me
		Me.readDaltalixButton.Text = "Cargar Estado DALTALIX"
		Me.readDaltalixButton.TextAlign = ContentAlignment.MiddleCenter
		Me.readDaltalixButton.Enabled = False
		readDaltalixButton.Font = Module1.font1

		Call Me.readFileButton.SetBounds(670, 230, 90, 35)
		readFileButton.Parent = Me
		Me.readFileButton.Text = "Cargar Preset Archivo"
		Me.readFileButton.TextAlign = ContentAlignment.MiddleCenter
		Me.readFileButton.Enabled = False
		readFileButton.Font = Module1.font1

		Call Me.assignButton.SetBounds(670, 190, 90, 35)
		assignButton.Parent = Me
		Me.assignButton.Text = "Grabar Preset DALTALIX"
		Me.assignButton.TextAlign = ContentAlignment.MiddleCenter
		Me.assignButton.Enabled = False
		assignButton.Font = Module1.font1
		assignButton.Visible = False

		Call Me.saveButton.SetBounds(670, 270, 90, 35)
		saveButton.Parent = Me
		Me.saveButton.Text = "Guardar Preset Archivo"
		Me.saveButton.TextAlign = ContentAlignment.MiddleCenter
		Me.saveButton.Enabled = False
		saveButton.Font = Module1.font1

		' The two check boxes start enabled but hidden. setState sets autoAssign.Checked to True
		' only in the active state.
		Call Me.autoAssign.SetBounds(670, 320, 150, 15)
		Me.autoAssign.Text = "Auto save to DALTALIX"
		Me.autoAssign.Parent = Me
		Me.autoAssign.Enabled = True
		autoAssign.Font = Module1.font1
		autoAssign.Visible = False

		Call Me.autoSave.SetBounds(670, 360, 150, 15)
		Me.autoSave.Text = "Auto save to file"
		Me.autoSave.Parent = Me
		Me.autoSave.Enabled = True
		autoSave.Font = Module1.font1
		autoSave.Visible = False
	End Sub

	Public Sub showPanels()
		On Error Resume Next
		' The matrix window and the two gain windows are shown together with the bottom-row
		' buttons.
		mat2.show()
		Me.tonoButton.Visible = True
		bundlesButton.Visible = True

		Dim n As Integer
		For n = 1 To 4
			If (mixerButtons(n) Is Nothing) = False Then
				mixerButtons(n).Visible = True
			End If
		Next
		noiseButton.Visible = True
		namesButton.Visible = True
		presetButton.Visible = True
		mdlExpansionButton.Visible = True

		gni2.show()
		gno2.show()
		Me.showingPanels = True

		' Each of the 16 matrix lines is refreshed from outputRouting, so the router reflects the
		' stored routing every time the panels reappear.
		For n = 1 To 16
			mat2.getLine(n).Selection = outputRouting(n)
		Next
	End Sub


	Public Sub hidePanels()
		'oculta todos los paneles
		On Error Resume Next
		mat2.hide()
		gni2.hide()
		gno2.hide()
		Me.tonoButton.Visible = False
		bundlesButton.Visible = False

		Dim n As Integer
		For n = 1 To 4
			' This loop has no Is Nothing check. On Error Resume Next skips any slot that was
			' never filled.
			mixerButtons(n).Visible = False
		Next
		presetButton.Visible = False
		noiseButton.Visible = False
		namesButton.Visible = False
		mdlExpansionButton.Visible = False

		Me.showingPanels = False
	End Sub

	Public Sub connectAvailable(ByVal value As Boolean)
		On Error Resume Next
		Me.connectButton.Enabled = value
	End Sub

	Public Sub disconnectAvailable(ByVal value As Boolean)
		On Error Resume Next
		Me.disconnectButton.Enabled = value
	End Sub

	Public Sub resetAllControlButtons()
		'Resetea los botones de entrada y salida poniendolos en estado no pulsado
		On Error Resume Next
		Dim n As Integer
		For n = 1 To 8
			' FlatStyle.Standard is treated as the not-pressed look. Any button drawn in another
			' style is returned to that look here.
			inControlButtons(n).FlatStyle = FlatStyle.Standard
		Next
		For n = 1 To 8
			outControlButtons(n).FlatStyle = FlatStyle.Standard
		Next
	End Sub

	Public Sub resetAllCompresorButtons()
		On Error Resume Next
		Dim n As Integer
		For n = 1 To 8
			compresorButtons(n).FlatStyle = FlatStyle.Standard
		Next
	End Sub

	Public Sub resetAllLimitadorButtons()
		On Error Resume Next
		Dim n As Integer
		For n = 1 To 8
			limitadorButtons(n).FlatStyle = FlatStyle.Standard
		Next
	End Sub

	Public Sub resetTonoButton()
		On Error Resume Next
		tonoButton.FlatStyle = FlatStyle.Standard
	End Sub

	Public Sub resetBundlesButton()
		bundlesButton.FlatStyle = FlatStyle.Standard
	End Sub


	Private Sub connectButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles connectButton.Click
		On Error Resume Next
		Call DALTALIX.Connection.connect()
	End Sub

	Private Sub disconnectButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles disconnectButton.Click
		On Error Resume Next
		Call DALTALIX.Connection.disconnect()
	End Sub

	Private Sub tonoButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tonoButton.Click
		On Error Resume Next
		' Each panel button passes a fixed number to showPanel: Tono 40, Bundles 41, G. Ruido 21,
		' Etiquetas 42, and the mixers 17 to 20.
		Call showPanel(40)
	End Sub

	Private Sub bundlesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bundlesButton.Click
		On Error Resume Next
		Call showPanel(41)
	End Sub

	Private Sub noiseButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles noiseButton.Click
		On Error Resume Next
		Call showPanel(21)
	End Sub

	Private Sub mixerButton_Click(ByVal sender As Object, ByVal e As EventArgs)
		On Error Resume Next
		' TabIndex is read late-bound through Object and then offset by 16. Mezclador 1 therefore
		' maps to panel 17 and Mezclador 4 to panel 20.
		Call showPanel(sender.tabindex + 16)
	End Sub

	Private Sub namesButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles namesButton.Click
		On Error Resume Next
		Call showPanel(42)
	End Sub

	Private Sub mdlExpansionButton_Clik(ByVal sender As Object, ByVal e As EventArgs) Handles mdlExpansionButton.Click
		On Error Resume Next
		' Unlike the other panel buttons, this one shows mdlExpansionForm directly instead of
		' going through showPanel.
		mdlExpansionForm.Visible = True
	End Sub

	Private Sub readFileButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles readFileButton.Click
		On Error Resume Next
		Call Connection.readParamsFromFile()
	End Sub

	''' <summary>
	''' The state arrives as an Integer and is compared with ConnectionStates members. The three If
	''' blocks run in order, so one state can match more than one of them.
	''' </summary>
	Public Sub setState(ByVal s As Integer)
		On Error Resume Next
		If s = ConnectionStates.disconnected Then
			' On disconnect, every device-facing control is locked and mdlExpansion is cleared, so
			' the expansion button cannot come back until it is read again.
			Call disabledButtons()
			readDaltalixButton.Enabled = False
			saveButton.Enabled = False
			readFileButton.Enabled = False
			autoSave.Enabled = False
			autoAssign.Enabled = False
			assignButton.Enabled = False
			presetButton.Enabled = False
			borraPresetButton.Enabled = False
			resetButton.Enabled = False
			mdlExpansion = False
		Else
			' This line covers every state other than disconnected. Connecting and Syncing only
			' turn off Conectar and otherwise leave the other buttons as they were.
			connectButton.Enabled = False
		End If
		If s = ConnectionStates.active Then
			' Only the active state re-enables the full set, including the preset, default-load
			' and reset buttons.
			enabledButtons()
			readDaltalixButton.Enabled = True
			saveButton.Enabled = True
			readFileButton.Enabled = True
			autoSave.Enabled = True
			autoAssign.Enabled = True
			assignButton.Enabled = True
			presetButton.Enabled = True
			borraPresetButton.Enabled = True
			resetButton.Enabled = True
		End If
		If s = ConnectionStates.disconnected Then
			autoAssign.Checked = False
			connectButton.Enabled = True
			disconnectButton.Enabled = False
			infoLabel.Text = "Desconectado"
			infoLabel.ForeColor = Color.Red
		ElseIf s = ConnectionStates.Connecting Then
			autoAssign.Checked = False
			connectButton.Enabled = False
			disconnectButton.Enabled = False
			infoLabel.Text = "Conectando"
			infoLabel.ForeColor = Color.Red
		ElseIf s = ConnectionStates.Syncing Then
			autoAssign.Checked = False
			connectButton.Enabled = False
			disconnectButton.Enabled = True
			infoLabel.Text = "Sincronizando"
			infoLabel.ForeColor = Color.Green
		ElseIf s = ConnectionStates.active Then
			autoAssign.Checked = True
			connectButton.Enabled = False
			disconnectButton.Enabled = True
			infoLabel.Text = "Activo"
			infoLabel.ForeColor = Color.Green
			' This must come after enabledButtons. That call has already turned mdlExpansionButton
			' on, and the device value read into mdlExpansion decides its final state.
			Connection.equipo.PGetModExpansionIn(mdlExpansion, ok)
			mdlExpansionButton.Enabled = mdlExpansion
		End If
		' The state is stored last, after all the control changes for it have been made.
		Connection.connectionState = s
	End Sub

	Private Sub readDaltalixButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles readDaltalixButton.Click
		On Error Resume Next
		' The button is disabled for the duration of the read so a second click cannot start
		' another one. Under On Error Resume Next it is re-enabled even when the read fails.
		readDaltalixButton.Enabled = False
		Call DALTALIX.Connection.readParamsFromDALTALIX()
		readDaltalixButton.Enabled = True
	End Sub

	Private Sub saveButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles saveButton.Click
		On Error Resume Next
		Call saving.GuardarPresetArchivo()
	End Sub

	Private Sub assignButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles assignButton.Click
		On Error Resume Next
		Call Connection.setAll()
		' The timer is started only after Connection.setAll has returned.
		timers.timerCheckCola.Start()
	End Sub

	Private Sub presetButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles presetButton.Click
		On Error Resume Next
		' The True argument separates this from the default-load button, which calls PSetPreset
		' with False.
		Call Connection.equipo.PSetPreset(True, ok)
	End Sub

	Private Sub BorrarPreset_click(ByVal sender As Object, ByVal e As EventArgs) Handles borraPresetButton.Click
		On Error Resume Next
		Dim respuesta As String
		' The dialog is pre-filled with 0000. Pressing Cancel returns an empty string, which lands
		' in the outer Else and shows the same error message.
		respuesta = InputBox("Contraseña", "DALTALIX Equalizer", "0000")
		If respuesta <> "" Then
			' AndAlso keeps non-numeric text away from the numeric comparison. The comparison
			' converts the string to a number, so a numeric entry such as 08375 also matches.
			If IsNumeric(respuesta) AndAlso respuesta = 8375 Then
				Call Connection.equipo.PSetPreset(False, ok)
			Else
				MsgBox("Contraseña Incorrecta", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "DALTALIX Equalizer")
			End If
		Else
			MsgBox("Contraseña Incorrecta", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "DALTALIX Equalizer")
		End If
	End Sub

	Private Sub resetbutton_click(ByVal sender As Object, ByVal e As EventArgs) Handles resetButton.Click
		On Error Resume Next
		Dim respuesta As String
		respuesta = InputBox("Contraseña", "DALTALIX Equalizer", "0000")
		If respuesta <> "" Then
			If IsNumeric(respuesta) AndAlso respuesta = 8375 Then
				' After the device reset, main2 is put into the disconnected state, which locks
				' the controls and brings back Conectar.
				Call Connection.equipo.PSetReset(ok)
				Call main2.setState(ConnectionStates.disconnected)
			Else
				MsgBox("Contraseña Incorrecta", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "DALTALIX Equalizer")
			End If
		Else
			MsgBox("Contraseña Incorrecta", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "DALTALIX Equalizer")
		End If
	End Sub

	Private Sub GUI2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		On Error Resume Next
		' The VU timer is stopped and released before the device is finished and closed. This way
		' no tick runs against an equipo that has been set to Nothing.
		If timers.timerUpdateVum IsNot Nothing Then
			Call timers.timerUpdateVum.Stop()
			timers.timerUpdateVum = Nothing
		End If
		Call Connection.equipo.PFinish()
		Call Connection.equipo.Close()
		Connection.equipo = Nothing
		' Panel number -1 is passed to showPanel. The End statement after it then stops the whole
		' application at once instead of letting the close finish normally.
		Call showPanel(-1)
		End
	End Sub

	Private Sub GUI2_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

	End Sub
End Class
