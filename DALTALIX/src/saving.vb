''' <summary>
''' Stores the settings held in shared arrays and in ObjBundle as preset files, in two formats. The
''' binary .pst format is written whole by saveAll and read back whole by loadAll in one fixed order
''' of 831 values. save patches single values in place by seeking to positions derived from that
''' same order. The text .prt format holds one line per group, with every value followed by a
''' separator. GuardarPresetArchivo writes it, and CargaPresetArchivo checks the separator count
''' before consuming the values one at a time through SacaDatos. The isSaving and mustSave flags
''' coordinate overlapping saveAll calls, and filePath links the dialogs to the later single-value
''' writes.
''' </summary>
Module saving

    ''' <summary>
    ''' Written after every value in the text format, including the last one on each line; SacaDatos
    ''' splits on it and the format check counts it.
    ''' </summary>
    Private Const SEPARADOR = "|"
    ''' <summary>
    ''' Total values in a text preset: 8+8+16+168+168+64+64+192+12+32+3+16+2+2+8+4+64+64 = 895, and
    ''' each value carries one separator.
    ''' </summary>
    Private Const NUM_SEPARADOR = 895
    ''' <summary>
    ''' True only while saveAll is writing; a saveAll call that finds it set writes nothing and only
    ''' records mustSave.
    ''' </summary>
    Public isSaving As Boolean
    ''' <summary>
    ''' Set by a saveAll call that arrived during a write, so the writing call runs saveAll once
    ''' more when it finishes.
    ''' </summary>
    Public mustSave As Boolean

    ''' <summary>
    ''' Asks for a .pst path, then writes every setting group as 8-byte slots in the exact order
    ''' that save's offsets and loadAll's reads assume.
    ''' </summary>
    Public Sub saveAll()
        ' A failing statement is skipped and execution continues, so isSaving is still cleared
        ' even if a write fails.
        On Error Resume Next

        Dim openDial As New SaveFileDialog
        openDial.Filter = "Archivos de Preset (*.pst)|*.pst"
        openDial.CheckFileExists = False
        openDial.Title = "Guardar Preset"
        openDial.ShowDialog()

        ' Cancelling the dialog leaves FileName empty, so nothing is written and filePath keeps
        ' its previous value.
        If openDial.FileName <> "" Then
            ' filePath is shared; later single-value calls to save write into this same file.
            filePath = openDial.FileName
        Else
            Exit Sub
        End If

        mustSave = False
        If isSaving Then
            mustSave = True
            Exit Sub
        Else
            isSaving = True
        End If

        ' OpenOrCreate does not truncate an existing file, so this overwrites from the start; save
        ' relies on the same mode to patch one slot and keep the rest.
        Using bw As New System.IO.BinaryWriter(System.IO.File.Open(filePath, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Write))

            ' input gains
            For i As Integer = 1 To 8
                bw.Write(inGains(i))
            Next i

            ' output gains
            For i As Integer = 1 To 8
                bw.Write(outGains(i))
            Next i

            ' output routing
            For i As Integer = 1 To 16
                ' Converted to Double so each routing entry fills a slot of the same size as its
                ' neighbours, keeping later offsets and loadAll's ReadDouble sequence aligned.
                bw.Write(CDbl(outputRouting(i)))
            Next i

            ' input equalizers
            For i As Integer = 1 To 8
                ' k runs innermost, so each j spans 3 slots and each i spans 21; the inEq seek in
                ' save reproduces this layout.
                For j As Integer = 1 To 7
                    For k As Integer = 1 To 3
                        bw.Write(inEq(i, j, k))
                    Next k
                Next j
            Next i

            ' output equalizers
            For i As Integer = 1 To 8
                For j As Integer = 1 To 7
                    For k As Integer = 1 To 3
                        bw.Write(outEq(i, j, k))
                    Next k
                Next j
            Next i

            ' compresor
            For i As Integer = 1 To 8
                For j As Integer = 1 To 6
                    bw.Write(compresor(i, j))
                Next j
            Next i

            ' Limitador
            For i As Integer = 1 To 8
                For j As Integer = 1 To 6
                    bw.Write(limitador(i, j))
                Next j
            Next i

            ' mixer inputs
            For i As Integer = 1 To 4
                For j As Integer = 1 To 16
                    For k As Integer = 1 To 3
                        bw.Write(mixerIns(i, j, k))
                    Next k
                Next j
            Next i

            ' mixer outputs
            For i As Integer = 1 To 4
                For j As Integer = 1 To 3
                    bw.Write(mixerOuts(i, j))
                Next j
            Next i

            ' tono
            For i As Integer = 1 To 8
                For j As Integer = 1 To 4
                    bw.Write(tono(i, j))
                Next j
            Next i

            ' tono master
            For i As Integer = 1 To 3
                bw.Write(tonoMaster(i))
            Next i

            ' delay
            For i As Integer = 1 To 8
                For j As Integer = 1 To 2
                    bw.Write(delay(i, j))
                Next j
            Next i

            ' noise generator
            bw.Write(whiteNoise(1))
            bw.Write(whiteNoise(2))
            bw.Write(pinkNoise(1))
            bw.Write(pinkNoise(2))

            ' bundle
            For i As Integer = 1 To 8
                ' Bundle values come from ObjBundle getters and are stored as Double; loadAll
                ' converts them back with CInt.
                bw.Write(CDbl(ObjBundle.getBundleRx(i)))
            Next i
            For i As Integer = 1 To 4
                bw.Write(CDbl(ObjBundle.getBundleTx(i)))
            Next i

            ' submap
            For i As Integer = 1 To 8
                For j As Integer = 1 To 8
                    ' Eight rows of eight receive entries, followed by four rows of eight transmit
                    ' entries, ending the file at value 831.
                    bw.Write(CDbl(ObjBundle.getSubMapRx(i, j)))
                Next j
            Next i
            For i As Integer = 1 To 4
                For j As Integer = 1 To 8
                    bw.Write(CDbl(ObjBundle.getSubMapTx(i, j)))
                Next j
            Next i

        End Using

        ' Cleared after the Using block has closed the file, so a rerun can open it again.
        isSaving = False

        If mustSave Then
            ' The rerun starts again from the save dialog, so the user picks the path a second
            ' time.
            saveAll()
        End If
    End Sub

    ''' <summary>
    ''' Writes one changed value into the current preset file at the same position saveAll gives it.
    ''' It also handles the separate matrixconfig, inNames and outNames files chosen by type.
    ''' </summary>
    Public Sub save(ByVal type As String, ByVal index As Integer, ByVal index2 As Integer, ByVal index3 As Integer)
        On Error Resume Next

        Dim offset As Integer

        ' Offsets count values written before each group in saveAll. For example, inEq starts at
        ' 32 because 8 input gains, 8 output gains and 16 routings come first.
        Select Case type
            Case "inGain"
                offset = 0
            Case "outGain"
                offset = 8
            Case "routing"
                offset = 16
            Case "inEq"
                offset = 32
            Case "outEq"
                offset = 200
            Case "compresor"
                offset = 368
            Case "limitador"
                offset = 416
            Case "mixerIn"
                offset = 464
            Case "mixerOut"
                offset = 656
            Case "tono"
                offset = 668
            Case "tonoMaster"
                offset = 700
            Case "delay"
                offset = 703
            Case "noise"
                offset = 719
            Case "bundle"
                offset = 723
            Case "submap"
                offset = 731
        End Select

        ' Turns the slot count into a byte position using the size of Len(CDec(0)); a type with no
        ' case above keeps offset 0.
        offset = offset * Len(CDec(0))

        ' The preset file is opened for every type, including matrixconfig, inNames and outNames,
        ' for which the Select below writes nothing into it.
        Using bw As New System.IO.BinaryWriter(System.IO.File.Open(filePath, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Write))
            Select Case type
                Case "inGain"
                    bw.Seek((index - 1) * Len(CDec(0)) + offset, System.IO.SeekOrigin.Begin)
                    bw.Write(inGains(index))
                Case "outGain"
                    bw.Seek((index - 1) * Len(CDec(0)) + offset, System.IO.SeekOrigin.Begin)
                    bw.Write(outGains(index))
                Case "routing"
                    bw.Seek((index - 1) * Len(CDec(0)) + offset, System.IO.SeekOrigin.Begin)
                    bw.Write(CDbl(outputRouting(index)))
                Case "inEq"
                    ' Example: channel 2, band 3, parameter 1 gives (1*21 + 2*3 + 0) = 27, so the
                    ' slot is 32 + 27 = 59 before scaling.
                    bw.Seek(((index - 1) * 3 * 7 + (index2 - 1) * 3 + (index3 - 1)) * Len(CDec(0)) + offset, System.IO.SeekOrigin.Begin)
                    bw.Write(inEq(index, index2, index3))
                Case "outEq"
                    bw.Seek(((index - 1) * 3 * 7 + (index2 - 1) * 3 + (index3 - 1)) * Len(CDec(0)) + offset, System.IO.SeekOrigin.Begin)
                    bw.Write(outEq(index, index2, index3))
                Case "compresor"
                    ' Six parameters per channel: channel 3, parameter 2 gives (2*6 + 1) = 13
                    ' slots past 368, that is slot 381.
                    bw.Seek((CInt((index - 1) * 6 + (index2 - 1))) * Len(CDec(0)) + offset, System.IO.SeekOrigin.Begin)
                    bw.Write(compresor(index, index2))
                Case "limitador"
                    bw.Seek((CInt((index - 1) * 6 + (index2 - 1))) * Len(CDec(0)) + offset, System.IO.SeekOrigin.Begin)
                    bw.Write(limitador(index, index2))
                Case "mixerIn"
                    bw.Seek(((index - 1) * 3 * 16 + (index2 - 1) * 3 + (index3 - 1)) * Len(CDec(0)) + offset, System.IO.SeekOrigin.Begin)
                    bw.Write(mixerIns(index, index2, index3))
                Case "mixerOut"
                    ' The column comes from index3 and index2 is not used here: mixer 2, column 3
                    ' gives (1*3 + 2) = 5, that is slot 661.
                    bw.Seek(((index - 1) * 3 + (index3 - 1)) * Len(CDec(0)) + offset, System.IO.SeekOrigin.Begin)
                    bw.Write(mixerOuts(index, index3))
                Case "tono"
                    bw.Seek(((index - 1) * 4 + (index2 - 1)) * Len(CDec(0)) + offset, System.IO.SeekOrigin.Begin)
                    bw.Write(tono(index, index2))
                Case "tonoMaster"
                    bw.Seek((index - 1) * Len(CDec(0)) + offset, System.IO.SeekOrigin.Begin)
                    bw.Write(tonoMaster(index))
                Case "delay"
                    bw.Seek(((index - 1) * 2 + (index2 - 1)) * Len(CDec(0)) + offset, System.IO.SeekOrigin.Begin)
                    bw.Write(delay(index, index2))
                Case "noise"
                    ' Each generator holds two slots, level and mute, so pink noise starts two in.
                    bw.Seek((index - 1) * 2 * Len(CDec(0)) + offset, System.IO.SeekOrigin.Begin)
                    If index = 1 Then
                        bw.Write(whiteNoise(1))
                        bw.Write(whiteNoise(2))
                    ElseIf index = 2 Then
                        bw.Write(pinkNoise(1))
                        bw.Write(pinkNoise(2))
                    End If

            End Select
        End Using

        ' Matrix settings go to matrixconfig.txt in the current working directory as Integer-sized
        ' slots, 16 per row.
        If type = "matrixconfig" Then
            Using bw0 As New System.IO.BinaryWriter(System.IO.File.Open(".\matrixconfig.txt", System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Write))
                ' index2 = 0 rewrites the whole row of 16 entries for index; any other index2
                ' writes that single entry.
                If index2 = 0 Then
                    bw0.Seek(16 * (index - 1) * Len(CInt(0)), System.IO.SeekOrigin.Begin)
                    For i As Integer = 1 To 16
                        bw0.Write(matrixConfigs(index, i))
                    Next
                Else
                    ' Example: index 2, index2 3 gives 16*1 + 2 = 18 Integer slots from the start.
                    bw0.Seek((16 * (index - 1) + (index2 - 1)) * Len(CInt(0)), System.IO.SeekOrigin.Begin)
                    bw0.Write(matrixConfigs(index, index2))
                End If
            End Using
        End If

        If type = "inNames" Then
            ' Passing False overwrites the file, so all 23 input names (indices 0 to 22) are
            ' written each time, one per line.
            Using sw As New System.IO.StreamWriter(".\inNames.txt", False)
                For i As Integer = 0 To 22
                    sw.WriteLine(inputNames(i).Text)
                Next
            End Using
        End If

        If type = "outNames" Then
            ' Likewise, the file is overwritten with the 16 output names, indices 1 to 16.
            Using sw As New System.IO.StreamWriter(".\outNames.txt", False)
                For i As Integer = 1 To 16
                    sw.WriteLine(outputNames(i).Text)
                Next
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Asks for a .pst file, reads it back in saveAll's order into the shared arrays and ObjBundle,
    ''' and then applies the new state.
    ''' </summary>
    Public Sub loadAll()
        On Error Resume Next

        Dim openDial As New OpenFileDialog
        ' The wait form is shown before the dialog, and every exit path below closes it.
        Dim pleaseWait As New pleaseWaitForm
        pleaseWait.Titulo = "Cargando preset"
        pleaseWait.Mensaje = "Por favor, espere unos minutos"
        pleaseWait.Show()

        openDial.Filter = "Archivos de Preset (*.pst)|*.pst"
        openDial.Multiselect = False
        openDial.CheckFileExists = False
        openDial.Title = "Selección de Preset"
        openDial.ShowDialog()

        If openDial.FileName <> "" Then
            filePath = openDial.FileName
        Else
            pleaseWait.Close()
            Exit Sub
        End If

        ' The reads must follow saveAll's write order exactly, 831 values of 8 bytes. A missing
        ' or shorter file is not loaded, so nothing is mixed into the current values and setAll
        ' does not run.
        If Not System.IO.File.Exists(filePath) OrElse FileLen(filePath) < 831 * Len(CDbl(0)) Then
            pleaseWait.Close()
            Exit Sub
        End If
        ' The read order must match saveAll slot for slot; one extra or missing read shifts every
        ' later group.
        Using br As New System.IO.BinaryReader(System.IO.File.OpenRead(filePath))

            ' input gains
            For i As Integer = 1 To 8
                inGains(i) = br.ReadDouble()
            Next i

            ' output gains
            For i As Integer = 1 To 8
                outGains(i) = br.ReadDouble()
            Next i

            ' output routing
            For i As Integer = 1 To 16
                ' CInt rounds the stored Double back to the nearest whole number for routing.
                outputRouting(i) = CInt(br.ReadDouble())
            Next i

            ' input equalizers
            For i As Integer = 1 To 8
                For j As Integer = 1 To 7
                    For k As Integer = 1 To 3
                        inEq(i, j, k) = br.ReadDouble()
                    Next k
                Next j
            Next i

            ' output equalizers
            For i As Integer = 1 To 8
                For j As Integer = 1 To 7
                    For k As Integer = 1 To 3
                        outEq(i, j, k) = br.ReadDouble()
                    Next k
                Next j
            Next i

            ' compresor
            For i As Integer = 1 To 8
                For j As Integer = 1 To 6
                    compresor(i, j) = br.ReadDouble()
                Next j
            Next i

            ' Limitador
            For i As Integer = 1 To 8
                For j As Integer = 1 To 6
                    limitador(i, j) = br.ReadDouble()
                Next j
            Next i

            ' mixer inputs
            For i As Integer = 1 To 4
                For j As Integer = 1 To 16
                    For k As Integer = 1 To 3
                        mixerIns(i, j, k) = br.ReadDouble()
                    Next k
                Next j
            Next i

            ' mixer outputs
            For i As Integer = 1 To 4
                For j As Integer = 1 To 3
                    mixerOuts(i, j) = br.ReadDouble()
                Next j
            Next i

            ' tono
            For i As Integer = 1 To 8
                For j As Integer = 1 To 4
                    tono(i, j) = br.ReadDouble()
                Next j
            Next i

            ' tono master
            For i As Integer = 1 To 3
                tonoMaster(i) = br.ReadDouble()
            Next i

            ' delay
            For i As Integer = 1 To 8
                For j As Integer = 1 To 2
                    delay(i, j) = br.ReadDouble()
                Next j
            Next i

            ' noise generator
            whiteNoise(1) = br.ReadDouble()
            whiteNoise(2) = br.ReadDouble()
            pinkNoise(1) = br.ReadDouble()
            pinkNoise(2) = br.ReadDouble()

            ' bundle
            For i As Integer = 1 To 8
                ' Bundle and submap values are pushed through ObjBundle setters after CInt
                ' conversion, mirroring how saveAll read them out.
                ObjBundle.setBundleRx(i, CInt(br.ReadDouble()))
            Next i
            For i As Integer = 1 To 4
                ObjBundle.setBundleTx(i, CInt(br.ReadDouble()))
            Next i

            'submap
            For i As Integer = 1 To 8
                For j As Integer = 1 To 8
                    ObjBundle.setSubMapRx(i, j, CInt(br.ReadDouble()))
                Next j
            Next i
            For i As Integer = 1 To 4
                For j As Integer = 1 To 8
                    ObjBundle.setSubMapTx(i, j, CInt(br.ReadDouble()))
                Next j
            Next i

        End Using

        ' setAll runs only after every value has been read, and then the timer is started.
        setAll()
        timerCheckCola.Start()
        pleaseWait.Close()
    End Sub

    ''' <summary>
    ''' Writes a text .prt preset: one line per setting group, each value followed by SEPARADOR, in
    ''' the order CargaPresetArchivo reads.
    ''' </summary>
    Public Sub GuardarPresetArchivo()
        On Error Resume Next

        Dim salvar As System.IO.StreamWriter
        Dim openDial As New SaveFileDialog()
        Dim Datos As String = ""

        openDial.Filter = "Archivos de Preset (*.prt)|*.prt"
        openDial.CheckFileExists = False
        openDial.Title = "Selección de Preset"

        ' Only an OK result continues; a name that is blank after trimming writes nothing.
        If openDial.ShowDialog() = DialogResult.OK Then
            If openDial.FileName.Trim = "" Then
                Exit Sub
            Else
                ' StreamWriter with only a path overwrites any existing file.
                salvar = New System.IO.StreamWriter(openDial.FileName.Trim)
            End If

            'input gains
            salvar.WriteLine(MontaCadenaArrayUnaDimension(inGains, 1, 8, 1))
            salvar.WriteLine(MontaCadenaArrayUnaDimension(outGains, 1, 8, 1))
            ' The overload is chosen by the array's element type; both overloads give the same
            ' value-plus-separator text.
            salvar.WriteLine(MontaCadenaArrayUnaDimension(outputRouting, 1, 16, 1))

            ' input equalizers
            salvar.WriteLine(MontaCadenaArrayTresDimensiones(inEq, 1, 8, 1, 1, 7, 1, 1, 3, 1))

            ' output equalizers
            salvar.WriteLine(MontaCadenaArrayTresDimensiones(outEq, 1, 8, 1, 1, 7, 1, 1, 3, 1))

            ' compresor
            salvar.WriteLine(MontaCadenaArrayDosDimensiones(compresor, 1, 8, 1, 1, 8, 1))

            ' Limitador
            salvar.WriteLine(MontaCadenaArrayDosDimensiones(limitador, 1, 8, 1, 1, 8, 1))

            ' mixer inputs
            salvar.WriteLine(MontaCadenaArrayTresDimensiones(mixerIns, 1, 4, 1, 1, 16, 1, 1, 3, 1))

            ' mixer outputs
            salvar.WriteLine(MontaCadenaArrayDosDimensiones(mixerOuts, 1, 4, 1, 1, 3, 1))

            ' tono
            salvar.WriteLine(MontaCadenaArrayDosDimensiones(tono, 1, 8, 1, 1, 4, 1))

            ' tono master
            salvar.WriteLine(MontaCadenaArrayUnaDimension(tonoMaster, 1, 3, 1))

            ' delay
            salvar.WriteLine(MontaCadenaArrayDosDimensiones(delay, 1, 8, 1, 1, 2, 1))

            ' noise generator
            salvar.WriteLine(MontaCadenaArrayUnaDimension(whiteNoise, 1, 2, 1))
            ' Two lines of two values each for the noise generators, white first, then pink.
            salvar.WriteLine(MontaCadenaArrayUnaDimension(pinkNoise, 1, 2, 1))

            ' bundle
            salvar.WriteLine(MontaCadenaBundleRx)
            salvar.WriteLine(MontaCadenaBundleTx)

            ' submap
            salvar.WriteLine(MontaCadenaSubMapRx)
            ' Transmit submap rows are written 8 by 8 here, matching the 8 by 8 loop in
            ' CargaPresetArchivo.
            salvar.WriteLine(MontaCadenaSubMapTx)

            ' Closing flushes the buffered text; without it the file may be left incomplete.
            salvar.Close()

        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Loads a text .prt preset by consuming its values in writing order, and refreshes the panels
    ''' and settings only if the separator count matches.
    ''' </summary>
    Public Sub CargaPresetArchivo()
        On Error Resume Next

        Dim salvar As System.IO.StreamReader
        Dim openDial As New OpenFileDialog()
        Dim Datos As String = ""
        Dim i, j, k As Integer
        Dim Dato As Double

        openDial.Filter = "Archivos de Preset (*.prt)|*.prt"
        openDial.Multiselect = False
        openDial.CheckFileExists = False
        openDial.Title = "Selección de Preset"

        If openDial.ShowDialog() = DialogResult.OK Then
            If openDial.FileName.Trim = "" Then
                Exit Sub
            Else
                ' The whole file is read into Datos and the reader is closed before any parsing
                ' begins.
                salvar = New System.IO.StreamReader(openDial.FileName.Trim)
            End If
            'Recuperamos todos los datos.
            Datos = salvar.ReadToEnd()
            salvar.Close()

            ' Values are taken only when the text holds exactly NUM_SEPARADOR separators;
            ' otherwise no setting changes and an error box is shown.
            If CompruebaDatosLeidosFichero(Datos) Then
                'input gains
                For i = 1 To 8
                    ' Each SacaDatos call removes one value from the front of Datos; a value that
                    ' is not numeric leaves the current setting untouched.
                    If SacaDatos(Datos, Dato) Then
                        inGains(i) = Dato
                    End If
                Next

                'output gains
                For i = 1 To 8
                    If SacaDatos(Datos, Dato) Then
                        outGains(i) = Dato
                    End If
                Next

                'output routing
                For i = 1 To 16
                    If SacaDatos(Datos, Dato) Then
                        outputRouting(i) = Dato
                    End If
                Next

                ' input equalizers
                For i = 1 To 8
                    For j = 1 To 7
                        For k = 1 To 3
                            If SacaDatos(Datos, Dato) Then
                                inEq(i, j, k) = Dato
                            End If
                        Next
                    Next
                Next

                ' output equalizers
                For i = 1 To 8
                    For j = 1 To 7
                        For k = 1 To 3
                            If SacaDatos(Datos, Dato) Then
                                outEq(i, j, k) = Dato
                            End If
                        Next
                    Next
                Next

                ' compresor
                For i = 1 To 8
                    ' Compressor and limiter are read as 8 by 8, the same shape
                    ' GuardarPresetArchivo writes.
                    For j = 1 To 8
                        If SacaDatos(Datos, Dato) Then
                            compresor(i, j) = Dato
                        End If
                    Next
                Next

                ' Limitador
                For i = 1 To 8
                    For j = 1 To 8
                        If SacaDatos(Datos, Dato) Then
                            limitador(i, j) = Dato
                        End If
                    Next
                Next

                ' mixer inputs
                For i = 1 To 4
                    For j = 1 To 16
                        For k = 1 To 3
                            If SacaDatos(Datos, Dato) Then
                                mixerIns(i, j, k) = Dato
                            End If
                        Next
                    Next
                Next

                ' mixer outputs
                For i = 1 To 4
                    For j = 1 To 3
                        If SacaDatos(Datos, Dato) Then
                            mixerOuts(i, j) = Dato
                        End If
                    Next
                Next

                ' tono
                For i = 1 To 8
                    For j = 1 To 4
                        If SacaDatos(Datos, Dato) Then
                            tono(i, j) = Dato
                        End If
                    Next
                Next

                ' tono master
                For i = 1 To 3
                    If SacaDatos(Datos, Dato) Then
                        tonoMaster(i) = Dato
                    End If
                Next

                ' delay
                For i = 1 To 8
                    For j = 1 To 2
                        If SacaDatos(Datos, Dato) Then
                            delay(i, j) = Dato
                        End If
                    Next
                Next

                ' noise generator
                For i = 1 To 2
                    If SacaDatos(Datos, Dato) Then
                        whiteNoise(i) = Dato
                    End If
                Next

                For i = 1 To 2
                    If SacaDatos(Datos, Dato) Then
                        pinkNoise(i) = Dato
                    End If
                Next

                'bundle
                For i = 1 To 8
                    If SacaDatos(Datos, Dato) Then
                        ' Bundle and submap values go through ObjBundle setters in the same order
                        ' as the MontaCadena bundle and submap lines.
                        ObjBundle.setBundleRx(i, Dato)
                    End If
                Next
                For i = 1 To 4
                    If SacaDatos(Datos, Dato) Then
                        ObjBundle.setBundleTx(i, Dato)
                    End If
                Next

                'submap
                For i = 1 To 8
                    For j = 1 To 8
                        If SacaDatos(Datos, Dato) Then
                            ObjBundle.setSubMapRx(i, j, Dato)
                        End If
                    Next
                Next
                ' Transmit submap uses 8 rows here, consistent with MontaCadenaSubMapTx.
                For i = 1 To 8
                    For j = 1 To 8
                        If SacaDatos(Datos, Dato) Then
                            ObjBundle.setSubMapTx(i, j, Dato)
                        End If
                    Next
                Next

                ' Panels and settings are refreshed once, after all values are in place, and then
                ' a message box reports completion.
                updatePanels()
                setAll()
                MsgBox("Fin de Cargar el Preset leido de un archivo")
            Else
                'Error: Formato incorrecto
                MsgBox("Error: El formato del fichero no es correcto.")
            End If

        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Joins Dato(Min) to Dato(Max) as text, each value followed by SEPARADOR. For example, {3, 7}
    ''' gives "3|7|".
    ''' </summary>
    Private Function MontaCadenaArrayUnaDimension(ByVal Dato() As Double, ByVal Min As Integer, ByVal Max As Integer, ByVal Paso As Integer) As String
        Dim i As Integer
        Dim Cadena As String = ""
        For i = Min To Max Step Paso
            ' ToString and the later CDbl in SacaDatos both follow the current culture, so a file
            ' reads back as written under the same regional settings.
            Cadena = Cadena & Dato(i).ToString & SEPARADOR
        Next
        MontaCadenaArrayUnaDimension = Cadena
    End Function

    ''' <summary>
    ''' Integer counterpart of the Double overload above, with identical output layout.
    ''' </summary>
    Private Function MontaCadenaArrayUnaDimension(ByVal Dato() As Integer, ByVal Min As Integer, ByVal Max As Integer, ByVal Paso As Integer) As String
        Dim i As Integer
        Dim Cadena As String = ""
        For i = Min To Max Step Paso
            Cadena = Cadena & Dato(i).ToString & SEPARADOR
        Next
        MontaCadenaArrayUnaDimension = Cadena
    End Function

    ''' <summary>
    ''' The second index runs innermost. A 2-by-2 array therefore gives (1,1)|(1,2)|(2,1)|(2,2)|,
    ''' the same order the loaders use.
    ''' </summary>
    Private Function MontaCadenaArrayDosDimensiones(ByVal Dato(,) As Double, ByVal MinPrim As Integer, ByVal MaxPrim As Integer, ByVal PasoPrim As String, ByVal MinSecu As Integer, ByVal MaxSecu As Integer, ByVal PasoSec As Integer)
        Dim i, j As Integer
        Dim Cadena As String = ""
        For i = MinPrim To MaxPrim Step PasoPrim
            For j = MinSecu To MaxSecu Step PasoSec
                Cadena = Cadena & Dato(i, j).ToString & SEPARADOR
            Next
        Next
        MontaCadenaArrayDosDimensiones = Cadena
    End Function

    ''' <summary>
    ''' The third index runs innermost, then the second, then the first, matching the nested reading
    ''' loops in CargaPresetArchivo.
    ''' </summary>
    Private Function MontaCadenaArrayTresDimensiones(ByVal dato(,,) As Double, ByVal MinPrim As Integer, ByVal MaxPrim As Integer, ByVal PasoPrim As String, ByVal MinSecu As Integer, ByVal MaxSecu As Integer, ByVal PasoSec As Integer, ByVal MinTer As Integer, ByVal MaxTer As Integer, ByVal PasoTer As Integer)
        Dim i, j, k As Integer
        Dim Cadena As String = ""
        For i = MinPrim To MaxPrim Step PasoPrim
            For j = MinSecu To MaxSecu Step PasoSec
                For k = MinTer To MaxTer Step PasoTer
                    Cadena = Cadena & dato(i, j, k).ToString & SEPARADOR
                Next
            Next
        Next

        MontaCadenaArrayTresDimensiones = Cadena

    End Function

    ''' <summary>
    ''' Builds the line of 8 receive bundle values, each followed by SEPARADOR.
    ''' </summary>
    Private Function MontaCadenaBundleRx() As String
        Dim i As Integer
        Dim Cadena As String = ""

        For i = 1 To 8
            Cadena = Cadena & ObjBundle.getBundleRx(i).ToString & SEPARADOR
        Next

        MontaCadenaBundleRx = Cadena
    End Function

    ''' <summary>
    ''' Builds the line of 4 transmit bundle values.
    ''' </summary>
    Private Function MontaCadenaBundleTx() As String
        Dim i As Integer
        Dim Cadena As String = ""

        For i = 1 To 4
            Cadena = Cadena & ObjBundle.getBundleTx(i).ToString & SEPARADOR
        Next

        MontaCadenaBundleTx = Cadena
    End Function

    ''' <summary>
    ''' Builds the 64-value receive submap line, row by row.
    ''' </summary>
    Private Function MontaCadenaSubMapRx() As String
        Dim i, j As Integer
        Dim Cadena As String = ""

        For i = 1 To 8
            For j = 1 To 8
                Cadena = Cadena & ObjBundle.getSubMapRx(i, j).ToString & SEPARADOR
            Next
        Next

        MontaCadenaSubMapRx = Cadena
    End Function

    ''' <summary>
    ''' Builds the 64-value transmit submap line, row by row.
    ''' </summary>
    Private Function MontaCadenaSubMapTx() As String
        Dim i, j As Integer
        Dim Cadena As String = ""

        For i = 1 To 8
            For j = 1 To 8
                Cadena = Cadena & ObjBundle.getSubMapTx(i, j).ToString & SEPARADOR
            Next
        Next

        MontaCadenaSubMapTx = Cadena
    End Function

    ''' <summary>
    ''' Accepts the text only if it is not blank and holds exactly 895 separators, one per value the
    ''' loader will consume.
    ''' </summary>
    Private Function CompruebaDatosLeidosFichero(ByVal Dat As String) As Boolean
        ' Or evaluates both sides, so the character count also runs for blank text; blank text is
        ' rejected either way.
        If Dat.Trim = "" Or NUM_SEPARADOR <> CuentaNumeroVecesApareceCadenaDeCaracteres(Dat, SEPARADOR) Then
            CompruebaDatosLeidosFichero = False
        Else
            CompruebaDatosLeidosFichero = True
        End If
    End Function

    ''' <summary>
    ''' Counts the positions in Cadena whose single character equals Patron; an empty Cadena gives
    ''' 0.
    ''' </summary>
    Private Function CuentaNumeroVecesApareceCadenaDeCaracteres(ByVal Cadena As String, ByVal Patron As String) As Integer
        Dim Contador As Integer = 0
        Dim Longitud As Integer = Cadena.Length
        For i As Integer = 1 To Longitud
            ' Mid is 1-based and takes one character, so only a one-character Patron can ever
            ' match.
            If Patron = Mid(Cadena, i, 1) Then
                Contador += 1
            End If
        Next

        CuentaNumeroVecesApareceCadenaDeCaracteres = Contador
    End Function

    ''' <summary>
    ''' Removes the first value and its separator from Origen and reports whether that value is
    ''' numeric. For example, "3|7|" yields Destino = 3 and leaves "7|".
    ''' </summary>
    Private Function SacaDatos(ByRef Origen As String, ByRef Destino As Double) As Boolean
        Dim AuxCadena As String
        Dim Resultado As Integer

        If Origen.Trim <> "" Then
            ' InStr is 1-based and returns 0 when no separator remains.
            Resultado = InStr(Origen, SEPARADOR, CompareMethod.Text)
            ' A nonzero position counts as True.
            If Resultado Then
                ' The value is taken off Origen even when it is no number, so the next call reads
                ' the next one; a value that is no number gives False and leaves Destino as it was.
                AuxCadena = Mid(Origen, 1, Resultado - 1)
                ' When the separator is the last character, Origen becomes empty, and the next
                ' call returns False.
                Origen = Mid(Origen, Resultado + 1)
                SacaDatos = IsNumeric(AuxCadena)
                If SacaDatos Then Destino = CDbl(AuxCadena)
            Else
                ' Text remains, but with no separator it is not taken as a value, and Origen is
                ' left as it was.
                SacaDatos = False
            End If
        Else
            ' Blank or whitespace-only text has no value left, so Destino keeps its value.
            SacaDatos = False
        End If
    End Function

End Module
