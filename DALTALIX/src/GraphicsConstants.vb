''' <summary>
''' Holds the integer positions, sizes and gaps used to place the window's controls: the routing
''' matrix, the input and output gain blocks, the level meters, the column of global buttons and
''' checkboxes, and the equalizer form with its bands and panels. Every member is a compile-time
''' constant, so a new value reaches the places that read it only after a rebuild. Several totals
''' equal sums of part sizes written out as plain numbers rather than as expressions, so editing a
''' part size leaves its total as it was. Only OUT_GANANCIA_Y is defined in terms of another
''' constant.
''' </summary>
Module graphicsConstants

    Public Const DRAWING_HORIZONTAL_RESOLUTION As Integer = 100

    Public Const GENERAL_SLIDER_HEIGHT As Integer = 250
    'generalParameterPanel

    'Signals_Matrix_Control
    Public Const MATRIX_X As Integer = 140
    ''' <summary>
    ''' MATRIX_X and MATRIX_Y give the matrix origin, and the button and label sizes and gaps below
    ''' set the pitch of its cells. TOTAL_MATRIX_HEIGHT and TOTAL_MATRIX_WIDTH are fixed values that
    ''' are not computed from them.
    ''' </summary>
    Public Const MATRIX_Y As Integer = 5
    Public Const MAT_BUTTON_X_DISTANCE As Integer = 4
    Public Const MAT_BUTTON_Y_DISTANCE As Integer = 2
    Public Const MAT_BUTTON_WIDTH As Integer = 22
    Public Const MAT_BUTTON_HEIGHT As Integer = 12

    Public Const MAT_IN_LABEL_WIDTH As Integer = 65
    Public Const MAT_OUT_LABEL_HEIGHT As Integer = 20
    Public Const MAT_IN_LABEL_BUTTON_DISTANCE As Integer = 20
    Public Const MAT_OUT_LABEL_BUTTON_DISTANCE As Integer = 15
    Public Const MAT_SIGN_DIAMETER As Integer = 10

    Public Const TOTAL_MATRIX_HEIGHT As Integer = 355
    Public Const TOTAL_MATRIX_WIDTH As Integer = 497
    'End Signals_Matrix_Control

    'Ganancia_Radio_Controls
    'rounded Sliders
    Public Const GANANCIA_SLIDER_WIDTH As Integer = 44
    Public Const GANANCIA_SLIDER_HEIGHT As Integer = 160
    Public Const GANANCIA_SLIDER_DISTANCE As Integer = 5
    'Square Buttons
    Public Const GANANCIA_BUTTON_HEIGHT As Integer = 30
    Public Const GANANCIA_MIDDLE_BUTTON_HEIGHT As Integer = 15
    Public Const GANANCIA_LABEL_HEIGHT As Integer = 20

    Public Const GANANCIA_SLIDER_BUTTON_DISTANCE As Integer = 3
    Public Const GANANCIA_BUTTON_BUTTON_DISTANCE As Integer = 1
    Public Const GANANCIA_LABEL_SLIDER_DISTANCE As Integer = 3

    ''' <summary>
    ''' 392 equals 8 × (GANANCIA_SLIDER_WIDTH + GANANCIA_SLIDER_DISTANCE) = 8 × (44 + 5), and a
    ''' change to either part size does not update it.
    ''' </summary>
    Public Const TOTAL_GANANCIA_WIDTH As Integer = 392
    ''' <summary>
    ''' 263 equals the label height, the label-slider gap, the slider height, the slider-button gap,
    ''' two button heights, the middle button height and two button-button gaps: 20 + 3 + 160 + 3 +
    ''' 30 + 30 + 15 + 1 + 1.
    ''' </summary>
    Public Const TOTAL_GANANCIA_HEIGHT As Integer = 263

    Public Const IN_GANANCIA_X As Integer = 10
    Public Const IN_GANANCIA_Y As Integer = 400

    Public Const OUT_GANANCIA_X As Integer = 420
    ''' <summary>
    ''' Tied to IN_GANANCIA_Y, so the input and output gain blocks always share one top edge; the
    ''' output block starts 410 further right (420 − 10).
    ''' </summary>
    Public Const OUT_GANANCIA_Y As Integer = IN_GANANCIA_Y

    Public Const GANANCIA_BUTTON_TEXT_SIZE As Integer = 13
    'End Ganancia_Radio_Controls

    'Vu_Metro_Control
    Public Const VUMETRO_COLOR_LIM_1 As Integer = 50    'zona verde rojo
    Public Const VUMETRO_COLOR_LIM_2 As Integer = 85    'zona amarillo rojo

    'distancias
    Public Const IN_VUMETRO_X As Integer = 16
    Public Const IN_VUMETRO_Y As Integer = 390
    ''' <summary>
    ''' The output meter sits 500 to the right of the input meter (516 − 16), at the same top of
    ''' 390.
    ''' </summary>
    Public Const OUT_VUMETRO_X As Integer = 516
    Public Const OUT_VUMETRO_Y As Integer = 390

    Public Const VUMETRO_DISTANCE As Integer = 25
    Public Const VUMETRO_BRICK_WIDTH As Integer = 25
    Public Const VUMETRO_BRICK_HEIGHT As Integer = 10
    Public Const VUMETRO_NUM_BRICKS As Integer = 20

    ''' <summary>
    ''' 200 equals VUMETRO_NUM_BRICKS × VUMETRO_BRICK_HEIGHT = 20 × 10; changing the brick count or
    ''' brick height leaves this total as it is.
    ''' </summary>
    Public Const TOTAL_VUMETRO_HEIGHT As Integer = 200
    Public Const TOTAL_IN_VUMETRO_WIDTH As Integer = 400
    Public Const TOTAL_OUT_VUMETRO_WIDTH As Integer = 400
    'End VuMetroControl

    'Global_Controls
    Public Const INFO_LABEL_WIDTH As Integer = 100
    Public Const INFO_LABEL_HEIGHT As Integer = 35
    Public Const INFO_LABEL_X As Integer = 670
    Public Const INFO_LABEL_Y As Integer = 40

    Public Const CONNECT_BUTT_WIDTH As Integer = 90
    Public Const CONNECT_BUTT_HEIGHT As Integer = 35
    ''' <summary>
    ''' The global controls share the left edge 670 and stack downward: the buttons start 40 apart
    ''' (70, 110, 150, 190, 230, 270) and are 35 high, leaving a 5 gap between them, and the two
    ''' checkboxes sit 40 apart at 320 and 360.
    ''' </summary>
    Public Const CONNECT_BUTT_X As Integer = 670
    Public Const CONNECT_BUTT_Y As Integer = 70

    Public Const DISCONNECT_BUTT_WIDTH As Integer = 90
    Public Const DISCONNECT_BUTT_HEIGHT As Integer = 35
    Public Const DISCONNECT_BUTT_X As Integer = 670
    Public Const DISCONNECT_BUTT_Y As Integer = 110

    Public Const READZES_BUTT_WIDTH As Integer = 90
    Public Const READZES_BUTT_HEIGHT As Integer = 35
    Public Const READZES_BUTT_X As Integer = 670
    Public Const READZES_BUTT_Y As Integer = 150

    Public Const ASSIGN_BUTT_WIDTH As Integer = 90
    Public Const ASSIGN_BUTT_HEIGHT As Integer = 35
    Public Const ASSIGN_BUTT_X As Integer = 670
    Public Const ASSIGN_BUTT_Y As Integer = 190

    Public Const READFILE_BUTT_WIDTH As Integer = 90
    Public Const READFILE_BUTT_HEIGHT As Integer = 35
    Public Const READFILE_BUTT_X As Integer = 670
    Public Const READFILE_BUTT_Y As Integer = 230

    Public Const SAVE_BUTT_WIDTH As Integer = 90
    Public Const SAVE_BUTT_HEIGHT As Integer = 35
    Public Const SAVE_BUTT_X As Integer = 670
    Public Const SAVE_BUTT_Y As Integer = 270

    Public Const AUTOASSIGN_CHECKBOX_WIDTH = 150
    Public Const AUTOASSIGN_CHECKBOX_HEIGHT = 15
    Public Const AUTOASSIGN_CHECKBOX_X = 670
    Public Const AUTOASSIGN_CHECKBOX_Y = 320

    'Autosave real checkbox
    Public Const AUTOSAVE_CHECKBOX_WIDTH = 150
    Public Const AUTOSAVE_CHECKBOX_HEIGHT = 15
    Public Const AUTOSAVE_CHECKBOX_X = 670
    Public Const AUTOSAVE_CHECKBOX_Y = 360
    'End Global_Controls

    'EqualizerForm, Equalizer and Band

    'Equalizer Buttons
    Public Const IN_EQ_BUTTONS_X As Integer = 10
    ''' <summary>
    ''' 673 equals IN_GANANCIA_Y + TOTAL_GANANCIA_HEIGHT + 10 (400 + 263 + 10), a point 10 below the
    ''' gain block's bottom edge; the X values 10 and 420 match the input and output gain block X
    ''' values.
    ''' </summary>
    Public Const IN_EQ_BUTTONS_Y As Integer = 673
    Public Const OUT_EQ_BUTTONS_X As Integer = 420
    Public Const OUT_EQ_BUTTONS_Y As Integer = 673
    Public Const EQ_BUTTONS_WIDTH As Integer = 45
    Public Const EQ_BUTTONS_HEIGHT As Integer = 30
    Public Const EQ_BUTTONS_DISTANCE As Integer = 5

    Public Const EQUALIZER_CLOSE_BUTTON_X As Integer = 335
    Public Const EQUALIZER_CLOSE_BUTTON_Y As Integer = 450
    Public Const EQUALIZER_CLOSE_BUTTON_WIDTH As Integer = 60
    Public Const EQUALIZER_CLOSE_BUTTON_HEIGHT As Integer = 30
    'Drawing sizes and distances
    Public Const EQUALIZER_DRAWING_WIDTH As Integer = 405
    Public Const EQUALIZER_DRAWING_HEIGHT As Integer = 280
    Public Const EQUALIZER_DRAWING_CONTROL_DISTANCE As Integer = 20
    Public Const EQUALIZER_TOP_DRAWING_DISTANCE As Integer = 0

    'Band Sizes and distances
    Public Const EQUALIZER_BAND_X As Integer = 30
    Public Const EQUALIZER_BAND_DISTANCE As Integer = 10
    Public Const EQUALIZER_BAND_Y As Integer = 300
    Public Const EQUALIZER_GAIN_HEIGHT As Integer = 140
    Public Const EQUALIZER_BAND_WIDTH As Integer = 35
    'equalizerBand.vb

    'equalizer.vb
    Public Const EQUALIZER_TOTAL_BAND_HEIGHT As Integer = 200

    'en equalizerForm.vb
    Public Const TOTAL_EQUALIZER_HEIGHT As Integer = 500
    Public Const TOTAL_EQUALIZER_WIDTH As Integer = 405
    ''' <summary>
    ''' The form is 10 wider and 50 taller than TOTAL_EQUALIZER_WIDTH and TOTAL_EQUALIZER_HEIGHT
    ''' (415 against 405, 550 against 500).
    ''' </summary>
    Public Const EQ_FORM_WIDTH As Integer = 415
    Public Const EQ_FORM_HEIGHT As Integer = 550

    Public Const EQUALIZER_GAIN_SLIDER_HEIGHT As Integer = 100
    Public Const EQUALIZER_FREQ_SLIDER_HEIGHT As Integer = 100
    Public Const EQUALIZER_BNDW_SLIDER_HEIGHT As Integer = 100

    Public Const EQUALIZER_GAIN_SLIDER_WIDTH As Integer = 30
    Public Const EQUALIZER_FREQ_SLIDER_WIDTH As Integer = 30
    Public Const EQUALIZER_BNDW_SLIDER_WIDTH As Integer = 30

    Public Const EQUALIZER_GAIN_BUTTON_HEIGHT As Integer = 30
    Public Const EQUALIZER_FREQ_BUTTON_HEIGHT As Integer = 30
    Public Const EQUALIZER_BNDW_BUTTON_HEIGHT As Integer = 30

    Public Const EQUALIZER_GAIN_SLIDER_DISTANCE As Integer = 20
    Public Const EQUALIZER_FREQ_SLIDER_DISTANCE As Integer = 20
    Public Const EQUALIZER_BNDW_SLIDER_DISTANCE As Integer = 20

    Public Const TOTAL_EQ_GAIN_PANEL_WIDTH As Integer = 130
    Public Const TOTAL_EQ_FREQ_PANEL_WIDTH As Integer = 130
    Public Const TOTAL_EQ_BNDW_PANEL_WIDTH As Integer = 130
    Public Const TOTAL_EQ_PANEL_HEIGHT As Integer = 263

    ''' <summary>
    ''' The three panels start 180 apart (10, 190, 370) on one row at 280, and each is 130 wide,
    ''' which leaves a 50 gap between neighbours.
    ''' </summary>
    Public Const EQUALIZER_GAIN_PANEL_X As Integer = 10
    Public Const EQUALIZER_FREQ_PANEL_X As Integer = 190
    Public Const EQUALIZER_BNDW_PANEL_X As Integer = 370
    Public Const EQUALIZER_GAIN_PANEL_Y As Integer = 280
    Public Const EQUALIZER_FREQ_PANEL_Y As Integer = 280
    Public Const EQUALIZER_BNDW_PANEL_Y As Integer = 280

    ''' <summary>
    ''' The right-hand button column ends at 670 + 90 = 760, inside this width of 772.
    ''' </summary>
    Public Const GUI_WIDTH As Integer = 772
    Public Const GUI_HEIGHT As Integer = 590
    Public Const SECONDARY_WINDOW_Y As Integer = 420

End Module
