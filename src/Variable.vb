''' <summary>
''' Holds the program's shared state and a few helpers for talking to the measuring instrument.
''' Enumerations give the indexes into parallel string tables that turn a numeric setting into a
''' label, a unit or a command word. Public fields keep the current AC and DC settings, the selected
''' parameters, the sweep setup and the sweep result buffer. ConvertMeasureValue turns a status and
''' reading pair into display text and hands ordinary numbers to ConvertExp. IsACDC classifies the
''' chosen parameters, and CheckCommandErr queries the instrument's event register through
''' InterfaceLib.
''' </summary>
Module Variable
    ''' <summary>
    ''' _MODE values index modeStr, so LCR gives "LCR" and CONTINUOUS gives "CONTINUOUS".
    ''' </summary>
    Public Enum _MODE
        LCR = 0
        ANALYZER = 1
        CONTINUOUS = 2
    End Enum
    ''' <summary>
    ''' PARAMETER values index paralabel, paracmd, unitStr and unitStr2, which each have 16 entries;
    ''' for example CS = 5 gives the label "Cs", the command "CS" and the unit "F", and DC is
    ''' labelled "Rdc" and sent as "RDC".
    ''' </summary>
    Public Enum PARAMETER
        Z = 0
        Y = 1
        PH = 2
        RS = 3
        RP = 4
        CS = 5
        CP = 6
        D = 7
        G = 8
        X = 9
        LS = 10
        LP = 11
        Q = 12
        B = 13
        DC = 14
        [OFF] = 15
    End Enum
    ''' <summary>
    ''' _LEVEL values index levelStr, levelunitStr and limitunitStr, so CC sets the level in amperes
    ''' and its limit in volts, while V and CV do the reverse.
    ''' </summary>
    Public Enum _LEVEL
        V = 0
        CV = 1
        CC = 2
    End Enum
    Public Enum _RANGE
        HOLD = 0
        AUTO = 1
    End Enum
    ''' <summary>
    ''' _RANGE_R values index rangeStr, and the command number for a range is one higher through
    ''' rangecmd, so R_1K = 4 is sent as 5.
    ''' </summary>
    Public Enum _RANGE_R
        R_DP1 = 0
        R_1 = 1
        R_10 = 2
        R_300 = 3
        R_1K = 4
        R_3K = 5
        R_10K = 6
        R_30K = 7
        R_100K = 8
        R_1M = 9
        R_10M = 10
        R_100M = 11
    End Enum
    Public Enum _SPEED
        FAST = 0
        MED = 1
        SLOW = 2
        SLOW2 = 3
    End Enum
    Public Enum _TRIG
        [INT] = 0
        [EXT] = 1
    End Enum
    Public Enum LOG_LIN
        LOG = 0
        LINEAR = 1
    End Enum
    Public Enum _SWEEP_MAIN
        FREQ = 0
        V = 1
        CV = 2
        CC = 3
    End Enum
    Public Enum _SWEEPTRIG
        SEQUENTIAL = 0
        REPEAT = 1
        SSTEP = 2
    End Enum
    Public Enum _SWEEPDRAW
        REAL = 0
        AFTER = 1
    End Enum
    Public Enum _SWEEPPARA
        PARA1 = 0
        PARA2 = 1
    End Enum
    Public Enum _SWEEPNOMMODE
        START_STOP = 0
        CENTER_SPAN = 1
        START_STEP = 2
        INTERVAL = 3
        CUSTOM = 4
    End Enum
    Public Enum LCR_SWEEP_MODE
        FREQ = 0
        V = 1
        CV = 2
        CC = 3
    End Enum

    Public Enum FILETYPE
        BMP = 0
        JPEG = 1
        GIF = 2
        PNG = 3
    End Enum
    Public Enum OUTPUT_MODE
        EXCEL_new = 0
        EXCEL = 1
        CSV = 2
    End Enum
    Public Enum AC_DC
        AC = 0
        DC = 1
        ACDC = 2
        [OFF] = 3

    End Enum

#Region "const limit"
    Public Const TimeoutDefault As Integer = 5000
    Public Const TimeoutForever As Integer = 999999999
    Public Const NI_NI4882 As String = "C:\Program Files\National Instruments\NI-488.2"
#End Region
#Region "const error"
    'const erro_command
    Public Enum ESR
        ''' <summary>
        ''' Members are the bit weights of the IEEE 488.2 Standard Event Status Register, from
        ''' operation complete (1) up to power on (128), so they can be combined with Or and tested
        ''' with And.
        ''' </summary>
        PON = 128
        URQ = 64
        CME = 32
        EXE = 16
        DDE = 8
        QYE = 4
        RQC = 2
        OPC = 1
    End Enum
    'const error
    Public Const NOMEAS As String = "1"
    ''' <summary>
    ''' These codes are strings matched exactly against the status text in ConvertMeasureValue, so
    ''' "7" and "-7" are separate cases.
    ''' </summary>
    Public Const NO_ERR As String = "0"
    Public Const REFERR As String = "2"
    Public Const DSPOUT As String = "3"
    Public Const LEVERR As String = "4"
    Public Const HIZERR As String = "5"
    Public Const OFLERR As String = "7"
    Public Const UFLERR As String = "-7"
    Public Const HCTERR As String = "12"
    Public Const LCTERR As String = "13"
    Public Const SPLERR As String = "9"
