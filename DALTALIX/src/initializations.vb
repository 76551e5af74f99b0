' Option Strict Off permits the late-bound calls made on parent objects here.
' initializeParameterValues resets every shared parameter array to defaults: zero gains, -100
' meter readings, flat eq bands and fixed compressor and limiter patterns. The other routines each
' build a PopupForm or a control on main2 and bind its events to routines in eventHandlers.
' initializeGUI2 builds the routing matrix, gain panels, channel buttons and matrix presets on
' main2, in that order. The routing matrix and gain panels receive the outputRouting, inGains and
' outGains arrays that initializeParameterValues fills.
Option Strict Off
Imports System.Runtime.InteropServices.Marshal
Module initializations

#Region "Initialize parameter values"

    Public Sub initializeParameterValues()
        On Error Resume Next

        mustSave = False

        Dim i As Integer
        ' Input channels 1 to 8 start at zero gain with the meter at -100, and each of their seven
        ' eq bands gets the gain, frequency and q shown.
        For i = 1 To 8

            inGains(i) = 0
            inVumetro(i) = -100

            Dim j As Integer
            For j = 1 To 7
                inEq(i, j, 1) = 0      'Linear gain
                inEq(i, j, 2) = 1000   'Frequency
                inEq(i, j, 3) = 300    'q
            Next
            Dim k As Integer
            ' Parameters 1 to 6 are cleared first, then 2 to 4 are overwritten with 1. The final
            ' row for each channel is 0,1,1,1,0,0.
            For k = 1 To 6
                compresor(i, k) = 0
            Next
            For k = 2 To 4
                compresor(i, k) = 1
            Next
        Next


        ' Outputs mirror the inputs, with limitador in the place of compresor, so each row ends as
        ' the same 0,1,1,1,0,0.
        For i = 1 To 8

            outGains(i) = 0
            outVumetro(i) = -100

            Dim j As Integer
            For j = 1 To 7
                outEq(i, j, 1) = 0      'Linear gain
                outEq(i, j, 2) = 1000   'Frequency
                outEq(i, j, 3) = 300    'q
            Next
            Dim k As Integer
            For k = 1 To 6
                limitador(i, k) = 0
            Next
            For k = 2 To 4
                limitador(i, k) = 1
            Next
        Next

        ' All 16 routing entries start at 1. initializeRouting2 passes this array to the routing
        ' matrix.
        For i = 1 To 16
            outputRouting(i) = 1
        Next

        ' Each of the four mixers gets 16 inputs of 3 parameters and 3 output parameters, all
        ' zeroed.
        For i = 1 To 4
            For j As Integer = 1 To 16
                For k As Integer = 1 To 3
                    mixerIns(i, j, k) = 0
                Next
            Next
            For j As Integer = 1 To 3
                mixerOuts(i, j) = 0
            Next
        Next

        For i = 1 To 8
            For j As Integer = 1 To 4
                tono(i, j) = 0
            Next
        Next

        ' tonoMaster entries 1 and 2 are zeroed and entry 3 is set to 1000.
        For i = 1 To 2
            tonoMaster(i) = 0
        Next
        tonoMaster(3) = 1000

        For i = 1 To 8
            For j As Integer = 1 To 2
                delay(i, j) = 0
            Next
        Next

        whiteNoise(1) = 0   'Noise off
        whiteNoise(2) = 1   'White noise selected

        pinkNoise(1) = 0
        pinkNoise(2) = 1

        ' The four matrix presets of 16 entries each start at zero.
        For i = 1 To 4
            For j As Integer = 1 To 16
                matrixConfigs(i, j) = 0
            Next
        Next

    End Sub


    Public Sub initializeNamesForm()
        On Error Resume Next
        namesForm = New PopupForm
        namesForm.Text = "Nombre Canal "
        namesForm.SetBounds(namesForm.Left, namesForm.Top, 570, 550)

        Dim i As Integer


        ' TextBoxes 0 to 22 are created and all receive the TextChanged handler. Only 1 to 16 get
        ' positions and fonts below; the others stay at default bounds on the form.
        For i = 0 To 22


            inputNames(i) = New TextBox
            inputNames(i).Parent = namesForm
            inputNames(i).TabIndex = i


        Next

        For i = 1 To 16
            outputNames(i) = New TextBox
            outputNames(i).Parent = namesForm
            ' TabIndex reuses i, so each output box shares its tab index with the input box on the
            ' same row.
            outputNames(i).TabIndex = i

        Next

        ' These label arrays are local. The labels stay alive because each is parented to
        ' namesForm.
        Dim inlabels(16) As Label
        Dim outlabels(16) As Label

        ' Rows start at y 40 and step by 30, so row 16 sits at y 490 inside the 550-high form. The
        ' columns are at x 10, 150, 300 and 450.
        For i = 1 To 16

            inlabels(i) = New Label
            inlabels(i).SetBounds(10, 40 + (i - 1) * 30, 130, 25)
            inlabels(i).Font = New Font("Comic Sans MS", 10.0, FontStyle.Bold, GraphicsUnit.Point)
            inlabels(i).TextAlign = ContentAlignment.MiddleCenter
            ' Rows 1 to 8 are physical channels. Rows 9 to 16 restart the count for CobraNet, so
            ' row 11 reads E.CobraNet 3.
            If i <= 8 Then
                inlabels(i).Text = "E.Física " & i & ":"
            Else : inlabels(i).Text = "E.CobraNet " & i - 8 & ":"
            End If
            inlabels(i).Parent = namesForm

            inputNames(i).SetBounds(150, 40 + (i - 1) * 30, 100, 25)
            inputNames(i).Font = New Font("Comic Sans MS", 10.0, FontStyle.Bold, GraphicsUnit.Point)
            inputNames(i).TextAlign = HorizontalAlignment.Center

            outlabels(i) = New Label
            outlabels(i).SetBounds(300, 40 + (i - 1) * 30, 140, 25)
            outlabels(i).Font = New Font("Comic Sans MS", 10.0, FontStyle.Bold, GraphicsUnit.Point)
            outlabels(i).TextAlign = ContentAlignment.MiddleCenter
            If i <= 8 Then
                outlabels(i).Text = "S.Física " & i & ":"
            Else : outlabels(i).Text = "S.CobraNet " & i - 8 & ":"
            End If
            outlabels(i).Parent = namesForm

            outputNames(i).SetBounds(450, 40 + (i - 1) * 30, 100, 25)
            outputNames(i).Font = New Font("Comic Sans MS", 10.0, FontStyle.Bold, GraphicsUnit.Point)
            outputNames(i).TextAlign = HorizontalAlignment.Center

        Next
        For i = 0 To 22
            AddHandler inputNames(i).TextChanged, AddressOf inputNameChanged

        Next
        For i = 1 To 16
            AddHandler outputNames(i).TextChanged, AddressOf outputNameChanged
        Next
    End Sub

    Public Sub initializeInputControl()
        On Error Resume Next
        Dim i As Integer

        For i = 1 To 8


            inControlForms(i) = New PopupForm
            inControlForms(i).Text = "Entrada " & i
            ' Passing the form's own Left and Top keeps its position, so only the size changes, to
            ' 750 by 550.
            inControlForms(i).SetBounds(inControlForms(i).Left, inControlForms(i).Top, 750, 550)
            ' The channel strip sits at (10, 50) inside its form. setInControl then gives the form
            ' the same channel number.
            inControls(i) = New inputControl(i, 10, 50, inControlForms(i))
            inControlForms(i).setInControl(i)

            ' The equalizer, gain fader and compressor each report to their own eventHandlers
            ' routine. inputControl exposes them as public fields for exactly this wiring.
            AddHandler inControls(i).equalizer.parameterChanged, AddressOf eventHandlers.eqParameterChanged2in
            AddHandler inControls(i).gainControl.ValueChanged, AddressOf eventHandlers.gainChanged2in
            AddHandler inControls(i).compressor.parameterChanged, AddressOf eventHandlers.compressorParameterChanged2
        Next

    End Sub

    Public Sub initializeMixerControl()
        On Error Resume Next
        Dim i As Integer
        For i = 1 To 4
            mixerControlForms(i) = New PopupForm
            mixerControlForms(i).Text = "Mezclador " & i
            mixerControlForms(i).SetBounds(mixerControlForms(i).Left, mixerControlForms(i).Top, 800, 400)
            mixerControls(i) = New mixer(i, 16, 10, 30, mixerControlForms(i), -100, 12, 4, 100, 35, 25, 1120, 10, 25, "Panel", True)

            ' Input-side and output-side mixer changes go to separate handlers.
            AddHandler mixerControls(i).inParamChanged, AddressOf eventHandlers.mixerInParamChanged2
            AddHandler mixerControls(i).outparamChanged, AddressOf eventHandlers.mixerOutParamChanged2
        Next

    End Sub

    Public Sub initializeOutputControl()
        On Error Resume Next
        Dim i As Integer
        For i = 1 To 8
            outControlForms(i) = New PopupForm
            outControlForms(i).Text = "Salida " & i
            outControlForms(i).SetBounds(outControlForms(i).Left, outControlForms(i).Top, 750, 550)
            ' Same layout as the input forms. The output strip adds limiter and delay events, each
            ' with its own handler.
            outControls(i) = New outputControl(i, 10, 50, outControlForms(i))
            outControlForms(i).setOutControl(i)
            AddHandler outControls(i).equalizer.parameterChanged, AddressOf eventHandlers.eqParameterChanged2out
            AddHandler outControls(i).gainControl.ValueChanged, AddressOf eventHandlers.gainChanged2out
            AddHandler outControls(i).limiter.parameterChanged, AddressOf eventHandlers.limiterParameterChanged2
            AddHandler outControls(i).delay.paramChanged, AddressOf eventHandlers.delayParamChanged
        Next
    End Sub

    Public Sub initializeTono()
        On Error Resume Next
        tonoControlForm = New PopupForm
        tonoControlForm.Text = "Tono"
        tonoControlForm.SetBounds(tonoControlForm.Left, tonoControlForm.Top, 600, 370)
        ton = New generalTonoControl(1, 8, 10, 40, tonoControlForm, -100, 0, 25, 10, 50, 100, 35, 25, 1120, 10, 28, "Tono Controller", True)
        ' Per-channel tone changes and master changes arrive through separate events.
        AddHandler ton.paramChanged, AddressOf eventHandlers.tonoParamChanged
        AddHandler ton.masterParamChanged, AddressOf eventHandlers.tonoMasterParamChanged

    End Sub

    Public Sub initializeBundleControls()
        On Error Resume Next
        bundlesControlForm = New PopupForm
        bundlesControlForm.Text = "Control Bundles"
        bundlesControlForm.SetBounds(bundlesControlForm.Left, bundlesControlForm.Top, 785, 450)
        ' The form's Left and Top are passed as the control's position.
        ObjBundle = New bdlControl(bundlesControlForm.Left, bundlesControlForm.Top, bundlesControlForm)
        AddHandler ObjBundle.BundleChanged, AddressOf eventHandlers.BundleChanged
        AddHandler ObjBundle.SubMapChanged, AddressOf eventHandlers.SubMapChanged
    End Sub

    Public Sub initializeMdlExpansionControls()
        On Error Resume Next
        mdlExpansionForm = New PopupForm
        mdlExpansionForm.Text = "Modulo de Expansión"
        mdlExpansionForm.SetBounds(mdlExpansionForm.Left, mdlExpansionForm.Top, 760, 580)
        ObjMdlExpansion = New mdlExpansionControl(mdlExpansionForm.Left, mdlExpansionForm.Top, mdlExpansionForm)

        ' Each change request raised by the expansion control is bound to its own handler.
        AddHandler ObjMdlExpansion.configuraCierre, AddressOf eventHandlers.ConfiguraCierreChange
        AddHandler ObjMdlExpansion.solicitudCambioStatusCierre, AddressOf eventHandlers.EstadoCierreChange
        AddHandler ObjMdlExpansion.SolicitudCambioStatusCbxAtenuadores, AddressOf eventHandlers.Atenuador24VChange
        AddHandler ObjMdlExpansion.SolicitudCambioStatusCbxMntSistema, AddressOf eventHandlers.MonitorSistemaChange
        AddHandler ObjMdlExpansion.SolicitudCambioStatusCbxCom485, AddressOf eventHandlers.Comunicaciones485Change
        AddHandler ObjMdlExpansion.SolicitudCambioStatusCbxConfA1, AddressOf eventHandlers.ConfiguraMicA1Change
        AddHandler ObjMdlExpansion.SolicitudCambioStatusCbxConfAtenuadores, AddressOf eventHandlers.ConfiguraConfAtenuadoresChange
        AddHandler ObjMdlExpansion.solicitudCambioStatusCbxConfMicAvan, AddressOf eventHandlers.ConfiguraEnableMicAvanChange
        AddHandler ObjMdlExpansion.solicitudCambioParamMicAvan, AddressOf eventHandlers.ConfiguraParamMicAvan
    End Sub

    Public Sub initializeNoise()
        On Error Resume Next
        noiseControlForm = New PopupForm
        noiseControlForm.Text = "G.Ruido"
        noiseControlForm.SetBounds(noiseControlForm.Left, noiseControlForm.Top, 225, 340)


        white = New noiseControl(1, 30, 40, noiseControlForm, "Blanco")
        ' White and pink share noiseParamChanged. They are built with indexes 1 and 2.
        AddHandler white.valueChanged, AddressOf eventHandlers.noiseParamChanged

        pink = New noiseControl(2, 130, 40, noiseControlForm, "Rosa")
        AddHandler pink.valueChanged, AddressOf eventHandlers.noiseParamChanged

    End Sub

    Public Sub initializeGainPanels2()
        On Error Resume Next
        ' The input panel is index 1 at y 10 and is given inGains. The output panel is index 2 at
        ' y 240 with outGains. Both report through gainChanged.
        gni2 = New panel(1, 8, 5, 10, main2, inGains, -18, 12, 5, 160, 44, 30, 15, 300, 10, 5, "inGains", True)
        AddHandler gni2.valueChanged, AddressOf eventHandlers.gainChanged
        gno2 = New panel(2, 8, 5, 240, main2, outGains, -18, 12, 5, 160, 44, 30, 15, 300, 10, 5, "outGains", True)
        AddHandler gno2.valueChanged, AddressOf eventHandlers.gainChanged

    End Sub

    Public Sub createControlButtons()
        On Error Resume Next



        Dim fontb As Font
        fontb = New Font("Times New Roman", 10, FontStyle.Bold, GraphicsUnit.Point)

        Dim i As Integer
        For i = 1 To 8
            main2.inControlButtons(i) = New Button
            ' Buttons are 45 wide on a 49 step, leaving a 4-pixel gap, so E 8 starts at x 348.
            ' Input buttons sit at y 180.
            main2.inControlButtons(i).SetBounds(5 + (i - 1) * 49, 180, 45, 45)
            main2.inControlButtons(i).Parent = main2
            main2.inControlButtons(i).TabIndex = i
            main2.inControlButtons(i).TextAlign = ContentAlignment.MiddleCenter
            main2.inControlButtons(i).Text = "E " & i
            main2.inControlButtons(i).Font = fontb
            main2.inControlButtons(i).Visible = True
            ' All sixteen channel buttons share controlChosen.
            AddHandler main2.inControlButtons(i).Click, AddressOf eventHandlers.controlChosen
        Next

        fontb = New Font("Times New Roman", 9, FontStyle.Bold, GraphicsUnit.Point)
        For i = 1 To 8
            main2.outControlButtons(i) = New Button
            main2.outControlButtons(i).SetBounds(5 + (i - 1) * 49, 410, 45, 45)
            main2.outControlButtons(i).Parent = main2
            ' Output tab indexes 9 to 16 follow the inputs' 1 to 8.
            main2.outControlButtons(i).TabIndex = 8 + i
            main2.outControlButtons(i).TextAlign = ContentAlignment.MiddleCenter
            main2.outControlButtons(i).Text = "S " & i
            main2.outControlButtons(i).Font = fontb
            main2.outControlButtons(i).Visible = True
            AddHandler main2.outControlButtons(i).Click, AddressOf eventHandlers.controlChosen
        Next

    End Sub

    Public Sub initializeMatrixConfig2()
        On Error Resume Next
        cnf2 = New matrixConfig2(1, 405, 475, main2, "Presets Matriz")
        AddHandler cnf2.configChanged, AddressOf eventHandlers.matrixConfigChanged2
    End Sub


    Public Sub initializeGUI2()
        On Error Resume Next
        ' initializeRouting2 has no error handler of its own. An error inside it returns here,
        ' skips the rest of that routine, and Resume Next carries on with initializeGainPanels2.
        ' Every step places controls on main2, so main2 must exist first.
        initializeRouting2()
        initializeGainPanels2()
        createControlButtons()
        initializeMatrixConfig2()
    End Sub

    Public Sub initializeRouting2()

        ' Receives outputRouting, which initializeParameterValues sets to all 1.
        mat2 = New routingMatrix2(1, 16, 22, 400, 5, main2, outputRouting, 22, 12, 4, 2, True, "Routing Matrix")

        AddHandler mat2.change, AddressOf eventHandlers.routingChanged

    End Sub

#End Region


End Module
