' Strongly typed access to the program's resources (My Project\Resources.resx and its ja-JP
' translation); the strings follow the current UI culture.
Namespace My.Resources
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("IM3570SampleApplication.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property icon() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("icon"), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property brilavel_logo() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("brilavel_logo"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property AbortMeas() As String
            Get
                Return ResourceManager.GetString("AbortMeas")
            End Get
        End Property
        Friend ReadOnly Property Allparaoff() As String
            Get
                Return ResourceManager.GetString("Allparaoff")
            End Get
        End Property
        Friend ReadOnly Property CantsetLog1() As String
            Get
                Return ResourceManager.GetString("CantsetLog1")
            End Get
        End Property
        Friend ReadOnly Property CantsetLog2() As String
            Get
                Return ResourceManager.GetString("CantsetLog2")
            End Get
        End Property
        Friend ReadOnly Property Cantsetpara1() As String
            Get
                Return ResourceManager.GetString("Cantsetpara1")
            End Get
        End Property
        Friend ReadOnly Property Cantsetpara2() As String
            Get
                Return ResourceManager.GetString("Cantsetpara2")
            End Get
        End Property
        Friend ReadOnly Property ChangeLinear1() As String
            Get
                Return ResourceManager.GetString("ChangeLinear1")
            End Get
        End Property
        Friend ReadOnly Property ChangeLinear2() As String
            Get
                Return ResourceManager.GetString("ChangeLinear2")
            End Get
        End Property
        Friend ReadOnly Property ChangeLinear3() As String
            Get
                Return ResourceManager.GetString("ChangeLinear3")
            End Get
        End Property
        Friend ReadOnly Property ConnectErr1() As String
            Get
                Return ResourceManager.GetString("ConnectErr1")
            End Get
        End Property
        Friend ReadOnly Property ConnectErr2() As String
            Get
                Return ResourceManager.GetString("ConnectErr2")
            End Get
        End Property
        Friend ReadOnly Property ConnectErr3() As String
            Get
                Return ResourceManager.GetString("ConnectErr3")
            End Get
        End Property
        Friend ReadOnly Property ConnectErrGPIB() As String
            Get
                Return ResourceManager.GetString("ConnectErrGPIB")
            End Get
        End Property
        Friend ReadOnly Property ConnectErrLAN() As String
            Get
                Return ResourceManager.GetString("ConnectErrLAN")
            End Get
        End Property
        Friend ReadOnly Property ConnectErrRs() As String
            Get
                Return ResourceManager.GetString("ConnectErrRs")
            End Get
        End Property
        Friend ReadOnly Property ConnectErrUSB() As String
            Get
                Return ResourceManager.GetString("ConnectErrUSB")
            End Get
        End Property
        Friend ReadOnly Property Current() As String
            Get
                Return ResourceManager.GetString("Current")
            End Get
        End Property
        Friend ReadOnly Property EndMeas() As String
            Get
                Return ResourceManager.GetString("EndMeas")
            End Get
        End Property
        Friend ReadOnly Property ErrCC() As String
            Get
                Return ResourceManager.GetString("ErrCC")
            End Get
        End Property
        Friend ReadOnly Property ErrCV() As String
            Get
                Return ResourceManager.GetString("ErrCV")
            End Get
        End Property
        Friend ReadOnly Property ErrCountvalue() As String
            Get
                Return ResourceManager.GetString("ErrCountvalue")
            End Get
        End Property
        Friend ReadOnly Property ErrFreq() As String
            Get
                Return ResourceManager.GetString("ErrFreq")
            End Get
        End Property
        Friend ReadOnly Property ErrGetac() As String
            Get
                Return ResourceManager.GetString("ErrGetac")
            End Get
        End Property
        Friend ReadOnly Property ErrGetacautorange() As String
            Get
                Return ResourceManager.GetString("ErrGetacautorange")
            End Get
        End Property
        Friend ReadOnly Property ErrGetacaverage() As String
            Get
                Return ResourceManager.GetString("ErrGetacaverage")
            End Get
        End Property
        Friend ReadOnly Property ErrGetaccc() As String
            Get
                Return ResourceManager.GetString("ErrGetaccc")
            End Get
        End Property
        Friend ReadOnly Property ErrGetaccv() As String
            Get
                Return ResourceManager.GetString("ErrGetaccv")
            End Get
        End Property
        Friend ReadOnly Property ErrGetaclimit() As String
            Get
                Return ResourceManager.GetString("ErrGetaclimit")
            End Get
        End Property
        Friend ReadOnly Property ErrGetaclimitcc() As String
            Get
                Return ResourceManager.GetString("ErrGetaclimitcc")
            End Get
        End Property
        Friend ReadOnly Property ErrGetaclimitv() As String
            Get
                Return ResourceManager.GetString("ErrGetaclimitv")
            End Get
        End Property
        Friend ReadOnly Property ErrGetaclowz() As String
            Get
                Return ResourceManager.GetString("ErrGetaclowz")
            End Get
        End Property
        Friend ReadOnly Property ErrGetacrange() As String
            Get
                Return ResourceManager.GetString("ErrGetacrange")
            End Get
        End Property
        Friend ReadOnly Property ErrGetacspeed() As String
            Get
                Return ResourceManager.GetString("ErrGetacspeed")
            End Get
        End Property
        Friend ReadOnly Property ErrGetactrigdelay() As String
            Get
                Return ResourceManager.GetString("ErrGetactrigdelay")
            End Get
        End Property
        Friend ReadOnly Property ErrGetacv() As String
            Get
                Return ResourceManager.GetString("ErrGetacv")
            End Get
        End Property
        Friend ReadOnly Property ErrGetdc() As String
            Get
                Return ResourceManager.GetString("ErrGetdc")
            End Get
        End Property
        Friend ReadOnly Property ErrGetdcadjust() As String
            Get
                Return ResourceManager.GetString("ErrGetdcadjust")
            End Get
        End Property
        Friend ReadOnly Property ErrGetdcautorange() As String
            Get
                Return ResourceManager.GetString("ErrGetdcautorange")
            End Get
        End Property
        Friend ReadOnly Property ErrGetdcaverage() As String
            Get
                Return ResourceManager.GetString("ErrGetdcaverage")
            End Get
        End Property
        Friend ReadOnly Property ErrGetdcbias() As String
            Get
                Return ResourceManager.GetString("ErrGetdcbias")
            End Get
        End Property
        Friend ReadOnly Property ErrGetdcbiaslevel() As String
            Get
                Return ResourceManager.GetString("ErrGetdcbiaslevel")
            End Get
        End Property
        Friend ReadOnly Property ErrGetdccc() As String
            Get
                Return ResourceManager.GetString("ErrGetdccc")
            End Get
        End Property
        Friend ReadOnly Property ErrGetdccv() As String
            Get
                Return ResourceManager.GetString("ErrGetdccv")
            End Get
        End Property
        Friend ReadOnly Property ErrGetdclimit() As String
            Get
                Return ResourceManager.GetString("ErrGetdclimit")
            End Get
        End Property
        Friend ReadOnly Property ErrGetdclimitcc() As String
            Get
                Return ResourceManager.GetString("ErrGetdclimitcc")
            End Get
        End Property
        Friend ReadOnly Property ErrGetdclimitv() As String
            Get
                Return ResourceManager.GetString("ErrGetdclimitv")
            End Get
        End Property
        Friend ReadOnly Property ErrGetdclowz() As String
            Get
                Return ResourceManager.GetString("ErrGetdclowz")
            End Get
        End Property
        Friend ReadOnly Property ErrGetdcrange() As String
            Get
                Return ResourceManager.GetString("ErrGetdcrange")
            End Get
        End Property
        Friend ReadOnly Property ErrGetdcspeed() As String
            Get
                Return ResourceManager.GetString("ErrGetdcspeed")
            End Get
        End Property
        Friend ReadOnly Property ErrGetdctrigdelay() As String
            Get
                Return ResourceManager.GetString("ErrGetdctrigdelay")
            End Get
        End Property
        Friend ReadOnly Property ErrGetdcv() As String
            Get
                Return ResourceManager.GetString("ErrGetdcv")
            End Get
        End Property
        Friend ReadOnly Property ErrGetfreq() As String
            Get
                Return ResourceManager.GetString("ErrGetfreq")
            End Get
        End Property
        Friend ReadOnly Property ErrGetpara1() As String
            Get
                Return ResourceManager.GetString("ErrGetpara1")
            End Get
        End Property
        Friend ReadOnly Property ErrGetpara2() As String
            Get
                Return ResourceManager.GetString("ErrGetpara2")
            End Get
        End Property
        Friend ReadOnly Property ErrGetpara3() As String
            Get
                Return ResourceManager.GetString("ErrGetpara3")
            End Get
        End Property
        Friend ReadOnly Property ErrGetpara4() As String
            Get
                Return ResourceManager.GetString("ErrGetpara4")
            End Get
        End Property
        Friend ReadOnly Property ErrGetsweepdraw() As String
            Get
                Return ResourceManager.GetString("ErrGetsweepdraw")
            End Get
        End Property
        Friend ReadOnly Property ErrGetsweepmainsource() As String
            Get
                Return ResourceManager.GetString("ErrGetsweepmainsource")
            End Get
        End Property
        Friend ReadOnly Property ErrGetsweeppoint() As String
            Get
                Return ResourceManager.GetString("ErrGetsweeppoint")
            End Get
        End Property
        Friend ReadOnly Property ErrGetsweeppointdelay() As String
            Get
                Return ResourceManager.GetString("ErrGetsweeppointdelay")
            End Get
        End Property
        Friend ReadOnly Property ErrGetsweeptrig() As String
            Get
                Return ResourceManager.GetString("ErrGetsweeptrig")
            End Get
        End Property
        Friend ReadOnly Property ErrGettrig() As String
            Get
                Return ResourceManager.GetString("ErrGettrig")
            End Get
        End Property
        Friend ReadOnly Property ErrSetac() As String
            Get
                Return ResourceManager.GetString("ErrSetac")
            End Get
        End Property
        Friend ReadOnly Property ErrSetacautorange() As String
            Get
                Return ResourceManager.GetString("ErrSetacautorange")
            End Get
        End Property
        Friend ReadOnly Property ErrSetacaverage() As String
            Get
                Return ResourceManager.GetString("ErrSetacaverage")
            End Get
        End Property
        Friend ReadOnly Property ErrSetaccc() As String
            Get
                Return ResourceManager.GetString("ErrSetaccc")
            End Get
        End Property
        Friend ReadOnly Property ErrSetaccv() As String
            Get
                Return ResourceManager.GetString("ErrSetaccv")
            End Get
        End Property
        Friend ReadOnly Property ErrSetaclimit() As String
            Get
                Return ResourceManager.GetString("ErrSetaclimit")
            End Get
        End Property
        Friend ReadOnly Property ErrSetaclimitcc() As String
            Get
                Return ResourceManager.GetString("ErrSetaclimitcc")
            End Get
        End Property
        Friend ReadOnly Property ErrSetaclimitv() As String
            Get
                Return ResourceManager.GetString("ErrSetaclimitv")
            End Get
        End Property
        Friend ReadOnly Property ErrSetaclowz() As String
            Get
                Return ResourceManager.GetString("ErrSetaclowz")
            End Get
        End Property
        Friend ReadOnly Property ErrSetacrange() As String
            Get
                Return ResourceManager.GetString("ErrSetacrange")
            End Get
        End Property
        Friend ReadOnly Property ErrSetacspeed() As String
            Get
                Return ResourceManager.GetString("ErrSetacspeed")
            End Get
        End Property
        Friend ReadOnly Property ErrSetactrigdelay() As String
            Get
                Return ResourceManager.GetString("ErrSetactrigdelay")
            End Get
        End Property
        Friend ReadOnly Property ErrSetacv() As String
            Get
                Return ResourceManager.GetString("ErrSetacv")
            End Get
        End Property
        Friend ReadOnly Property ErrSetdc() As String
            Get
                Return ResourceManager.GetString("ErrSetdc")
            End Get
        End Property
        Friend ReadOnly Property ErrSetdcadjust() As String
            Get
                Return ResourceManager.GetString("ErrSetdcadjust")
            End Get
        End Property
        Friend ReadOnly Property ErrSetdcautorange() As String
            Get
                Return ResourceManager.GetString("ErrSetdcautorange")
            End Get
        End Property
        Friend ReadOnly Property ErrSetdcaverage() As String
            Get
                Return ResourceManager.GetString("ErrSetdcaverage")
            End Get
        End Property
        Friend ReadOnly Property ErrSetdcbias() As String
            Get
                Return ResourceManager.GetString("ErrSetdcbias")
            End Get
        End Property
        Friend ReadOnly Property ErrSetdcbiaslevel() As String
            Get
                Return ResourceManager.GetString("ErrSetdcbiaslevel")
            End Get
        End Property
        Friend ReadOnly Property ErrSetdccc() As String
            Get
                Return ResourceManager.GetString("ErrSetdccc")
            End Get
        End Property
        Friend ReadOnly Property ErrSetdccv() As String
            Get
                Return ResourceManager.GetString("ErrSetdccv")
            End Get
        End Property
        Friend ReadOnly Property ErrSetdclimit() As String
            Get
                Return ResourceManager.GetString("ErrSetdclimit")
            End Get
        End Property
        Friend ReadOnly Property ErrSetdclimitcc() As String
            Get
                Return ResourceManager.GetString("ErrSetdclimitcc")
            End Get
        End Property
        Friend ReadOnly Property ErrSetdclimitv() As String
            Get
                Return ResourceManager.GetString("ErrSetdclimitv")
            End Get
        End Property
        Friend ReadOnly Property ErrSetdclowz() As String
            Get
                Return ResourceManager.GetString("ErrSetdclowz")
            End Get
        End Property
        Friend ReadOnly Property ErrSetdcrange() As String
            Get
                Return ResourceManager.GetString("ErrSetdcrange")
            End Get
        End Property
        Friend ReadOnly Property ErrSetdcspeed() As String
            Get
                Return ResourceManager.GetString("ErrSetdcspeed")
            End Get
        End Property
        Friend ReadOnly Property ErrSetdctrigdelay() As String
            Get
                Return ResourceManager.GetString("ErrSetdctrigdelay")
            End Get
        End Property
        Friend ReadOnly Property ErrSetdcv() As String
            Get
                Return ResourceManager.GetString("ErrSetdcv")
            End Get
        End Property
        Friend ReadOnly Property ErrSetfreq() As String
            Get
                Return ResourceManager.GetString("ErrSetfreq")
            End Get
        End Property
        Friend ReadOnly Property ErrSetmeasvalid() As String
            Get
                Return ResourceManager.GetString("ErrSetmeasvalid")
            End Get
        End Property
        Friend ReadOnly Property ErrSetmode() As String
            Get
                Return ResourceManager.GetString("ErrSetmode")
            End Get
        End Property
        Friend ReadOnly Property ErrSetpara1() As String
            Get
                Return ResourceManager.GetString("ErrSetpara1")
            End Get
        End Property
        Friend ReadOnly Property ErrSetpara2() As String
            Get
                Return ResourceManager.GetString("ErrSetpara2")
            End Get
        End Property
        Friend ReadOnly Property ErrSetpara3() As String
            Get
                Return ResourceManager.GetString("ErrSetpara3")
            End Get
        End Property
        Friend ReadOnly Property ErrSetpara4() As String
            Get
                Return ResourceManager.GetString("ErrSetpara4")
            End Get
        End Property
        Friend ReadOnly Property ErrSetsweepdraw() As String
            Get
                Return ResourceManager.GetString("ErrSetsweepdraw")
            End Get
        End Property
        Friend ReadOnly Property ErrSetsweepmainsource() As String
            Get
                Return ResourceManager.GetString("ErrSetsweepmainsource")
            End Get
        End Property
        Friend ReadOnly Property ErrSetsweeppoint() As String
            Get
                Return ResourceManager.GetString("ErrSetsweeppoint")
            End Get
        End Property
        Friend ReadOnly Property ErrSetsweeppointdelay() As String
            Get
                Return ResourceManager.GetString("ErrSetsweeppointdelay")
            End Get
        End Property
        Friend ReadOnly Property ErrSetsweeptrig() As String
            Get
                Return ResourceManager.GetString("ErrSetsweeptrig")
            End Get
        End Property
        Friend ReadOnly Property ErrSettrig() As String
            Get
                Return ResourceManager.GetString("ErrSettrig")
            End Get
        End Property
        Friend ReadOnly Property ErrStartStop() As String
            Get
                Return ResourceManager.GetString("ErrStartStop")
            End Get
        End Property
        Friend ReadOnly Property ErrStartvalue() As String
            Get
                Return ResourceManager.GetString("ErrStartvalue")
            End Get
        End Property
        Friend ReadOnly Property ErrStopvalue() As String
            Get
                Return ResourceManager.GetString("ErrStopvalue")
            End Get
        End Property
        Friend ReadOnly Property ErrV() As String
            Get
                Return ResourceManager.GetString("ErrV")
            End Get
        End Property
        Friend ReadOnly Property Frequency() As String
            Get
                Return ResourceManager.GetString("Frequency")
            End Get
        End Property
        Friend ReadOnly Property LangChange() As String
            Get
                Return ResourceManager.GetString("LangChange")
            End Get
        End Property
        Friend ReadOnly Property PointErr() As String
            Get
                Return ResourceManager.GetString("PointErr")
            End Get
        End Property
        Friend ReadOnly Property Reset_NG() As String
            Get
                Return ResourceManager.GetString("Reset_NG")
            End Get
        End Property
        Friend ReadOnly Property Reset_Question() As String
            Get
                Return ResourceManager.GetString("Reset_Question")
            End Get
        End Property
        Friend ReadOnly Property Reset_Reset() As String
            Get
                Return ResourceManager.GetString("Reset_Reset")
            End Get
        End Property
        Friend ReadOnly Property Saveas() As String
            Get
                Return ResourceManager.GetString("Saveas")
            End Get
        End Property
        Friend ReadOnly Property StartMeas() As String
            Get
                Return ResourceManager.GetString("StartMeas")
            End Get
        End Property
        Friend ReadOnly Property StopMeas() As String
            Get
                Return ResourceManager.GetString("StopMeas")
            End Get
        End Property
        Friend ReadOnly Property Timeout() As String
            Get
                Return ResourceManager.GetString("Timeout")
            End Get
        End Property
        Friend ReadOnly Property Voltage() As String
            Get
                Return ResourceManager.GetString("Voltage")
            End Get
        End Property
    End Module
End Namespace
