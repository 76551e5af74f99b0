' Polls the audio device and refreshes the UI through Windows Forms timers that share the
' module-level state below. initializeTimers sets the intervals and leaves every timer disabled,
' so other code must enable the ones it needs. timerConnect polls FbDSPActivo to detect connect
' and dropout. timerDSPReady waits for OK, switches to Leyendo and hands off to
' timerLecturaDALTALIX, which reads the parameters once. timerUpdateVum mirrors meter levels into
' the matrix and meter columns, and timerCheckConnection disconnects on faults and shows the
' disconnected state. Each handler uses On Error Resume Next, so a failing statement is skipped
' and the rest of the tick still runs.
Imports System.Windows.Forms

Module timers
    ''' <summary>
    ''' Counts consecutive timerConnect ticks where the device is neither OK nor synchronising. It
    ''' returns to 0 on any ready tick and after reaching 99.
    ''' </summary>
    Public ContDesconectado As Integer = 0
    ''' <summary>
    ''' Set on the first ready tick so that Connection.activate runs once per connection. It is
    ''' cleared on dropout, so the next ready tick activates again.
    ''' </summary>
    Public unaVezConectado As Boolean = False
    Public WithEvents timerConnect As New Windows.Forms.Timer
    Public WithEvents timerDSPReady As New Windows.Forms.Timer
    Public WithEvents timerUpdateVum As New Windows.Forms.Timer
    Public WithEvents timerCheckConnection As New Windows.Forms.Timer
    Public WithEvents timerCheckCola As New Windows.Forms.Timer
    Public WithEvents timerSupport As New Windows.Forms.Timer
    ''' <summary>
    ''' Used as a fault counter: when its Value is above zero while connected, timerCheckConnection
    ''' disconnects and sets it back to 0.
    ''' </summary>
    Public WithEvents faults As New NumericUpDown
    Public WithEvents timerLecturaDALTALIX As New Windows.Forms.Timer
    Public Const PRESENCIA_CHECK_INTERVAL = 1000
    Private lim As Integer = 500
    Private counter1 As Integer
    Private counter2 As Integer

    ''' <summary>
    ''' Intervals are in milliseconds: 30 for connect polling, 50 for meters, 100, 200, 300, 500 and
    ''' 3000 for the others. Enabling a timer is left to the callers.
    ''' </summary>
    Sub initializeTimers()
        On Error Resume Next
        timerConnect.Interval = 30
        timerConnect.Enabled = False
        timerDSPReady.Interval = 200
        timerDSPReady.Enabled = False
        timerUpdateVum.Interval = 50
        timerUpdateVum.Enabled = False
        timerCheckConnection.Interval = 300
        timerCheckConnection.Enabled = False
        timerCheckCola.Interval = 100
        timerCheckCola.Enabled = False
        timerSupport.Interval = 3000
        timerSupport.Enabled = False
        timerLecturaDALTALIX.Interval = 500
        timerLecturaDALTALIX.Enabled = False
        counter1 = 0
        counter2 = 0

    End Sub


    Public Sub timerConnect_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timerConnect.Tick
        On Error Resume Next


        ' Until the device object exists, the tick does nothing, and the dropout counter does not
        ' advance.
        If (equipo IsNot Nothing) Then
            ' daltalixState is refreshed here on every tick, and the tests below read it after
            ' this call.
            equipo.FbDSPActivo(daltalixState)

            If daltalixState = equipo.OK Or daltalixState = equipo.EQUIPO_SINCRONIZANDOSE Then
                ContDesconectado = 0
                If unaVezConectado = False Then
                    unaVezConectado = True
                    ' This runs only on the transition from not-connected, because unaVezConectado
                    ' stays True while ticks keep reporting ready.
                    Connection.activate()
                End If

            Else
                ContDesconectado += 1

            End If
            ' After 99 consecutive ticks without OK or EQUIPO_SINCRONIZANDOSE, at 30 ms each (about
            ' 3 s), the device is marked inactive. Any ready tick resets the count.
            If ContDesconectado = 99 Then
                ' Clearing the flag makes a later ready tick call Connection.activate again.
                unaVezConectado = False
                ContDesconectado = 0
                main2.setState(State.Inactiva)
                'aca se reinicializa todo el estado anterior porque se desconecto...
            End If


        End If


    End Sub
    Private Sub timerUpdateVum_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timerUpdateVum.Tick
        On Error Resume Next
        ' Indexes 1 to 4 are used, one per mixer. Each mixer starts each tick unmarked.
        Dim canPrint(4) As Boolean
        Dim val As Double

        For j As Integer = 1 To 4
            canPrint(j) = False
        Next
        equipo.FbDSPActivo(daltalixState)
        ' Meters update only when the state is OK, not while synchronising, and only with
        ' autoAssign checked. Otherwise every display keeps its last value.
        If daltalixState = equipo.OK And main2.autoAssign.Checked Then
            For i As Integer = 1 To 16

                'vumetros entrada

                equipo.PGetVumetroCE(i, ok, val)
                ' An input below -30 turns its matrix signal off. Otherwise it can mark mixers as
                ' carrying signal.
                If val < -30 Then
                    mat2.signalOff(i)
                Else
                    mat2.signalOn(i)
                    For j As Integer = 1 To 4
                        If canPrint(j) = False Then
                            ' Mixer j is marked when input i has mixerIns(j,i,1) above -90 and
                            ' mixerIns(j,i,2) equal to 0, and either mixerIns(j,i,3) is nonzero or
                            ' mixer j has no solo. Once marked, a mixer stays marked for the rest
                            ' of this tick.
                            If mixerIns(j, i, 1) > -90 AndAlso mixerIns(j, i, 2) = 0 AndAlso (mixerIns(j, i, 3) <> 0 Or anySoloMixer(j) = False) Then
                                canPrint(j) = True
                            End If
                        End If
                    Next
                End If
                For j As Integer = 1 To 4
                    If canPrint(j) = True Then
                        mat2.signalOn(j + 16)
                    Else
                        mat2.signalOff(j + 16)
                    End If
                Next

                val = vumetroFunc(val)
                ' Only channels 1 to 8 have on-screen meter columns, and the value is scaled by
                ' vumetroFunc first.
                If i > 0 And i < 9 Then inControls(i).vumetroColumn.setValue(val)
            Next

            For i As Integer = 1 To 16

                'vumetros salidas
                equipo.PGetVumetroCS(i, ok, val)

                ' Output signal presence is shown through the line title colour rather than
                ' signalOn, using the same -30 threshold.
                If val < -30 Then
                    mat2.getLine(i).TitleColor = Color.Gray
                Else
                    mat2.getLine(i).TitleColor = Color.Red
                End If
                val = vumetroFunc(val)
                If i > 0 And i < 9 Then outControls(i).vumetroColumn.setValue(val)
            Next

        End If


    End Sub
    Private Sub timerCheckConnection_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timerCheckConnection.Tick
        On Error Resume Next

        ' The comparison depends on the State order: any state at or above Conectado counts as
        ' connected.
        If (Connection.connectionState >= State.Conectado And faults.Value > 0) Then
            Connection.disconnect()
            faults.Value = 0
        End If
        ' While inactive, each 300 ms tick rewrites the disconnected label and re-enables
        ' connecting.
        If (connectionState = State.Inactiva) Then
            main2.infoLabel.Text = "Desconectado"
            main2.infoLabel.ForeColor = Color.Red
            main2.connectAvailable(True)
        End If


    End Sub
    Private Sub timerDSPReady_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timerDSPReady.Tick
        On Error Resume Next
        equipo.FbDSPActivo(daltalixState)
        If daltalixState = equipo.OK Then
            ' This timer is disabled before the state change, so the handoff to timerLecturaDALTALIX
            ' happens once. Only OK counts here, while timerConnect also accepts
            ' EQUIPO_SINCRONIZANDOSE.
            timerDSPReady.Enabled = False
            main2.setState(State.Leyendo)
            timerLecturaDALTALIX.Enabled = True

        End If
    End Sub
    Private Sub timerLecturaDALTALIX_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timerLecturaDALTALIX.Tick
        On Error Resume Next
        equipo.FbDSPActivo(daltalixState)
        If daltalixState = equipo.OK Then
            ' This timer is disabled before reading, so readParamsFromDALTALIX runs once per enable.
            timerLecturaDALTALIX.Enabled = False
            readParamsFromDALTALIX()
        End If
    End Sub
End Module