#End Region

#Region "LCR"
    Public modeStr() As String = {"LCR", "ANALYZER", "CONTINUOUS"}
    ''' <summary>
    ''' unitStr and unitStr2 follow PARAMETER order; D, Q and OFF have no unit, and unitStr2 wraps
    ''' the same units in parentheses.
    ''' </summary>
    Public unitStr() As String = {"Ω", "S", "°", "Ω", "Ω", "F", "F", "", "S", "Ω", "H", "H", "", "S", "Ω", ""}
    Public unitStr2() As String = {"(Ω)", "(S)", "(°)", "(Ω)", "(Ω)", "(F)", "(F)", "", "(S)", "(Ω)", "(H)", "(H)", "", "(S)", "(Ω)", ""}
    ''' <summary>
    ''' isoStr and expStr are parallel: ConvertExp swaps the exponent at an index for the prefix at
    ''' the same index, so index 5 pairs "m" with "E-03" and index 6 pairs an empty prefix with
    ''' "E+00".
    ''' </summary>
    Public isoStr() As String = {"a", "f", "p", "n", "u", "m", "", "k", "M", "G", "T", "P"}
    Public expStr() As String = {"E-18", "E-15", "E-12", "E-09", "E-06", "E-03", "E+00", "E+03", "E+06", "E+09", "E+12", "E+15"}

    'パラメータ関連
    'パラメータ
    Public paralabel() As String = {"Z", "Y", "PH", "Rs", "Rp", "Cs", "Cp", "D", "G", "X", "Ls", "Lp", "Q", "B", "Rdc", "OFF"}
    Public paracmd() As String = {"Z", "Y", "PHASE", "RS", "RP", "CS", "CP", "D", "G", "X", "LS", "LP", "Q", "B", "RDC", "OFF"}
    ''' <summary>
    ''' paracmdana has 15 entries and no RDC, so its OFF sits at index 14 rather than at
    ''' PARAMETER.OFF's 15.
    ''' </summary>
    Public paracmdana() As String = {"Z", "Y", "PHASE", "RS", "RP", "CS", "CP", "D", "G", "X", "LS", "LP", "Q", "B", "OFF"}
    Public onoffStr() As String = {"OFF", "ON"}
    ''' <summary>
    ''' _OFF and _ON are the indexes into onoffStr.
    ''' </summary>
    Public Const _OFF As Integer = 0
    Public Const _ON As Integer = 1

    'レベル
    Public levelStr() As String = {"V", "CV", "CC"}
    Public levelStr_dc() As String = {"V", "CV", "CC"}
    Public levelunitStr() As String = {"V", "V", "A"}
    Public limitunitStr() As String = {"A", "A", "V"}

    'レンジ
    Public rangeStr() As String = {"100mΩ", "1Ω", "10Ω", "300Ω", "1kΩ", "3kΩ", "10kΩ", "30kΩ", "100kΩ", "1MΩ", "10MΩ", "100MΩ"}
    Public rangeStr_dc() As String = {"100mΩ", "1Ω", "10Ω", "300Ω", "1kΩ", "3kΩ", "10kΩ", "30kΩ", "100kΩ", "1MΩ", "10MΩ", "100MΩ"}
    'コマンド置き換え用
    Public rangecmd() As Integer = {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"}
    Public range_autoStr() As String = {"HOLD", "AUTO"}
    Public range_autoStr_dc() As String = {"HOLD", "AUTO"}

    'speed  
    Public trigStr() As String = {"INTERNAL", "EXTERNAL"}
    Public speedStr() As String = {"FAST", "MEDIUM", "SLOW", "SLOW2"}
    Public speedStr_dc() As String = {"FAST", "MEDIUM", "SLOW", "SLOW2"}
    'sweep
    Public log_linStr() As String = {"LOG", "LINEAR"}
    Public sweepmainStr() As String = {"FREQUENCY", "V", "CV", "CC"}
    Public sweepmainunitStr() As String = {"Hz", "V", "V", "A"}
    Public sweeptrigStr() As String = {"SEQUENTIAL", "REPEAT", "STEP"}
    Public sweepdrawStr() As String = {"REAL", "AFTER"}

    ''' <summary>
    ''' An upper bound of 3 gives four slots, para(0) to para(3), and IsACDC reads each one as a
    ''' PARAMETER number.
    ''' </summary>
    Public para(3) As String           '現在設定されているパラメータ
    Public flag_measure As Boolean = False 'スイープ測定中判定用フラグ

    Public defaultlang As String

    'extern
    Public mode As Integer
    Public freq As Double       '--周波数
    Public level As Integer     'AC信号の制御方法
    Public level_v As Single   '--AC電圧レベル
    Public level_cv As Single   '--AC電圧レベル
    Public level_cc As Single   '--AC電流レベル
    Public limit As Integer
    Public limit_v As Single   '--リミット
    Public limit_i As Single   '--リミット
    Public speed As Integer '--測定速度
    Public range_auto As Integer '--自動レンジ設定
    Public range As Integer   '--レンジ
    Public lo0 As Integer
    Public trig As Integer '--トリガモード
    Public ave_num As Integer  '--平均化回数
    Public trig_delay_time As Single '--トリガ遅延時間

    'extern_dc
    Public dc_bias As Integer       'DC BIAS ON/OFF
    Public dc_bias_level As Single  'DC BIAS  Level 
    Public level_dc As Integer     'バイアス信号の制御方法
    Public level_v_dc As Single   '--バイアス電圧レベル
    Public level_cv_dc As Single   '--バイアス電圧レベル
    Public level_cc_dc As Single   '--バイアス電流レベル
    Public limit_dc As Integer
    Public limit_v_dc As Single   '--リミット
    Public limit_i_dc As Single   '--リミット
    Public speed_dc As Integer '--測定速度
    Public range_auto_dc As Integer '--自動レンジ設定
    Public range_dc As Integer   '--レンジ
    Public lo0_dc As Integer
    Public ave_num_dc As Integer  '--平均化回数
    Public trig_delay_time_dc As Single  '--トリガ遅延時間
    Public meas_offset_dc As Integer     'DC 補正


    'スイープ(共通)
    Public Sweep As STRUCTURE_SWEEP
    ''' <summary>
    ''' Sweep is a single shared instance of this value type, so assigning it to another variable
    ''' copies every field.
    ''' </summary>
    Public Structure STRUCTURE_SWEEP
        Public main_source As Integer
        Public trig As Integer
        Public draw As Integer
        Public delay_time As Single
        Public sub_source As Integer
        Public sweep_set_mode As Integer
        Public sweep_num As Integer          'main~でのポイント数
        Public sweep1_start As Double
        Public sweep1_stop As Double
        Public sweep1_scale As Integer
        Public sweep2_center As Double
        Public sweep2_span As Double
        Public sweep3_start As Double
        Public sweep3_step As Double
        Public sweep4_point As Double
    End Structure

    ''' <summary>
    ''' An upper bound of 800 gives 801 slots, indexes 0 to 800, each holding a swept point and its
    ''' two readings.
    ''' </summary>
    Public SweepMeas(800) As STRUCTURE_SWEEPMEAS
    Public Structure STRUCTURE_SWEEPMEAS
        Public point As Double
        Public para1 As Double
        Public para2 As Double
    End Structure
    Public sweepcount As Integer
	
#End Region
#Region "ANA"

    Public para1_min As Double      'パラメータ1始点値
    Public para1_max As Double      'パラメータ1終点値
    Public para2_min As Double      'パラメータ2始点値
    Public para2_max As Double      'パラメータ2終点値

#End Region

#Region "Common Func"
    ''' <summary>
    ''' Chooses a conversion by status. For codes that have sentinels, a reading equal to one of
    ''' four fixed strings becomes a text label, or an empty string for NOMEAS, and anything else
    ''' goes through ConvertExp. A status with no matching case returns the reading unchanged. For
    ''' example, status "7" with " 999.9999" gives "OVERFLOW", and status "0" with "1.2345E-03"
    ''' gives "1.2345m".
    ''' </summary>
    Public Function ConvertMeasureValue(ByVal status As String, ByVal value As String) As String
        Select Case status
            Case NO_ERR
                value = ConvertExp(value)
            Case NOMEAS
                ' The sentinels keep their leading space or minus sign, so only the exact
                ' formatting matches; a trimmed "888.8888" falls through to ConvertExp.
                If (value = " 888.8888" Or value = " 8.888888" Or value = " 88888.88" Or value = " 8888888E+28") Then
                    value = ""
                Else
                    value = ConvertExp(value)
                End If
            Case REFERR
                value = ConvertExp(value)
            Case DSPOUT
                value = ConvertExp(value)
            Case LEVERR
                value = ConvertExp(value)
            Case HIZERR
                value = ConvertExp(value)
            Case OFLERR
                ' A reading ending in E+28 is caught here, before ConvertExp, because expStr has
                ' no E+28 entry.
                If value = " 999.9999" Or value = " 9.999999" Or value = " 99999.99" Or value = " 9999999E+28" Then
                    value = "OVERFLOW"
                Else
                    value = ConvertExp(value)
                End If
            Case UFLERR
                If value = "-999.9999" Or value = "-9.999999" Or value = "-99999.99" Or value = "-9999999E+28" Then
                    value = "UNDERFLOW"
                Else
                    value = ConvertExp(value)
                End If
            Case HCTERR
                If value = " 555.5555" Or value = " 5.555555" Or value = " 55555.55" Or value = " 5555555E+28" Then
                    value = "H NO CNTCT"
                Else
                    value = ConvertExp(value)
                End If

            Case LCTERR
                If value = " 555.5555" Or value = " 5.555555" Or value = " 55555.55" Or value = " 5555555E+28" Then
                    value = "L NO CNTCT"
                Else
                    value = ConvertExp(value)
                End If
            Case SPLERR
                If value = " 444.4444" Or value = " 4.444444" Or value = " 44444.44" Or value = " 4444444E+28" Then
                    value = "L NO CNTCT"
                Else
                    value = ConvertExp(value)
                End If

        End Select
        Return value
    End Function
    '測定エラーのはっと判定用　戻り値(false)
    Public Function CheckMeasError(ByVal value As String) As Boolean
        ' Returns True for a usable reading and False when it equals a sentinel. The String is
        ' converted to Double for each comparison, so " 8888888E+28" from ConvertMeasureValue
        ' equals 8.888888E+34 here.
        Dim check As Boolean = False
        If (value = 888.8888 Or value = 8.888888 Or value = 88888.88 Or value = 8.888888E+34 _
            Or value = 999.9999 Or value = 9.999999 Or value = 99999.99 Or value = 9.999999E+34 _
            Or value = -999.9999 Or value = -9.999999 Or value = -99999.99 Or value = -9.999999E+34 _
            Or value = 555.5555 Or value = 5.555555 Or value = 55555.55 Or value = 5.555555E+34 _
            Or value = 444.4444 Or value = 4.444444 Or value = 44444.44 Or value = 4.444444E+34) Then
            check = False
        Else
            check = True
        End If
        Return check
    End Function

    ''' <summary>
    ''' When the reading contains "E", takes its last four characters as the exponent, finds their
    ''' position in expStr and replaces them with isoStr at that position, so "4.700E+03" becomes
    ''' "4.700k". Readings without "E" come back unchanged. The exponent must be written exactly as
    ''' in expStr, with a sign and two digits, such as "E-06".
    ''' </summary>
    Public Function ConvertExp(ByVal value As String) As String
        Dim exp As String = ""
        If value.IndexOf("E") >= 0 Then
            exp = Right(value, 4)
            Dim index As Integer = Array.IndexOf(expStr, exp)
            value = value.Replace(exp, isoStr(index))
        End If
        Return value
    End Function

    'para(0)~(3)から、AC/DCを判定する
    '                    3:OFF
    '                    2:ACDC
    '                    0:AC
    '                    1:DC
    Public Function IsACDC() As Integer
        ' Returns an AC_DC value. Each para entry is compared numerically with PARAMETER.DC and
        ' PARAMETER.OFF; any other parameter counts as AC. For example Z, RDC, OFF, OFF gives ACDC,
        ' and all OFF keeps the default OFF.
        Dim ACflg As Boolean = False
        Dim DCflg As Boolean = False
        Dim para_ACDC As Integer = AC_DC.OFF

        For index As Integer = 0 To 3
            If (para(index) <> PARAMETER.DC And para(index) <> PARAMETER.OFF) Then
                ACflg = True
            End If

            If (para(index) = PARAMETER.DC) Then
                DCflg = True
            End If
        Next

        If (ACflg = True And DCflg = True) Then
            para_ACDC = AC_DC.ACDC
        ElseIf (ACflg = True And DCflg = False) Then
            para_ACDC = AC_DC.AC
        ElseIf (ACflg = False And DCflg = True) Then
            para_ACDC = AC_DC.DC
        ElseIf (ACflg = False And DCflg = False) Then
            para_ACDC = AC_DC.OFF
        End If
        Return para_ACDC
    End Function

    '返り値がTrue：コール元処理継続
    Public Function CheckCommandErr() As Boolean
        ' Returns True when none of the command, execution or device-dependent error bits is set;
        ' the mask is 32 + 16 + 8 = 56. A register value of 33 masks to 32 and gives False, while
        ' 129 masks to 0 and gives True. Query errors, power-on and operation-complete bits are
        ' ignored. Under IEEE 488.2, reading *ESR? clears the register, so each call sees only
        ' events since the previous read.
        Dim check As Boolean = False
        Dim ret As String = ""
        ' WriteReadData fills ret with the reply, which CLng needs to be numeric text before the
        ' bits are masked.
        InterfaceLib.WriteReadData("*ESR?", ret, TimeoutDefault)
        'err値
        ret = (CLng(ret) And (ESR.CME Or ESR.EXE Or ESR.DDE))
        If ret = 0 Then
            check = True
        End If
        Return check
    End Function
#End Region

End Module
