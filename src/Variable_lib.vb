' Keeps a local cache of instrument settings in the Variable module and syncs it with the
' instrument through text commands sent via InterfaceLib. Most settings have a Set/Get pair. The
' Set method compares the request with the cached value and sends a command only when they differ.
' It then calls Variable.CheckCommandErr and, on success, calls the matching Get so the cache
' holds what the instrument reports rather than what was asked for. The Get method sends a query
' and writes the cache only when the check passes, so a failed query leaves the previous cached
' value and shows a message box. Reset and the Init methods restore default cache values,
' SyncLCRset and SyncANAset refresh many caches in one pass, and TmrWaitMin blocks while still
' pumping window messages.
Option Explicit On

''' <summary>
''' Module members are shared program-wide, so the cached values in Variable and the timer fields at
''' the end of this module are single global state that every caller reads and writes.
''' </summary>
Module Variable_lib

    'Reset
    Public Function Reset() As Boolean
        ' Stays False when the user answers No or when the instrument rejects the reset, so the
        ' caller can tell that the cache was not reinitialised.
        Dim ret As Boolean = False
        ' With YesNo buttons, Button2 is No, so pressing Enter declines the reset and only an
        ' explicit Yes proceeds.
        Dim ans As DialogResult = MessageBox.Show(My.Resources.Reset_Question, My.Resources.Reset_Reset, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        If (ans = Windows.Forms.DialogResult.Yes) Then
            ' *RST is the IEEE 488.2 common reset command; it is written without reading a reply,
            ' and the error check below decides whether it was accepted.
            InterfaceLib.WriteData("*RST")
            ' The cache is reinitialised only after the instrument accepted the reset; if the
            ' check fails, every cached field keeps its pre-reset value.
            If Variable.CheckCommandErr() Then
                ' The Init methods assign defaults directly without querying, and each one writes
                ' its own set of fields. These defaults must agree with the instrument's
                ' post-reset state, because every change-checking Set method skips sending when
                ' the request equals the cache.
                InitMode()
                InitPara()
                InitBasicSetup()
                InitDcrSetup()
                InitSweep()
                ret = True
            Else
                MsgBox(My.Resources.Reset_NG)
            End If
        ElseIf (ans = Windows.Forms.DialogResult.No) Then
        End If

        ' True only when the user chose Yes and CheckCommandErr passed after *RST.
        Return ret
    End Function

    ''Exec Trig
    Public Sub ExecTrg()
        ' *TRG is the IEEE 488.2 trigger command; nothing is read back and no error check is made,
        ' so a rejected trigger goes unreported here.
        InterfaceLib.WriteData("*TRG")
    End Sub

    ''GetMeasure
    Public Sub GetMeasure(ByRef val As Object)
        ' The value passed in val is converted to String and handed to WriteReadData as data, and
        ' the reply ends up in val through the ByRef parameter.
        Dim cmd As String = ":MEAS?"
        ' If val holds Nothing, data starts as Nothing; whatever WriteReadData leaves in data is
        ' what the caller receives.
        Dim data As String = val

        ' Waits with no time limit, unlike the setting queries.
        InterfaceLib.WriteReadData(cmd, data, TimeoutForever)

        ' No CheckCommandErr call follows the read, so this method never shows an error message;
        ' the caller gets whatever text came back.
        val = data

    End Sub

    'SetMode
    Public Function SetMode(ByVal val As String) As Boolean

        ' Returns False unless the instrument accepts the :MODE command.
        Dim ret As String = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------
        cmd = ":MODE " & val
        ' val is appended as given, for example val "1" sends ":MODE 1". No comparison with
        ' Variable.mode is made, so the command is always sent.
        InterfaceLib.WriteData(cmd)

        '-----------------
        ' Err Check
        '-----------------
        If Variable.CheckCommandErr() = True Then
            ' Variable.mode is not updated or read back here; only InitMode writes it in this
            ' module.
            ret = True
        Else
            MsgBox(My.Resources.ErrSetmode)
        End If

        Return ret

    End Function

    Public Sub InitMode()
        ' Mode 0 is the cached value assumed after *RST.
        Variable.mode = 0
    End Sub

    'SetPara
    Public Sub InitPara()
        ' Slots 0 to 3 hold the cached selection for PAR1 to PAR4. SetParameter compares against
        ' these slots, and GetParameter refills them as indexes into Variable.paracmd.
        Variable.para(0) = PARAMETER.Z
        Variable.para(1) = PARAMETER.OFF
        Variable.para(2) = PARAMETER.PH
        Variable.para(3) = PARAMETER.OFF
    End Sub

    'Init Variable Basic Setup
    Public Sub InitBasicSetup()

        ' Defaults for the AC measurement settings. Several fields are indexes into string tables
        ' rather than raw values: level indexes levelStr, limit, range_auto and lo0 index
        ' onoffStr, speed indexes speedStr, and trig indexes trigStr.
        Variable.freq = 1000
        Variable.level = 0
        Variable.level_v = 1
        Variable.level_cv = 1.0
        Variable.level_cc = 0.01
        Variable.limit = 0
        Variable.limit_v = 5
        Variable.limit_i = 0.1
        Variable.speed = 1
        Variable.range_auto = 1
        ' range is zero-based against the instrument's reply: GetRange stores the reply minus 1,
        ' so the default 3 corresponds to the instrument reporting 4.
        Variable.range = 3
        Variable.lo0 = 0
        Variable.trig = 0
        ' 1 is also what GetAveNum stores when the instrument answers with onoffStr(0), so both
        ' paths give the same cached value for averaging off.
        Variable.ave_num = 1
        Variable.trig_delay_time = 0.0

        'Bias Setup
        Variable.dc_bias = 0
        ' dc_bias is an onoffStr index and dc_bias_level is the numeric bias level, compared as
        ' text by SetDcBiasLevel.
        Variable.dc_bias_level = 0.0

    End Sub

    'Init Variable DCRsetup
    Public Sub InitDcrSetup()
        ' Defaults for the DC-resistance settings cached under the _dc fields. They follow
        ' InitBasicSetup, except that the voltage limit is 2.5 instead of 5 and the delay is
        ' 0.0003 instead of 0. meas_offset_dc caches the :DCR:ADJ on/off index.
        Variable.level_dc = 0
        Variable.level_v_dc = 1.0
        Variable.level_cv_dc = 1.0
        Variable.level_cc_dc = 0.01
        Variable.limit_dc = 0
        Variable.limit_v_dc = 2.5
        Variable.limit_i_dc = 0.1
        Variable.speed_dc = 1
        Variable.range_auto_dc = 1
        Variable.range_dc = 3
        Variable.lo0_dc = 0
        Variable.ave_num_dc = 1
        Variable.trig_delay_time_dc = 0.0003
        Variable.meas_offset_dc = 0
    End Sub

    'Init Variable Sweep
    Public Sub InitSweep()
        ' main_source, trig and draw are indexes into sweepmainStr, sweeptrigStr and sweepdrawStr,
        ' matching how GetSource, GetSweepTrig and GetDraw fill them.
        Variable.Sweep.main_source = 0
        Variable.Sweep.trig = 1
        Variable.Sweep.draw = 0
        Variable.Sweep.delay_time = 0
        'softkey
        Variable.Sweep.sub_source = 0
        ' sweep_set_mode 0 is the starting form that SetPointDelayTime checks against
        ' _SWEEPNOMMODE.INTERVAL.
        Variable.Sweep.sweep_set_mode = 0
        'Sweep Point
        Variable.Sweep.sweep_num = 201
        ' The start/stop, center/span and start/step defaults describe the same 201-point sweep:
        ' center 500500 = (1000 + 1000000) / 2, span 999000 = 1000000 - 1000, and step 4995 =
        ' 999000 / 200 for 200 intervals between 201 points.
        Variable.Sweep.sweep1_start = 1000
        Variable.Sweep.sweep1_stop = 1000000
        ' sweep1_scale 0 is an index into log_linStr, and it is only carried by the START_STOP
        ' form.
        Variable.Sweep.sweep1_scale = 0
        Variable.Sweep.sweep2_center = 500500
        Variable.Sweep.sweep2_span = 999000
        Variable.Sweep.sweep3_start = 1000
        Variable.Sweep.sweep3_step = 4995
        Variable.Sweep.sweep4_point = 1000
    End Sub

    'SetParameter
    Public Function SetParameter(ByVal val1 As String, ByVal val2 As String, ByVal val3 As String, ByVal val4 As String) As Boolean

        ' Each of the four slots is handled on its own, and a slot is sent only when its request
        ' differs from the cached para entry. ret holds the result of the last check performed, so
        ' an earlier failure can be followed by a later True. If no slot differs, the method
        ' returns False without sending anything.
        Dim ret As Boolean = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------

        If val1 <> Variable.para(0) Then

            ' val1 is used both for the comparison with para(0) and as an index into
            ' Variable.paracmd; for example val1 "2" sends "PAR1 " followed by paracmd(2).
            cmd = "PAR1 " & Variable.paracmd(val1)
            InterfaceLib.WriteData(cmd)

            '-----------------
            ' Err Check
            '-----------------
            ret = Variable.CheckCommandErr()
            If ret = True Then
                ' Unlike most Set methods here, the cache is updated from the request itself, not
                ' by querying the instrument back.
                Variable.para(0) = val1
            Else
                MsgBox(My.Resources.ErrSetpara1)
            End If

        End If

        ' Same steps as PAR1, using slot 1 and the PAR2 command.
        If val2 <> Variable.para(1) Then

            cmd = "PAR2 " & Variable.paracmd(val2)
            InterfaceLib.WriteData(cmd)

            '-----------------
            ' Err Check
            '-----------------
            ret = Variable.CheckCommandErr()
            If ret = True Then
                Variable.para(1) = val2
            Else
                MsgBox(My.Resources.ErrSetpara2)
            End If

        End If

        ' Same steps for slot 2 and PAR3.
        If val3 <> Variable.para(2) Then

            cmd = "PAR3 " & Variable.paracmd(val3)
            InterfaceLib.WriteData(cmd)

            '-----------------
            ' Err Check
            '-----------------
            ret = Variable.CheckCommandErr()
            If ret = True Then
                Variable.para(2) = val3
            Else
                MsgBox(My.Resources.ErrSetpara3)
            End If

        End If

    
        ' Same steps for slot 3 and PAR4.
        If val4 <> Variable.para(3) Then

            cmd = "PAR4 " & Variable.paracmd(val4)
            InterfaceLib.WriteData(cmd)

            '-----------------
            ' Err Check
            '-----------------
            ret = Variable.CheckCommandErr()
            If ret = True Then
                Variable.para(3) = val4
            Else
                MsgBox(My.Resources.ErrSetpara4)
            End If

        End If

        ' True only if the last slot that was actually sent passed its check.
        Return ret

    End Function

    'GetParameter
    Public Function GetParameter() As Boolean

        ' Reads PAR1 to PAR4 in order and converts each reply back to its index in
        ' Variable.paracmd. The returned value reflects only the PAR4 query.
        Dim ret As Boolean = False
        Dim cmd As String
        Dim data As String

        '-----------------
        ' Command
        '-----------------

        cmd = ""
        ' data is not cleared between the four queries, so each WriteReadData call receives the
        ' previous reply as its starting content.
        data = ""
        cmd = "PAR1?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            ' Array.IndexOf returns -1 when the reply matches no paracmd entry, so an unexpected
            ' reply caches -1 rather than leaving the old index.
            Variable.para(0) = Array.IndexOf(Variable.paracmd, data)
        Else
            MsgBox(My.Resources.ErrGetpara1)
        End If


        cmd = "PAR2?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            ' Same conversion for PAR2 into slot 1.
            Variable.para(1) = Array.IndexOf(Variable.paracmd, data)
        Else
            MsgBox(My.Resources.ErrGetpara2)
        End If

        cmd = "PAR3?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            ' Same conversion for PAR3 into slot 2.
            Variable.para(2) = Array.IndexOf(Variable.paracmd, data)
        Else
            MsgBox(My.Resources.ErrGetpara3)
        End If

        cmd = "PAR4?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            ' Same conversion for PAR4 into slot 3.
            Variable.para(3) = Array.IndexOf(Variable.paracmd, data)
        Else
            MsgBox(My.Resources.ErrGetpara4)
        End If


        Return ret

    End Function


    'SetFreq
    Public Function SetFreq(ByVal val As String) As Boolean

        ' The change test is textual: Convert.ToString(Variable.freq) is compared with val. A
        ' cached 1000 becomes "1000", so "1000" is skipped, while "1e3" or "1000.0" differ as text
        ' and are sent again.
        Dim ret As Boolean = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------

        If Convert.ToString(Variable.freq) <> val Then
            ' val is appended as given, so the instrument receives exactly the text the caller
            ' supplied.
            cmd = ":FREQ " & val
            InterfaceLib.WriteData(cmd)

            '-----------------
            ' Err Check
            '-----------------
            ret = Variable.CheckCommandErr()
            If ret = True Then
                ' After a frequency change, the level type and range are queried again too, so
                ' their caches follow whatever the instrument reports after that change.
                GetFreq()
                GetLevel()
                GetRange()
            Else
                MsgBox(My.Resources.ErrSetfreq)
            End If
        End If

        ' Returns False when val already matched the cache and nothing was sent.
        Return ret

    End Function

    'GetFreq
    Public Function GetFreq() As Boolean

        ' Fills Variable.freq from the :FREQ? reply, converting the text to the field's type on
        ' assignment.
        Dim ret As Boolean = False
        Dim cmd As String
        Dim data As String

        '-----------------
        ' Command
        '-----------------

        cmd = ""
        data = ""
        cmd = ":FREQ?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            ' A reply that cannot be converted to freq's type raises a conversion exception here
            ' instead of returning False.
            Variable.freq = data
        Else
            MsgBox(My.Resources.ErrGetfreq)
        End If

        Return ret

    End Function


    'SetLevel
    Public Function SetLevel(ByVal val As String) As Boolean

        ' Follows the common Set pattern; val is both compared with Variable.level and used as the
        ' levelStr index.
        Dim ret As Boolean = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------

        If Variable.level <> val Then
            ' For example val "2" sends ":LEV " followed by levelStr(2); an index outside levelStr
            ' raises an exception before anything is written.
            cmd = ":LEV " & Variable.levelStr(val)
            InterfaceLib.WriteData(cmd)

            '-----------------
            ' Err Check
            '-----------------
            ret = Variable.CheckCommandErr()
            If ret = True Then
                ' The cache is refreshed from the instrument rather than set from val.
                GetLevel()
            Else
                MsgBox(My.Resources.ErrSetac)
            End If
        End If

        Return ret

    End Function

    'GetLevel
    Public Function GetLevel() As Boolean

        ' Maps the :LEV? reply back to index 0, 1 or 2 by matching it against levelStr.
        Dim ret As Boolean = False
        Dim cmd As String
        Dim data As String

        '-----------------
        ' Command
        '-----------------

        cmd = ""
        data = ""
        cmd = ":LEV?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            ' A reply matching none of the three levelStr entries leaves Variable.level unchanged
            ' even though the check passed and True is returned.
            Select Case data
                Case Variable.levelStr(0)
                    Variable.level = 0
                Case Variable.levelStr(1)
                    Variable.level = 1
                Case Variable.levelStr(2)
                    Variable.level = 2
            End Select
        Else
            MsgBox(My.Resources.ErrGetac)
        End If

        Return ret

    End Function


    'SetLevel_dc
    Public Function SetLevel_dc(ByVal val As String) As Boolean

        ' Same flow as SetLevel, but with the :DCR prefix and the level_dc cache.
        Dim ret As String = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------

        If Variable.level_dc <> val Then
            ' Shares the levelStr table with the AC level, so both caches use the same index
            ' meaning.
            cmd = ":DCR:LEV " & Variable.levelStr(val)
            InterfaceLib.WriteData(cmd)

            '-----------------
            ' Err Check
            '-----------------
            ret = Variable.CheckCommandErr()
            If ret = True Then
                GetLevel_dc()
            Else
                MsgBox(My.Resources.ErrSetdc)
            End If
        End If

        Return ret

    End Function

    'GetLevel_dc
    Public Function GetLevel_dc() As Boolean

        ' Same mapping as GetLevel, applied to the :DCR:LEV? reply and level_dc.
        Dim ret As String = False
        Dim cmd As String
        Dim data As String

        '-----------------
        ' Command
        '-----------------
        data = ""
        cmd = ":DCR:LEV?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            ' An unmatched reply leaves level_dc unchanged.
            Select Case data
                Case Variable.levelStr(0)
                    Variable.level_dc = 0
                Case Variable.levelStr(1)
                    Variable.level_dc = 1
                Case Variable.levelStr(2)
                    Variable.level_dc = 2
            End Select
        Else
            MsgBox(My.Resources.ErrGetdc)
        End If

        Return ret

    End Function

    'SetLevelVal
    Public Function SetLevelVal(ByVal val As String) As Boolean

        ' The command and the cached field depend on Variable.level: V uses :LEV:VOLT and level_v,
        ' CV uses :LEV:CVOLT and level_cv, CC uses :LEV:CCURR and level_cc. Any other level sends
        ' nothing and returns False.
        Dim ret As String = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------
        Select Case Variable.level
            Case _LEVEL.V
                ' The compare is textual on the cached number, so "1" and "1.0" count as different
                ' and would both be sent when the cache holds 1.
                If Convert.ToString(Variable.level_v) <> val Then
                    cmd = ":LEV:VOLT " & val
                    InterfaceLib.WriteData(cmd)

                    '-----------------
                    ' Err Check
                    '-----------------
                    ret = Variable.CheckCommandErr()
                    If ret = True Then
                        ' GetLevelVal re-reads all three level values, not only the one just
                        ' written.
                        GetLevelVal()
                    Else
                        MsgBox(My.Resources.ErrSetacv)
                    End If
                End If
            Case _LEVEL.CV
                If Convert.ToString(Variable.level_cv) <> val Then
                    cmd = ":LEV:CVOLT " & val
                    InterfaceLib.WriteData(cmd)

                    '-----------------
                    ' Err Check
                    '-----------------
                    ret = Variable.CheckCommandErr()
                    If ret = True Then
                        GetLevelVal()
                    Else
                        MsgBox(My.Resources.ErrSetaccv)
                    End If
                End If
            Case _LEVEL.CC
                If Convert.ToString(Variable.level_cc) <> val Then
                    cmd = ":LEV:CCURR " & val
                    InterfaceLib.WriteData(cmd)

                    '-----------------
                    ' Err Check
                    '-----------------
                    ret = Variable.CheckCommandErr()
                    If ret = True Then
                        GetLevelVal()
                    Else
                        MsgBox(My.Resources.ErrSetaccc)
                    End If
                End If
        End Select

        Return ret

    End Function

    'GetLevelVal
    Public Function GetLevelVal() As Boolean

        ' Queries the voltage, CV and CC level values in turn, whatever Variable.level currently
        ' is. Each passing check overwrites its cached field; ret reports only the last query,
        ' :LEV:CCURR?.
        Dim ret As String = False
        Dim cmd As String
        Dim data As String

        '-----------------
        ' Command
        '-----------------
        data = ""
        cmd = ":LEV:VOLT?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            ' The reply text is converted to level_v's type on assignment; a non-numeric reply
            ' raises an exception.
            Variable.level_v = data
        Else
            MsgBox(My.Resources.ErrGetacv)
        End If

        cmd = ":LEV:CVOLT?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            ' Same assignment for the CV value.
            Variable.level_cv = data
        Else
            MsgBox(My.Resources.ErrGetaccv)
        End If

        cmd = ":LEV:CCURR?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            ' Same assignment for the CC value.
            Variable.level_cc = data
        Else
            MsgBox(My.Resources.ErrGetaccc)
        End If

        Return ret

    End Function

    'SetLevelVal_dc
    Public Function SetLevelVal_dc(ByVal val As String) As Boolean

        ' Same selection as SetLevelVal, keyed on Variable.level_dc and writing the :DCR:LEV
        ' forms, with readback through GetLevelVal_dc.
        Dim ret As String = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------
        Select Case Variable.level_dc
            Case _LEVEL.V
                ' Textual comparison against the cached DC voltage level, as in SetLevelVal.
                If Convert.ToString(Variable.level_v_dc) <> val Then
                    cmd = ":DCR:LEV:VOLT " & val
                    InterfaceLib.WriteData(cmd)

                    '-----------------
                    ' Err Check
                    '-----------------
                    ret = Variable.CheckCommandErr()
                    If ret = True Then
                        ' Refreshes all three DC level values after a successful write.
                        GetLevelVal_dc()
                    Else
                        MsgBox(My.Resources.ErrSetdcv)
                    End If
                End If
            Case _LEVEL.CV
                If Convert.ToString(Variable.level_cv_dc) <> val Then
                    cmd = ":DCR:LEV:CVOLT " & val
                    InterfaceLib.WriteData(cmd)

                    '-----------------
                    ' Err Check
                    '-----------------
                    ret = Variable.CheckCommandErr()
                    If ret = True Then
                        GetLevelVal_dc()
                    Else
                        MsgBox(My.Resources.ErrSetdccv)
                    End If
                End If
            Case _LEVEL.CC
                If Convert.ToString(Variable.level_cc_dc) <> val Then
                    cmd = ":DCR:LEV:CCURR " & val
                    InterfaceLib.WriteData(cmd)

                    '-----------------
                    ' Err Check
                    '-----------------
                    ret = Variable.CheckCommandErr()
                    If ret = True Then
                        GetLevelVal_dc()
                    Else
                        MsgBox(My.Resources.ErrSetdccc)
                    End If
                End If
        End Select

        Return ret

    End Function

    'GetLevelVal_dc
    Public Function GetLevelVal_dc() As Boolean

        ' DC counterpart of GetLevelVal; reads the three :DCR:LEV values in the same order, and
        ' the result reflects only the last query.
        Dim ret As String = False
        Dim cmd As String
        Dim data As String

        '-----------------
        ' Command
        '-----------------
        data = ""
        cmd = ":DCR:LEV:VOLT?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            ' The reply is assigned with implicit conversion to the field's type.
            Variable.level_v_dc = data
        Else
            MsgBox(My.Resources.ErrGetdcv)
        End If

        cmd = ":DCR:LEV:CVOLT?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            Variable.level_cv_dc = data
        Else
            MsgBox(My.Resources.ErrGetdccv)
        End If

        cmd = ":DCR:LEV:CCURR?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            Variable.level_cc_dc = data
        Else
            MsgBox(My.Resources.ErrGetdccc)
        End If

        Return ret

    End Function


    'SetLimit
    Public Function SetLimit(ByVal val As String) As Boolean

        Dim ret As String = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------

        If Variable.limit <> val Then
            ' val indexes onoffStr, for example val "1" sends ":LIM " followed by onoffStr(1).
            cmd = ":LIM " & Variable.onoffStr(val)
            InterfaceLib.WriteData(cmd)

            '-----------------
            ' Err Check
            '-----------------
            ret = Variable.CheckCommandErr()
            If ret = True Then
                GetLimit()
            Else
                MsgBox(My.Resources.ErrSetaclimit)
            End If
        End If

        Return ret

    End Function

    'GetLimit
    Public Function GetLimit() As Boolean

        ' Converts the :LIM? reply back to 0 or 1 by matching it against onoffStr; any other reply
        ' leaves Variable.limit unchanged.
        Dim ret As String = False
        Dim cmd As String
        Dim data As String

        '-----------------
        ' Command
        '-----------------
        data = ""
        cmd = ":LIM?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            Select Case data
                Case Variable.onoffStr(0)
                    Variable.limit = 0
                Case Variable.onoffStr(1)
                    Variable.limit = 1
            End Select
        Else
            MsgBox(My.Resources.ErrGetaclimit)
        End If

        Return ret

    End Function

    'SetLimit_dc
    Public Function SetLimit_dc(ByVal val As String) As Boolean

        ' Same as SetLimit with the :DCR prefix and the limit_dc cache.
        Dim ret As String = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------

        If Variable.limit_dc <> val Then
            cmd = ":DCR:LIM " & Variable.onoffStr(val)
            InterfaceLib.WriteData(cmd)

            '-----------------
            ' Err Check
            '-----------------
            ret = Variable.CheckCommandErr()
            If ret = True Then
                GetLimit_dc()
            Else
                MsgBox(My.Resources.ErrSetdclimit)
            End If
        End If

        Return ret

    End Function

    'GetLimit_dc
    Public Function GetLimit_dc() As Boolean

        ' Same on/off mapping as GetLimit, for the DC limit switch.
        Dim ret As String = False
        Dim cmd As String
        Dim data As String

        '-----------------
        ' Command
        '-----------------
        data = ""
        cmd = ":DCR:LIM?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            Select Case data
                Case Variable.onoffStr(0)
                    Variable.limit_dc = 0
                Case Variable.onoffStr(1)
                    Variable.limit_dc = 1
            End Select
        Else
            MsgBox(My.Resources.ErrGetdclimit)
        End If

        Return ret

    End Function


    'SetLimitVal
    Public Function SetLimitVal(ByVal val As String) As Boolean

        ' Chosen by Variable.level: modes V and CV set the current limit (:LIM:CURR, compared with
        ' limit_i), mode CC the voltage limit (:LIM:VOLT, compared with limit_v). Any other level
        ' sends nothing and returns False.
        Dim ret As String = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------
        Select Case Variable.level
            Case _LEVEL.V
                ' For levels V and CV, the request is compared with limit_i as text before
                ' :LIM:CURR is sent.
                If Convert.ToString(Variable.limit_i) <> val Then
                    cmd = ":LIM:CURR " & val
                    InterfaceLib.WriteData(cmd)

                    '-----------------
                    ' Err Check
                    '-----------------
                    ret = Variable.CheckCommandErr()
                    If ret = True Then
                        ' Reads back both the current and voltage limits into the cache.
                        GetLimitVal()
                    Else
                        MsgBox(My.Resources.ErrSetaclimitcc)
                    End If
                End If
            Case _LEVEL.CV
                If Convert.ToString(Variable.limit_i) <> val Then
                    cmd = ":LIM:CURR " & val
                    InterfaceLib.WriteData(cmd)

                    '-----------------
                    ' Err Check
                    '-----------------
                    ret = Variable.CheckCommandErr()
                    If ret = True Then
                        GetLimitVal()
                    Else
                        MsgBox(My.Resources.ErrSetaclimitcc)
                    End If
                End If
            Case _LEVEL.CC
                ' For level CC, the voltage limit cache limit_v is compared and :LIM:VOLT is sent
                ' instead.
                If Convert.ToString(Variable.limit_v) <> val Then
                    cmd = ":LIM:VOLT " & val
                    InterfaceLib.WriteData(cmd)

                    '-----------------
                    ' Err Check
                    '-----------------
                    ret = Variable.CheckCommandErr()
                    If ret = True Then
                        GetLimitVal()
                    Else
                        MsgBox(My.Resources.ErrSetaclimitv)
                    End If
                End If

        End Select

        Return ret

    End Function

    'GetLimitVal
    Public Function GetLimitVal() As Boolean

        ' Fills limit_i from the current-limit query and limit_v from :LIM:VOLT?. The return value
        ' reflects only the last query.
        Dim ret As String = False
        Dim cmd As String
        Dim data As String

        '-----------------
        ' Command
        '-----------------

        data = ""
        cmd = ":LIM:CURR?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            Variable.limit_i = data
        Else
            MsgBox(My.Resources.ErrGetaclimitcc)
        End If

        cmd = ":LIM:CURR?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            Variable.limit_i = data
        Else
            MsgBox(My.Resources.ErrGetaclimitcc)
        End If

        cmd = ":LIM:VOLT?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            ' A reply that cannot be converted to limit_v's type raises an exception here.
            Variable.limit_v = data
        Else
            MsgBox(My.Resources.ErrGetaclimitv)
        End If

        Return ret

    End Function

    'SetLimitVal_dc
    Public Function SetLimitVal_dc(ByVal val As String) As Boolean

        ' Same choice as SetLimitVal, keyed on Variable.level_dc: modes V and CV set :DCR:LIM:CURR,
        ' mode CC :DCR:LIM:VOLT.
        Dim ret As String = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------
        Select Case Variable.level_dc
            Case _LEVEL.V
                ' Text comparison against limit_i_dc, as in the AC version.
                If Convert.ToString(Variable.limit_i_dc) <> val Then
                    cmd = ":DCR:LIM:CURR " & val
                    InterfaceLib.WriteData(cmd)

                    '-----------------
                    ' Err Check
                    '-----------------
                    ret = Variable.CheckCommandErr()
                    If ret = True Then
                        ' Refreshes both DC limit caches after a successful write.
                        GetLimitVal_dc()
                    Else
                        MsgBox(My.Resources.ErrSetdclimitcc)
                    End If
                End If

            Case _LEVEL.CV

                If Convert.ToString(Variable.limit_i_dc) <> val Then
                    cmd = ":DCR:LIM:CURR " & val
                    InterfaceLib.WriteData(cmd)

                    '-----------------
                    ' Err Check
                    '-----------------
                    ret = Variable.CheckCommandErr()
                    If ret = True Then
                        GetLimitVal_dc()
                    Else
                        MsgBox(My.Resources.ErrSetdclimitcc)
                    End If
                End If
            Case _LEVEL.CC
                If Convert.ToString(Variable.limit_v_dc) <> val Then
                    cmd = ":DCR:LIM:VOLT " & val
                    InterfaceLib.WriteData(cmd)

                    '-----------------
                    ' Err Check
                    '-----------------
                    ret = Variable.CheckCommandErr()
                    If ret = True Then
                        GetLimitVal_dc()
                    Else
                        MsgBox(My.Resources.ErrSetdclimitv)
                    End If
                End If
        End Select

        Return ret

    End Function

    'GetLimitVal_dc
    Public Function GetLimitVal_dc() As Boolean

        ' DC counterpart of GetLimitVal, filling limit_i_dc and limit_v_dc; the result comes from
        ' the :DCR:LIM:VOLT? check.
        Dim ret As String = False
        Dim cmd As String
        Dim data As String

        '-----------------
        ' Command
        '-----------------

        data = ""
        cmd = ":DCR:LIM:CURR?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            Variable.limit_i_dc = data
        Else
            MsgBox(My.Resources.ErrGetdclimitcc)
        End If

        cmd = ":DCR:LIM:CURR?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            Variable.limit_i_dc = data
        Else
            MsgBox(My.Resources.ErrGetdclimitcc)
        End If

        cmd = ":DCR:LIM:VOLT?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            Variable.limit_v_dc = data
        Else
            MsgBox(My.Resources.ErrGetdclimitv)
        End If

        Return ret

    End Function


    'SetRangeAuto
    Public Function SetRangeAuto(ByVal val As String) As Boolean

        Dim ret As String = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------

        If Variable.range_auto <> val Then
            ' val indexes onoffStr; for example "0" sends onoffStr(0).
            cmd = ":RANG:AUTO " & Variable.onoffStr(val)
            InterfaceLib.WriteData(cmd)

            '-----------------
            ' Err Check
            '-----------------
            ret = Variable.CheckCommandErr()
            If ret = True Then
                GetRangeAuto()
            Else
                MsgBox(My.Resources.ErrSetacautorange)
            End If
        End If

        Return ret

    End Function

    'GetRangeAuto
    Public Function GetRangeAuto() As Boolean

        ' Matches the reply against onoffStr to store 0 or 1; an unmatched reply keeps the old
        ' range_auto.
        Dim ret As String = False
        Dim cmd As String
        Dim data As String

        '-----------------
        ' Command
        '-----------------

        data = ""
        cmd = ":RANG:AUTO?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            Select Case data
                Case Variable.onoffStr(0)
                    Variable.range_auto = 0
                Case Variable.onoffStr(1)
                    Variable.range_auto = 1
            End Select
        Else
            MsgBox(My.Resources.ErrGetacautorange)
        End If

        Return ret

    End Function

    'SetRangeAuto_dc
    Public Function SetRangeAuto_dc(ByVal val As String) As Boolean

        Dim ret As String = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------

        If Variable.range_auto_dc <> val Then
            ' Same as SetRangeAuto, for the DC auto-range switch.
            cmd = ":DCR:RANG:AUTO " & Variable.onoffStr(val)
            InterfaceLib.WriteData(cmd)

            '-----------------
            ' Err Check
            '-----------------
            ret = Variable.CheckCommandErr()
            If ret = True Then
                GetRangeAuto_dc()
            Else
                MsgBox(My.Resources.ErrSetdcautorange)
            End If
        End If

        Return ret

    End Function

    'GetRangeAuto_dc
    Public Function GetRangeAuto_dc() As Boolean

        ' Same mapping for range_auto_dc.
        Dim ret As String = False
        Dim cmd As String
        Dim data As String

        '-----------------
        ' Command
        '-----------------

        data = ""
        cmd = ":DCR:RANG:AUTO?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            Select Case data
                Case Variable.onoffStr(0)
                    Variable.range_auto_dc = 0
                Case Variable.onoffStr(1)
                    Variable.range_auto_dc = 1
            End Select
        Else
            MsgBox(My.Resources.ErrGetdcautorange)
        End If

        Return ret

    End Function

    'SetRange
    Public Function SetRange(ByVal val As String) As Boolean

        ' Unlike the other Set methods, there is no comparison with the cache, so the command is
        ' always sent. val indexes Variable.rangecmd, and the entry is converted to text.
        Dim ret As String = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------

        cmd = ":RANG " & Convert.ToString(Variable.rangecmd(val))
        InterfaceLib.WriteData(cmd)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            ' After a range change, both the range and all level values are read back, so those
            ' caches follow the instrument's state after the change.
            GetRange()
            GetLevelVal()
        Else
            MsgBox(My.Resources.ErrSetacrange)
        End If

        Return ret

    End Function

    'GetRange
    Public Function GetRange() As Boolean

        ' Stores the numeric reply minus 1, so the cached range is zero-based.
        Dim ret As String = False
        Dim cmd As String
        Dim data As String

        '-----------------
        ' Command
        '-----------------
        data = ""
        cmd = ":RANG?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            ' The string reply is converted to a number for the subtraction; for example a reply
            ' of "4" stores 3. A non-numeric reply raises an InvalidCastException.
            Variable.range = data - 1
        Else
            MsgBox(My.Resources.ErrGetacrange)
        End If

        Return ret

    End Function

    'SetRange_dc
    Public Function SetRange_dc(ByVal val As String) As Boolean

        ' DC counterpart of SetRange; it also sends without comparing with the cache.
        Dim ret As String = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------
        cmd = ":DCR:RANG " & Convert.ToString(Variable.rangecmd(val))
        InterfaceLib.WriteData(cmd)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            GetRange_dc()
            ' Re-reads the DC level values after the range change.
            GetLevelVal_dc()
        Else
            MsgBox(My.Resources.ErrSetdcrange)
        End If

        Return ret

    End Function

    'GetRange_dc
    Public Function GetRange_dc() As Boolean

        Dim ret As String = False
        Dim cmd As String
        Dim data As String

        '-----------------
        ' Command
        '-----------------

        data = ""
        cmd = ":DCR:RANG?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            ' Same zero-based conversion as GetRange, for example a reply of "1" stores 0.
            Variable.range_dc = data - 1
        Else
            MsgBox(My.Resources.ErrGetdcrange)
        End If

        Return ret

    End Function


    'SetLowZ
    Public Function SetLowZ(ByVal val As String) As Boolean

        Dim ret As String = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------

        If Variable.lo0 <> val Then

            ' val indexes onoffStr; the command is sent only when val differs from lo0.
            cmd = ":RANG:LOWZ " & Variable.onoffStr(val)
            InterfaceLib.WriteData(cmd)

            '-----------------
            ' Err Check
            '-----------------
            ret = Variable.CheckCommandErr()
            If ret = True Then
                ' After success, the LowZ state and all AC level values are read back.
                GetLowZ()
                GetLevelVal()
            Else
                MsgBox(My.Resources.ErrSetaclowz)
            End If

        End If

        Return ret

    End Function

    'GetLowZ
    Public Function GetLowZ() As Boolean

        ' Maps the :RANG:LOWZ? reply to 0 or 1 via onoffStr; other replies leave lo0 unchanged.
        Dim ret As String = False
        Dim cmd As String
        Dim data As String

        '-----------------
        ' Command
        '-----------------
        data = ""
        cmd = ":RANG:LOWZ?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            Select Case data
                Case Variable.onoffStr(0)
                    Variable.lo0 = 0
                Case Variable.onoffStr(1)
                    Variable.lo0 = 1
            End Select
        Else
            MsgBox(My.Resources.ErrGetaclowz)
        End If

        Return ret

    End Function

    'SetLowZ_dc
    Public Function SetLowZ_dc(ByVal val As String) As Boolean

        Dim ret As String = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------

        If Variable.lo0_dc <> val Then
            ' DC version; same onoffStr index rule and change test against lo0_dc.
            cmd = ":DCR:RANG:LOWZ " & Variable.onoffStr(val)
            InterfaceLib.WriteData(cmd)

            '-----------------
            ' Err Check
            '-----------------
            ret = Variable.CheckCommandErr()
            If ret = True Then
                GetLowZ_dc()
                ' Re-reads the DC level values as well as the switch.
                GetLevelVal_dc()
            Else
                MsgBox(My.Resources.ErrSetdclowz)
            End If
        End If

        Return ret

    End Function

    'GetLowZ_dc
    Public Function GetLowZ_dc() As Boolean

        ' Same mapping for lo0_dc.
        Dim ret As String = False
        Dim cmd As String
        Dim data As String

        '-----------------
        ' Command
        '-----------------
        data = ""
        cmd = ":DCR:RANG:LOWZ?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            Select Case data
                Case Variable.onoffStr(0)
                    Variable.lo0_dc = 0
                Case Variable.onoffStr(1)
                    Variable.lo0_dc = 1
            End Select
        Else
            MsgBox(My.Resources.ErrGetdclowz)
        End If

        Return ret

    End Function


    'SetSpeed
    Public Function SetSpeed(ByVal val As String) As Boolean

        Dim ret As String = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------

        If Variable.speed <> val Then
            ' val indexes speedStr, which GetSpeed reads with four entries, 0 to 3.
            cmd = ":SPEE " & Variable.speedStr(val)
            InterfaceLib.WriteData(cmd)

            '-----------------
            ' Err Check
            '-----------------
            ret = Variable.CheckCommandErr()
            If ret = True Then
                GetSpeed()
            Else
                MsgBox(My.Resources.ErrSetacspeed)
            End If
        End If

        Return ret

    End Function

    'GetSpeed
    Public Function GetSpeed() As Boolean

        ' Translates the :SPEE? reply into index 0 to 3; an unmatched reply keeps the previous
        ' speed.
        Dim ret As String = False
        Dim cmd As String
        Dim data As String

        '-----------------
        ' Command
        '-----------------
        data = ""
        cmd = ":SPEE?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            Select Case data
                Case Variable.speedStr(0)
                    Variable.speed = 0
                Case Variable.speedStr(1)
                    Variable.speed = 1
                Case Variable.speedStr(2)
                    Variable.speed = 2
                Case Variable.speedStr(3)
                    Variable.speed = 3
            End Select
        Else
            MsgBox(My.Resources.ErrGetacspeed)
        End If

        Return ret

    End Function

    'SetSpeed_dc
    Public Function SetSpeed_dc(ByVal val As String) As Boolean

        Dim ret As String = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------

        If Variable.speed_dc <> val Then
            ' DC speed uses the same speedStr table as the AC speed.
            cmd = ":DCR:SPEE " & Variable.speedStr(val)
            InterfaceLib.WriteData(cmd)

            '-----------------
            ' Err Check
            '-----------------
            ret = Variable.CheckCommandErr()
            If ret = True Then
                GetSpeed_dc()
            Else
                MsgBox(My.Resources.ErrSetdcspeed)
            End If
        End If

        Return ret

    End Function

    'GetSpeed_dc
    Public Function GetSpeed_dc() As Boolean

        ' Same four-way mapping into speed_dc.
        Dim ret As String = False
        Dim cmd As String
        Dim data As String

        '-----------------
        ' Command
        '-----------------

        data = ""
        cmd = ":DCR:SPEE?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            Select Case data
                Case Variable.speedStr(0)
                    Variable.speed_dc = 0
                Case Variable.speedStr(1)
                    Variable.speed_dc = 1
                Case Variable.speedStr(2)
                    Variable.speed_dc = 2
                Case Variable.speedStr(3)
                    Variable.speed_dc = 3
            End Select
        Else
            MsgBox(My.Resources.ErrGetdcspeed)
        End If

        Return ret

    End Function


    'SetTrig
    Public Function SetTrig(ByVal val As String) As Boolean

        Dim ret As String = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------
        If Variable.trig <> val Then
            ' val indexes trigStr; GetTrig recognises only entries 0 and 1.
            cmd = ":TRIG " & Variable.trigStr(val)
            InterfaceLib.WriteData(cmd)

            '-----------------
            ' Err Check
            '-----------------
            ret = Variable.CheckCommandErr()
            If ret = True Then
                GetTrig()
            Else
                MsgBox(My.Resources.ErrSettrig)
            End If
        End If

        Return ret

    End Function

    'GetTrig
    Public Function GetTrig() As Boolean

        ' Maps the :TRIG? reply to 0 or 1; any other text leaves trig unchanged.
        Dim ret As String = False
        Dim cmd As String
        Dim data As String

        '-----------------
        ' Command
        '-----------------

        data = ""
        cmd = ":TRIG?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            Select Case data
                Case Variable.trigStr(0)
                    Variable.trig = 0
                Case Variable.trigStr(1)
                    Variable.trig = 1
            End Select
        Else
            MsgBox(My.Resources.ErrGettrig)
        End If

        Return ret

    End Function

    'SetAveNum
    Public Function SetAveNum(ByVal val As String) As Boolean

        Dim ret As String = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------
        If Variable.ave_num <> val Then
            ' The count is sent as given; Convert.ToString on a String returns it unchanged.
            cmd = ":AVER " & Convert.ToString(val)
            InterfaceLib.WriteData(cmd)

            '-----------------
            ' Err Check
            '-----------------
            ret = Variable.CheckCommandErr()
            If ret = True Then
                GetAveNum()
            Else
                MsgBox(My.Resources.ErrSetacaverage)
            End If
        End If

        Return ret

    End Function

    'GetAvenum
    Public Function GetAveNum() As Boolean

        ' The reply is either onoffStr(0), meaning averaging is off, or a count.
        Dim ret As String = False
        Dim cmd As String
        Dim data As String

        '-----------------
        ' Command
        '-----------------

        data = ""
        cmd = ":AVER?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            ' The off reply is cached as 1, the same as the InitBasicSetup default. Any other
            ' reply, for example "16", is converted and stored as 16, and a non-numeric reply
            ' raises a conversion exception.
            If data = Variable.onoffStr(0) Then
                Variable.ave_num = 1
            Else
                Variable.ave_num = data
            End If
        Else
            MsgBox(My.Resources.ErrGetacaverage)
        End If

        Return ret

    End Function

    'SetAveNum_dc
    Public Function SetAveNum_dc(ByVal val As String) As Boolean

        Dim ret As String = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------

        If Variable.ave_num_dc <> val Then
            ' DC averaging count, sent as given after a change test against ave_num_dc.
            cmd = ":DCR:AVER " & Convert.ToString(val)
            InterfaceLib.WriteData(cmd)

            '-----------------
            ' Err Check
            '-----------------
            ret = Variable.CheckCommandErr()
            If ret = True Then
                GetAveNum_dc()
            Else
                MsgBox(My.Resources.ErrSetdcaverage)
            End If
        End If
        Return ret

    End Function

    'GetAveNum_dc
    Public Function GetAveNum_dc() As Boolean

        Dim ret As String = False
        Dim cmd As String
        Dim data As String

        '-----------------
        ' Command
        '-----------------
        data = ""
        cmd = ":DCR:AVER?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            ' Same off-to-1 mapping as GetAveNum, applied to ave_num_dc.
            If data = Variable.onoffStr(0) Then
                Variable.ave_num_dc = 1
            Else
                Variable.ave_num_dc = data
            End If
        Else
            MsgBox(My.Resources.ErrGetdcaverage)
        End If

        Return ret

    End Function


    'SetTrigDelayTime
    Public Function SetTrigDelayTime(ByVal val As String) As Boolean

        Dim ret As String = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------

        If Convert.ToString(Variable.trig_delay_time) <> val Then
            ' Textual change test as in SetFreq; the delay text is sent as given.
            cmd = "TRIG:DELay " & val
            InterfaceLib.WriteData(cmd)

            '-----------------
            ' Err Check
            '-----------------
            ret = Variable.CheckCommandErr()
            If ret = True Then
                GetTrigDelayTime()
            Else
                MsgBox(My.Resources.ErrSetactrigdelay)
            End If
        End If

        Return ret

    End Function

    'GetTrigDelayTime
    Public Function GetTrigDelayTime() As Boolean

        Dim ret As String = False
        Dim cmd As String
        Dim data As String

        '-----------------
        ' Command
        '-----------------

        data = ""
        ' The reply is assigned to trig_delay_time with implicit conversion.
        cmd = "TRIG:DELay?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            Variable.trig_delay_time = data
        Else
            MsgBox(My.Resources.ErrGetactrigdelay)
        End If

        Return ret

    End Function

    'SetTrigDelayTime_dc
    Public Function SetTrigDelayTime_dc(ByVal val As String) As Boolean

        Dim ret As String = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------

        If Convert.ToString(Variable.trig_delay_time_dc) <> val Then
            ' DC delay uses the :DCR:DEL command; the change test is textual against
            ' trig_delay_time_dc.
            cmd = ":DCR:DEL " & val
            InterfaceLib.WriteData(cmd)

            '-----------------
            ' Err Check
            '-----------------
            ret = Variable.CheckCommandErr()
            If ret = True Then
                GetTrigDelayTime_dc()
            Else
                MsgBox(My.Resources.ErrSetdctrigdelay)
            End If
        End If

        Return ret

    End Function

    'GetTrigDelayTime_dc
    Public Function GetTrigDelayTime_dc() As Boolean

        Dim ret As String = False
        Dim cmd As String
        Dim data As String

        '-----------------
        ' Command
        '-----------------

        data = ""
        ' Reads the DC delay into trig_delay_time_dc; with the InitDcrSetup default of 0.0003,
        ' Convert.ToString gives "0.0003", so a request of "3e-4" would still be sent.
        cmd = ":DCR:DEL?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            Variable.trig_delay_time_dc = data
        Else
            MsgBox(My.Resources.ErrGetdctrigdelay)
        End If

        Return ret

    End Function


    'SetDcBias
    Public Function SetDcBias(ByVal val As String) As Boolean
        Dim ret As String = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------
        If Variable.dc_bias <> val Then
            ' val indexes onoffStr; the bias switch is sent only when it differs from dc_bias.
            cmd = "DCB " & Variable.onoffStr(val)
            InterfaceLib.WriteData(cmd)

            '-----------------
            ' Err Check
            '-----------------
            ret = Variable.CheckCommandErr()
            If ret = True Then
                GetDcBias()
            Else
                MsgBox(My.Resources.ErrSetdcbias)
            End If
        End If

        Return ret

    End Function

    'GetDcBias
    Public Function GetDcBias() As Boolean

        Dim ret As String = False
        Dim cmd As String
        Dim data As String

        '-----------------
        ' Command
        '-----------------

        data = ""
        ' Maps the DCB? reply to 0 or 1 via onoffStr; other replies keep dc_bias.
        cmd = "DCB?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            Select Case data
                Case Variable.onoffStr(0)
                    Variable.dc_bias = 0
                Case Variable.onoffStr(1)
                    Variable.dc_bias = 1
            End Select
        Else
            MsgBox(My.Resources.ErrGetdcbias)
        End If
        Return ret

    End Function

    'SetDcBiasLevel
    Public Function SetDcBiasLevel(ByVal val As String) As Boolean

        Dim ret As String = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------
        If Convert.ToString(Variable.dc_bias_level) <> val Then
            ' The bias level is compared as text with the cached number and sent as given.
            cmd = "DCB:LEV " & val
            InterfaceLib.WriteData(cmd)

            '-----------------
            ' Err Check
            '-----------------
            ret = Variable.CheckCommandErr()
            If ret = True Then
                GetDcBiasLevel()
            Else
                MsgBox(My.Resources.ErrSetdcbiaslevel)
            End If
        End If
        Return ret

    End Function

    'GetDcBiasLevel
    Public Function GetDcBiasLevel() As Boolean

        Dim ret As String = False
        Dim cmd As String
        Dim data As String

        '-----------------
        ' Command
        '-----------------
        data = ""
        ' The reply is assigned to dc_bias_level with implicit numeric conversion.
        cmd = "DCB:LEV?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            Variable.dc_bias_level = data
        Else
            MsgBox(My.Resources.ErrGetdcbiaslevel)
        End If
        Return ret

    End Function


    'SetDCAdj_dc
    Public Function SetDCAdj_dc(ByVal val As String) As Boolean

        Dim ret As String = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------

        If Variable.meas_offset_dc <> val Then
            ' meas_offset_dc is the cache for :DCR:ADJ; val indexes onoffStr.
            cmd = ":DCR:ADJ " & Variable.onoffStr(val)
            InterfaceLib.WriteData(cmd)

            '-----------------
            ' Err Check
            '-----------------
            ret = Variable.CheckCommandErr()
            If ret = True Then
                GetDCAdj_dc()
            Else
                MsgBox(My.Resources.ErrSetdcadjust)
            End If
        End If

        Return ret

    End Function


    'GetDCAdj_dc
    Public Function GetDCAdj_dc() As Boolean

        Dim ret As String = False
        Dim cmd As String
        Dim data As String

        '-----------------
        ' Command
        '-----------------
        data = ""
        ' Maps the :DCR:ADJ? reply to 0 or 1; any other reply keeps meas_offset_dc.
        cmd = ":DCR:ADJ?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            Select Case data
                Case Variable.onoffStr(0)
                    Variable.meas_offset_dc = 0
                Case Variable.onoffStr(1)
                    Variable.meas_offset_dc = 1
            End Select
        Else
            MsgBox(My.Resources.ErrGetdcadjust)
        End If

        Return ret

    End Function


    'SetMeasVal
    Public Function SetMeasVal(ByVal val As String) As Boolean

        ' No cache comparison, no cache field and no readback: the command is sent on every call,
        ' and the result only reports whether the instrument accepted it.
        Dim ret As String = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------

        cmd = ":MEAS:VAL " & val
        InterfaceLib.WriteData(cmd)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            ret = True
        Else
            MsgBox(My.Resources.ErrSetmeasvalid)
        End If

        Return ret

    End Function


    'SetSource
    Public Function SetSource(ByVal val As String) As Boolean

        Dim ret As String = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------
        If Variable.Sweep.main_source <> val Then
            ' val indexes sweepmainStr; GetSource recognises four entries, 0 to 3.
            cmd = ":SWE:MAIN:SOUR " & Variable.sweepmainStr(val)
            InterfaceLib.WriteData(cmd)

            '-----------------
            ' Err Check
            '-----------------
            ret = Variable.CheckCommandErr()
            If ret = True Then
                GetSource()
            Else
                MsgBox(My.Resources.ErrSetsweepmainsource)
            End If
        End If

        Return ret

    End Function

    'GetSource
    Public Function GetSource() As Boolean

        ' Translates the :SWE:MAIN:SOUR? reply into index 0 to 3; an unmatched reply keeps
        ' main_source.
        Dim ret As String = False
        Dim cmd As String
        Dim data As String

        '-----------------
        ' Command
        '-----------------

        data = ""
        cmd = ":SWE:MAIN:SOUR?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            Select Case data
                Case Variable.sweepmainStr(0)
                    Variable.Sweep.main_source = 0
                Case Variable.sweepmainStr(1)
                    Variable.Sweep.main_source = 1
                Case Variable.sweepmainStr(2)
                    Variable.Sweep.main_source = 2
                Case Variable.sweepmainStr(3)
                    Variable.Sweep.main_source = 3
            End Select
        Else
            MsgBox(My.Resources.ErrGetsweepmainsource)
        End If

        Return ret

    End Function

    'SetDraw
    Public Function SetDraw(ByVal val As String) As Boolean

        Dim ret As String = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------

        If Variable.Sweep.draw <> val Then
            ' val indexes sweepdrawStr, and the change test is against Sweep.draw.
            cmd = ":SWE:DRAW " & Variable.sweepdrawStr(val)
            InterfaceLib.WriteData(cmd)

            '-----------------
            ' Err Check
            '-----------------
            ret = Variable.CheckCommandErr()
            If ret = True Then
                GetDraw()
            Else
                MsgBox(My.Resources.ErrSetsweepdraw)
            End If
        End If

        Return ret

    End Function

    'GetDraw
    Public Function GetDraw() As Boolean

        Dim ret As String = False
        Dim cmd As String
        Dim data As String

        '-----------------
        ' Command
        '-----------------

        data = ""
        ' Only sweepdrawStr(0) and (1) are recognised; any other reply leaves draw unchanged.
        cmd = ":SWE:DRAW?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            Select Case data
                Case Variable.sweepdrawStr(1)
                    Variable.Sweep.draw = 1
                Case Variable.sweepdrawStr(0)
                    Variable.Sweep.draw = 0

            End Select
        Else
            MsgBox(My.Resources.ErrGetsweepdraw)
        End If

        Return ret

    End Function

    'SetPointDelayTime
    Public Function SetPointDelayTime(ByVal val As String) As Boolean

        ' In the INTERVAL sweep set mode, the :LIST:INT form, nothing is sent and True is returned. In that
        ' form GetSweepPoint fills delay_time from the second field of the :LIST:INT? reply.
        Dim ret As String = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------
        If Variable.Sweep.sweep_set_mode <> _SWEEPNOMMODE.INTERVAL Then
            ' Textual comparison with the cached delay, as in SetFreq.
            If Convert.ToString(Variable.Sweep.delay_time) <> val Then

                cmd = "SWE:PDEL " & val
                InterfaceLib.WriteData(cmd)

                '-----------------
                ' Err Check
                '-----------------
                ret = Variable.CheckCommandErr()
                If ret = True Then
                    GetPointDelayTime()
                Else
                    MsgBox(My.Resources.ErrSetsweeppointdelay)
                End If
            End If
        Else
            ret = True
        End If
        Return ret

    End Function

    'GetPointDelayTime
    Public Function GetPointDelayTime() As Boolean

        ' Reads SWE:PDEL? into Sweep.delay_time. GetSweepPoint also writes this field, so the
        ' value left depends on which of the two ran last.
        Dim ret As String = False
        Dim cmd As String
        Dim data As String

        '-----------------
        ' Command
        '-----------------

        data = ""
        cmd = "SWE:PDEL?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            ' The reply is assigned with implicit conversion; a non-numeric reply raises an
            ' exception.
            Variable.Sweep.delay_time = data

        Else
            MsgBox(My.Resources.ErrGetsweeppointdelay)
        End If

        Return ret

    End Function

    'Sweep Point
    'SetSweepPoint
    Public Function SetSweepPoint(ByVal mode As String, ByVal val1 As String, ByVal val2 As String, ByVal num As String, ByVal scale As String) As Boolean

        ' mode picks the command form: START_STOP adds a scale from Variable.log_linStr, then
        ' CENTER_SPAN, START_STEP, and INTERVAL as :LIST:INT. Only START_STOP carries the scale. The
        ' check runs even when mode matches no case and nothing was sent. sweep_set_mode changes
        ' only after a passing check, and then every form is read back.
        Dim ret As String = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------
        Select Case mode
            Case _SWEEPNOMMODE.START_STOP
                ' Arguments are joined as given, with no validation or formatting. For example,
                ' START_STOP with 1000, 1000000, 201 and scale 0 sends ":LIST:STAR:STOP
                ' 1000,1000000,201," followed by log_linStr(0).
                cmd = ":LIST:STAR:STOP " + val1 + "," + val2 + "," + num + "," + Variable.log_linStr(scale)
                InterfaceLib.WriteData(cmd)
            Case _SWEEPNOMMODE.CENTER_SPAN
                cmd = ":LIST:CENT " + val1 + "," + val2 + "," + num
                InterfaceLib.WriteData(cmd)
            Case _SWEEPNOMMODE.START_STEP
                cmd = ":LIST:STAR:STEP " + val1 + "," + val2 + "," + num
                InterfaceLib.WriteData(cmd)
            Case _SWEEPNOMMODE.INTERVAL
                cmd = ":LIST:INT " + val1 + "," + val2 + "," + num
                InterfaceLib.WriteData(cmd)
        End Select
        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            Variable.Sweep.sweep_set_mode = mode
            ' Called only after a passing check, and it re-reads all four sweep forms, not only
            ' the one just written.
            GetSweepPoint()
        Else
            MsgBox(My.Resources.ErrSetsweeppoint)
        End If

        Return ret

    End Function

    'GetSweepPoint
    Public Function GetSweepPoint() As Boolean

        ' Queries the four sweep forms in turn and splits each reply on commas, taking fields by
        ' position. A reply with fewer fields than are read raises an IndexOutOfRangeException,
        ' and a failed check keeps that form's cached fields. ret reflects only the last query,
        ' :LIST:INT?.
        Dim ret As String = False
        Dim cmd As String
        Dim data As String
        Dim buf() As String

        '-----------------
        ' Command
        '-----------------

        data = ""
        cmd = ":LIST:STAR:STOP?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            ' For example a reply "1000,1000000,201,S" gives start 1000, stop 1000000, sweep_num
            ' 201, and S is then matched against log_linStr.
            buf = data.Split(",")
            Variable.Sweep.sweep1_start = buf(0)
            Variable.Sweep.sweep1_stop = buf(1)
            Variable.Sweep.sweep_num = buf(2)
            ' A fourth field matching neither log_linStr entry leaves sweep1_scale unchanged.
            Select Case buf(3)
                Case Variable.log_linStr(1)
                    Variable.Sweep.sweep1_scale = 1
                Case Variable.log_linStr(0)
                    Variable.Sweep.sweep1_scale = 0
            End Select
        Else
            MsgBox(My.Resources.ErrGetsweeppoint)
        End If

        cmd = ":LIST:CENT?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            buf = data.Split(",")
            ' Only the first two fields of the center reply are used; the point count is taken
            ' from the start/stop reply.
            Variable.Sweep.sweep2_center = buf(0)
            Variable.Sweep.sweep2_span = buf(1)
        Else
            MsgBox(My.Resources.ErrGetsweeppoint)
        End If

        cmd = ":LIST:STAR:STEP?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            buf = data.Split(",")
            ' Start and step come from the first two fields of the :LIST:STAR:STEP? reply.
            Variable.Sweep.sweep3_start = buf(0)
            Variable.Sweep.sweep3_step = buf(1)
        Else
            MsgBox(My.Resources.ErrGetsweeppoint)
        End If

        cmd = ":LIST:INT?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            buf = data.Split(",")
            Variable.Sweep.sweep4_point = buf(0)
            ' The second field overwrites Sweep.delay_time, the same field GetPointDelayTime
            ' fills.
            Variable.Sweep.delay_time = buf(1)
        Else
            MsgBox(My.Resources.ErrGetsweeppoint)
        End If

        Return ret

    End Function

    'SetSweepTrig
    Public Function SetSweepTrig(ByVal val As String) As Boolean

        Dim ret As String = False
        Dim cmd As String

        '-----------------
        ' Command
        '-----------------

        If Variable.Sweep.trig <> val Then
            ' val indexes sweeptrigStr; GetSweepTrig recognises entries 0, 1 and 2.
            cmd = ":SWE:TRIG " & Variable.sweeptrigStr(val)
            InterfaceLib.WriteData(cmd)

            '-----------------
            ' Err Check
            '-----------------
            ret = Variable.CheckCommandErr()
            If ret = True Then
                GetSweepTrig()
            Else
                MsgBox(My.Resources.ErrSetsweeptrig)
            End If
        End If

        Return ret

    End Function

    'GetSweepTrig
    Public Function GetSweepTrig() As Boolean

        ' Maps the :SWE:TRIG? reply to index 0, 1 or 2; any other reply keeps Sweep.trig.
        Dim ret As String = False
        Dim cmd As String
        Dim data As String

        '-----------------
        ' Command
        '-----------------

        data = ""
        cmd = ":SWE:TRIG?"
        InterfaceLib.WriteReadData(cmd, data, TimeoutDefault)

        '-----------------
        ' Err Check
        '-----------------
        ret = Variable.CheckCommandErr()
        If ret = True Then
            Select Case data
                Case Variable.sweeptrigStr(1)
                    Variable.Sweep.trig = 1
                Case Variable.sweeptrigStr(0)
                    Variable.Sweep.trig = 0
                Case Variable.sweeptrigStr(2)
                    Variable.Sweep.trig = 2
            End Select
        Else
            MsgBox(My.Resources.ErrGetsweeptrig)
        End If

        Return ret

    End Function

    ''Exec Auto
    Public Sub ExecAutoscale()
        ' Sent without an error check or readback.
        InterfaceLib.WriteData(":GRAP:AUTO")
    End Sub

    'SyncLCRset
    Public Sub SyncLCRset()
        ' Refreshes the AC, bias and DC caches by calling each Get in turn. Results are ignored,
        ' and each failing query shows its own message box, so a lost connection can raise one
        ' message per query. The Get methods here do not read each other's cached fields, so their
        ' order does not change the values stored.
        GetParameter()
        GetFreq()
        GetLevel()
        GetLevelVal()
        GetLimit()
        GetLimitVal()
        GetRangeAuto()
        GetRange()
        GetLowZ()
        GetSpeed()
        GetTrig()
        GetAveNum()
        GetTrigDelayTime()

        'Bias Setup
        GetDcBias()
        GetDcBiasLevel()

        'DC Setup
        GetLevel_dc()
        ' GetLevelVal_dc reads all three DC level values regardless of level_dc, so it does not
        ' depend on GetLevel_dc running first.
        GetLevelVal_dc()
        GetLimit_dc()
        GetLimitVal_dc()
        GetRangeAuto_dc()
        GetRange_dc()
        GetLowZ_dc()
        GetDcBias()
        GetDCAdj_dc()
        GetSpeed_dc()
        GetAveNum_dc()
        GetTrigDelayTime_dc()
    End Sub

    'SyncANAset
    Public Sub SyncANAset()
        ' Refreshes the caches used for sweep analysis, plus the bias settings. Results are
        ' ignored and failures appear only as message boxes.
        GetParameter()
        GetSource()
        GetDraw()
        GetSweepTrig()
        GetTrigDelayTime()
        ' GetSweepPoint writes Sweep.delay_time from the :LIST:INT? reply; GetPointDelayTime runs
        ' later in this list, so its SWE:PDEL? reply is the value finally left in that field.
        GetSweepPoint()
        GetLevel()
        GetLevelVal()
        GetFreq()
        GetRangeAuto()
        GetRange()
        GetSpeed()
        GetAveNum()
        GetPointDelayTime()

        'Bias Setup
        GetDcBias()
        GetDcBiasLevel()

    End Sub

    'CheckMinus
    Public Function CheckMinus(ByVal para As Integer) As Boolean

        ' Scans the first sweep_num entries of Variable.SweepMeas. It returns False at the first
        ' negative value in para1 when para is 0, or in para2 when para is 1. Any other para
        ' value, or a sweep_num of 0, returns True without inspecting anything. SweepMeas must
        ' hold at least sweep_num entries, or indexing raises an exception.
        Dim ret As Boolean = True
        Dim j As Integer
        For j = 0 To Variable.Sweep.sweep_num - 1
            Select Case para
                Case 0
                    If Variable.SweepMeas(j).para1 < 0 Then
                        ret = False
                        ' Leaving at the first negative value is enough, because one negative
                        ' entry already decides the result.
                        Exit For
                    End If
                Case 1
                    If Variable.SweepMeas(j).para2 < 0 Then
                        ret = False
                        Exit For
                    End If
            End Select

        Next j
        Return ret
    End Function

    ''' <summary>
    ''' The Tick handler identifies this as a Windows Forms timer. Its ticks are delivered through
    ''' the window message loop, which is why TmrWaitMin pumps messages while it waits.
    ''' </summary>
    Public waittmr As Timer
    ''' <summary>
    ''' Set True when TmrWaitMin starts; TmrStop clears it to end the wait early.
    ''' </summary>
    Public flag_tmrcont As Boolean
    ''' <summary>
    ''' Remaining ticks; waittmr_Tick decrements it and TmrWaitMin exits when it reaches 0 or below.
    ''' </summary>
    Public waitcount As Integer

    ''' <summary>
    ''' Blocks the caller for about min seconds, one 1000 ms tick per count. For example min = 3
    ''' ends after the third tick, roughly 3 seconds later. A min of 0 or less returns at the first
    ''' loop check, and TmrStop called from a UI handler during the wait ends it at once.
    ''' </summary>
    Public Sub TmrWaitMin(ByVal min As Integer)
        ' A new Timer with its own Tick handler is created on each call, so waitcount is
        ' decremented by the timer of the current call.
        waittmr = New Timer
        AddHandler waittmr.Tick, AddressOf waittmr_Tick
        waittmr.Interval = 1000
        waitcount = min
        ' The flag is set before the timer starts, so a TmrStop made before this call has no
        ' effect on the new wait.
        flag_tmrcont = True
        waittmr.Start()
        ' The loop spins on the calling thread. DoEvents lets ticks, and any other UI events, run
        ' inside the loop, so other handlers, including ones that call this module, can execute
        ' during the wait.
        Do
            If (flag_tmrcont = False) Then
                flag_tmrcont = False
                Exit Do
            End If
            ' Checked on every pass, so the loop exits on the first check after the count reaches
            ' 0 or below.
            If (waitcount <= 0) Then
                Exit Do
            End If
            System.Windows.Forms.Application.DoEvents()
        Loop
        ' Stopping the timer after either exit path keeps later ticks from decrementing waitcount.
        waittmr.Stop()
    End Sub

    Public Sub TmrStop()
        ' Has an effect only while TmrWaitMin is looping, which sees the cleared flag on its next
        ' pass; the next TmrWaitMin call sets the flag back to True.
        flag_tmrcont = False
    End Sub

    Private Sub waittmr_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Runs on the UI thread when DoEvents in TmrWaitMin processes the timer message, so it
        ' cannot run at the same time as the loop's checks.
        waitcount = waitcount - 1
    End Sub

End Module
