''' <summary>
''' Converts a pair of moist-air properties entered on the main form into the full set of dry bulb,
''' wet bulb, relative humidity, absolute humidity, dew point, specific enthalpy, specific heat and
''' specific volume, using the shared clsMAir instance. ccset must run first. It reads the condition
''' form to set the temperature offset cTUnit, the method flag mXa and the ice thresholds Twbi and
''' Tdpi, and it relabels the combo boxes and grid headers. calMair then parses and range-checks six
''' input strings, converts temperatures to kelvin, and encodes the first two accepted inputs as a
''' four-letter code such as "DBRH". subMAir dispatches on that code and derives the missing values
''' in kelvin, reporting through mWB and mDP whether ice-side functions were used. calMair then
''' converts the results back and formats them into outDATA.
''' </summary>
Module mdlMair
''This software "MoistAir" shows the dry and wet air properties as class "clsMAir"
''
''メイン関数の乾球温度[K]、湿球温度[K]、相対湿度[]、絶対湿度[kg/kg],露点温度[K]、比エンタルピ[kJ/kg]の計算もしくは表示計算を行う関数
    Public fnMAir As New clsMAir    'メイン関数定義
    '入出力の単位、初期データ、設定は以下に定義し、
    'やりとりはstring array tblData(500,7),snProp(10)を
    'メインForm1、Form2の間で行う
    Public sTUnit As String          '温度単位
    ''' <summary>
    ''' Offset added to every entered temperature to get kelvin, and subtracted again on output.
    ''' ccset sets it to 273.15 when Celsius is selected and to 0 for kelvin. Relative humidity,
    ''' absolute humidity and enthalpy are never shifted.
    ''' </summary>
    Public cTUnit As Double          '温度単位変換用変数
    '-------Calcurationの条件------
    Public Twbi As Double            '氷湿球分界点[K]
    ''' <summary>
    ''' Tdpi and Twbi above are kelvin thresholds set by ccset. A value at or below Tdpi switches
    ''' the dew point to the ice-side functions, and a value at or below Twbi does the same for the
    ''' wet bulb.
    ''' </summary>
    Public Tdpi As Double            '霜点分界点[K] myAirCalでも使用
    ''' <summary>
    ''' ccset sets this to 1 only when the Sprung button is checked. In subMAir, 0 selects the
    ''' functions named with t (FXa_DBWBtw, FWBti_DBXa, FDB_WBtwRH, ...) and any other value selects
    ''' those named with s.
    ''' </summary>
    Public mXa As Integer            '水蒸気含量計算方法 mXa=0:断熱飽和温度 mXa=1:Sprung式,
    Public nWB As String             '湿球の種類  IcA or WatA

    '-------データの受け渡しと出力単位の指定-------
    Public tblData(500, 7) As String    '表計算結果の入出力配列データ
    Public snProp(10) As String         'プロパティをDataGridViewより受け渡す　添え字番号は表編集列番号に対応

    '---------Form1での入力データの範囲---------
    Public DBKmax As Double = 363.1501           '最高値
    Public DBKmin As Double = 233.1499           '最低値
    Public WBKmax As Double = 363.1501           '最高値
    ''' <summary>
    ''' This is 0.3001 K below the dry-bulb floor, i.e. 232.8499 K. With Celsius, a wet bulb of
    ''' -40.3 passes and -40.31 is rejected.
    ''' </summary>
    Public WBKmin As Double = 233.15 - 0.3001    '最低値
    ''' <summary>
    ''' Relative humidity is in percent, and both bounds are inclusive.
    ''' </summary>
    Public RHmax As Double = 100.0               '相対湿度　最高値
    Public RHmin As Double = 0.0                 '相対湿度　最低値
    ''' <summary>
    ''' The upper limit is exclusive, so XA must be below 1.015; zero is allowed.
    ''' </summary>
    Public Xmax As Double = 1.015                '絶対湿度XA  最高値
    Public Xmin As Double = 0.0                  '絶対湿度XA  最低値
    Public DPKmax As Double = 363.1501           '最高値
    Public DPKmin As Double = 0.0                '最低値   霜点になる温度分界点 273.15-60=213.15とした
    ''' <summary>
    ''' Both enthalpy bounds are inclusive in the test in calMair.
    ''' </summary>
    Public HAmax As Double = 3829.0              '最高値　比エンタルピ　任意に与えた      
    Public HAmin As Double = -40.2               '最低値　比エンタルピHA　　DBK=273.15-60 RH=0の場合
    '-----------表計算用入力データ-------------
    Public mCal As Integer                       '表計算方法 変数番号
    '------------------------------------------------------------------------------
    '''''''''''''''''''
    ' calMair   メイン関数より計算  '
    '''''''''''''''''''
    Public Sub calMair(ByRef inDATA() As String, ByRef outDATA() As String, ByRef mWB As String, ByRef mDP As String, ByRef ErrInData As String)
        ' inDATA 入力されたデータ、outDATA出力データ、 mWB数値の種類（氷、水）、mDP 数値の種類 ErrInDataエラー情報
        Dim nCal As String = ""    '計算方法　"DBWB","DBXA","XABH"など含まれない2つの組み合わせで計算　
        ' Holds the name of the last input that failed to parse. It is shown only if fewer than
        ' two inputs end up accepted; if two other fields are valid, the parse error is dropped
        ' without a message.
        Dim msg As String = ""      'MsgBox用の文字列
        ' -999 marks "not entered". The dry-bulb and wet-bulb blocks test against it to tell
        ' whether CDbl succeeded. Any quantity that subMAir leaves untouched is written out from
        ' this value, and temperatures are shifted by cTUnit first.
        Dim DBK As Double = -999.000     '乾球温度[K]
        Dim WBK As Double = -999.000     '湿球温度[K]
        Dim RH As Double = -999.000      '相対湿度[%]0.0-1.0の範囲を%で
        Dim XA As Double = -999.000      '絶対湿度[kg/kg]
        Dim DPK As Double = -999.000     '露点温度　霜点計算も行う[K]
        Dim HA As Double = -999.000      '比エンタルピ
        Dim Cp As Double = -999.0        '比熱
        Dim Va As Double = -999.0     　 '比容積

        ''''''''''''''''''''''''''''''''''''''
        '入力されたデータを各物性値へ格納  nCalにどのデータが入力されているかをセットする
        '絶対単位に直してから代入する。
        ''''''''''''''''''''''''''''''''''''''
        If inDATA(0) <> "" Then                  '乾球温度
            ' CDbl throws on non-numeric text. The catch records the field name and leaves DBK at
            ' -999, so the range block below is skipped.
            Try
                DBK = CDbl(inDATA(0)) + cTUnit
            Catch exx As System.Exception
                msg = "乾球温度"
            End Try
            If DBK <> -999.0 Then
                ' The test uses exclusive literal bounds, while the message quotes DBKmin and
                ' DBKmax. With Celsius, 90 gives 363.15 K and passes, and 90.1 gives 363.25 K and
                ' is rejected.
                If DBK >= 363.151 Or DBK <= 233.149 Then
                    msg = "乾球温度は" & DBKmin - cTUnit & "～" & DBKmax - cTUnit & sTUnit & "の範囲で入力してください"
                    MessageBox.Show(msg, "入力エラー")
                    Exit Sub
                End If
                ' nCal is the method code. Each accepted input appends its two-letter tag in the
                ' column order DB, WB, RH, XA, DP, HA.
                nCal = "DB"
            End If
        End If

        If inDATA(1) <> "" Then                  '湿球温度
            Try
                WBK = CDbl(inDATA(1)) + cTUnit
            Catch exx As System.Exception
                msg = "湿球温度"
            End Try

            ' This is reached with a real value only when CDbl succeeded.
            If WBK <> -999.0 Then
                ' The bounds are exclusive at the top and inclusive at WBKmin.
                If WBK >= 363.151 Or WBK < WBKmin Then
                    msg = "湿球温度は" & WBKmin - cTUnit & "～" & WBKmax - cTUnit & sTUnit & "の範囲で入力してください"
                    MessageBox.Show(msg, "入力エラー")
                    Exit Sub
                End If
                ' The comparison is made only when the dry bulb was accepted. A wet bulb equal to
                ' the dry bulb is allowed.
                If nCal = "DB" And WBK > DBK Then
                    msg = "湿球温度が乾球温度を超えています"
                    MessageBox.Show(msg, "入力エラー")
                    Exit Sub
                End If
                nCal = nCal & "WB"

            End If
        End If

        ' Once two inputs are accepted, nCal has four letters and later columns are not read, so
        ' the first two valid entries in column order decide the method. For example, filling DB,
        ' RH and XA gives "DBRH". DB and WB are always read, so filling both always gives "DBWB".
        If inDATA(2) <> "" And nCal.Length < 4 Then ''DB,WBのデータがある場合はスキップする
            Try
                ' The value is in percent and is not shifted by cTUnit.
                RH = CDbl(inDATA(2))
                If RH <= RHmax And RH >= RHmin Then
                    nCal = nCal & "RH"
                Else
                    msg = "相対湿度は0～100の範囲で入力してください"
                    MessageBox.Show(msg, "入力エラー")
                    Exit Sub
                End If

            Catch exx As System.Exception
                msg = "相対湿度"
            End Try
        End If

        If inDATA(3) <> "" And nCal.Length < 4 Then  '' Xa,DB,WBのデータがある場合はスキップする
            Try
                XA = CDbl(inDATA(3))
                ' The test is 0 ≤ XA < 1.015.
                If XA < Xmax And XA >= Xmin Then
                    nCal = nCal & "XA"
                Else
                    msg = "絶対湿度は0～" & Xmax & "の範囲で入力してください"
                    MessageBox.Show(msg, "入力エラー")
                    Exit Sub
                End If

            Catch exx As System.Exception
                msg = "絶対湿度"
            End Try
        End If

        If inDATA(4) <> "" And nCal.Length < 4 Then  ''露点点
            Try
                ' The dew point is shifted to kelvin but has no range test of its own.
                DPK = CDbl(inDATA(4)) + cTUnit
                ' The dew point is compared with DBK only when nCal is exactly "DB". After "WB" or
                ' "RH", no comparison is made.
                If nCal = "DB" And DPK > DBK Then
                    msg = "露点温度が乾球温度を超えています"
                    MessageBox.Show(msg, "入力エラー")
                    Exit Sub
                End If
                ' XA followed by DP would form "XADP", a code with no case in subMAir, so it is
                ' stopped here.
                If nCal = "XA" Then
                    msg = "絶対湿度と露点温度は独立でないために計算できません"
                    MessageBox.Show(msg, "入力エラー")
                    Exit Sub
                End If
                nCal = nCal & "DP"

            Catch exx As System.Exception
                msg = "露点温度"
            End Try
        End If

        If inDATA(5) <> "" And nCal.Length < 4 Then  '; ''HA()
            Try
                HA = CDbl(inDATA(5))
                ' HA must lie within HAmin..HAmax inclusive, e.g. -40.2 passes and -40.3 is
                ' rejected.
                If HA > HAmax Or HA < HAmin Then
                    msg = "比エンタルピは" & HAmin & "～" & HAmax & "の範囲で入力してください"
                    MessageBox.Show(msg, "入力エラー")
                    Exit Sub
                End If

                nCal = nCal & "HA"
            Catch exx As System.Exception
                msg = "比エンタルピ"
            End Try
        End If
        '--------------エラー処理-----------------------------------------------------------
        If nCal.Length <> 4 Then
            ' Length 0 or 2 means fewer than two usable inputs. ErrInData is set in every such
            ' case. A successful run leaves the caller's ErrInData as it was.
            If msg <> "" Then
                msg = msg & "の入力に誤りがあります"
                MessageBox.Show(msg, "入力エラー")
            End If
            ErrInData = "入力データがありません"
            Exit Sub
        End If

        '-----------------データがそろっているので計算する---------------------------------
        mWB = ""
        ' subMAir immediately resets both flags to "water" before any case may switch them to
        ' "ice".
        mDP = ""
        ' All arguments are passed ByRef. subMAir keeps the two inputs named by nCal and
        ' overwrites the others in kelvin, percent, kg/kg and kJ/kg.
        subMAir(nCal, DBK, WBK, RH, XA, DPK, HA, Cp, Va, mWB, mDP)

        '値を出力する'単位を換算して出力する
        outDATA(0) = (DBK - cTUnit).ToString("##0.#")     '乾球温度
        outDATA(1) = (WBK - cTUnit).ToString("##0.#")     '湿球温度
        outDATA(2) = RH.ToString("##0.#")       '相対湿度 "%"
        ' XA is rounded to three significant digits through the g3 string, e.g. 0.0123456 becomes
        ' "0.0123".
        outDATA(3) = CStr(CDbl(XA.ToString("g3")))          '"kg/kg (DA)"
        outDATA(4) = (DPK - cTUnit).ToString("##0.#")     '露点温度
        ' HA is rounded to four significant digits, e.g. 45.6789 becomes "45.68".
        outDATA(5) = CStr(CDbl(HA.ToString("g4")))          '比エンタルピ [kJ/kg(DA)
        ' Cp and Va keep up to three decimals. Both print -999 when subMAir exited early.
        outDATA(6) = Cp.ToString("##0.###")     '比熱
        outDATA(7) = Va.ToString("##0.###")     '比容積
    End Sub

    ' FUNCTION: subMAir : subMainAir Function
    ''''''''''''' subMAir 呼ばれた後に硬球温度、湿球温度などのプロパティに代入する　
    Public Sub subMAir(ByRef nCal As String, ByRef DBK As Double, ByRef WBK As Double, ByRef RH As Double, _
         ByRef X As Double, ByRef DPK As Double, ByRef HA As Double, ByRef Cp As Double, ByRef VA As Double, _
         ByRef mWB As String, ByRef mDP As String)
        ''フォーム１にて設定する 
        ''mXa=0 断熱飽和温度　mXa=1 スプルングの式

        mWB = "water"        '抜けた場合を考慮しておく。
        ' Both flags start as "water". They are switched to "ice" only by a branch that chooses an
        ' ice-side function, which tells the caller which phase the reported wet bulb and dew
        ' point refer to.
        mDP = "water"

        '乾球温度と湿球温度で計算する
        Select Case nCal
            ' Every case first obtains the humidity ratio X and the dry bulb DBK from the two
            ' given values, then derives the remaining values from DBK and X. Cp and VA are
            ' computed from those two after the Select.
            Case "DBWB"
                ' For DBWB, X comes directly from the two temperatures, and the entered wet bulb
                ' picks the phase. With Celsius and 0 in the wet-bulb threshold box, Twbi is
                ' 273.15 K, so an entered wet bulb of 0 ℃ already uses the ice-side functions.
                If mXa = 0 Then
                    If WBK > Twbi Then
                        X = fnMAir.FXa_DBWBtw(DBK, WBK)
                    Else
                        X = fnMAir.FXa_DBWBti(DBK, WBK)  '氷の飽和温度
                        mWB = "ice"
                    End If
                Else
                    If WBK > Twbi Then
                        X = fnMAir.FXa_DBWBsw(DBK, WBK)
                    Else
                        X = fnMAir.FXa_DBWBsi(DBK, WBK) '氷の飽和温度
                        mWB = "ice"
                    End If
                End If
                ' A negative X ends the routine at once. RH, DPK, HA, Cp and VA keep the values
                ' they came in with, which is -999 when called from calMair.
                If X < 0 Then Exit Sub
                RH = fnMAir.FRH_TX(DBK, X)
                DPK = fnMAir.FDP_Xa(X)
                ' The dew point is first taken on the water side. If it lands at or below Tdpi, it
                ' is recomputed with FDPi_Xa and mDP becomes "ice". The later cases repeat this
                ' pattern.
                If DPK <= Tdpi Then  '霜計算に変わる分界点  シャーベット状態
                    DPK = fnMAir.FDPi_Xa(X)   '結露温度から求める、露点温度から求める
                    mDP = "ice"
                End If
                HA = fnMAir.FH_DBXA(DBK, X)

            Case "DBRH"
                ' For DBRH, X follows from the dry bulb and the entered RH, and RH itself is kept.
                X = fnMAir.FXa_DBRH(DBK, RH)
                If X < 0 Then Exit Sub
                ' If DBK is already at or below Twbi, the ice-side wet bulb is used directly.
                ' Otherwise the water-side result is tried first and replaced by the ice-side one
                ' if it falls to Twbi or below. The same two-step choice recurs in every case that
                ' derives WBK from DBK and X.
                If DBK <= Twbi Then
                    mWB = "ice"   'ice
                    If mXa = 0 Then
                        WBK = fnMAir.FWBti_DBXa(DBK, X)
                    Else
                        WBK = fnMAir.FWBsi_DBXa(DBK, X)
                    End If
                Else
                    If mXa = 0 Then   '湿球を計算する
                        WBK = fnMAir.FWBtw_DBXa(DBK, X)
                        If WBK <= Twbi Then
                            mWB = "ice"
                            WBK = fnMAir.FWBti_DBXa(DBK, X)

                        End If
                    Else
                        WBK = fnMAir.FWBsw_DBXa(DBK, X)
                        If WBK <= Twbi Then
                            mWB = "ice"
                            WBK = fnMAir.FWBsi_DBXa(DBK, X)
                        End If
                    End If
                End If

                DPK = fnMAir.FDP_Xa(X)
                If DPK <= Tdpi Then  '''たまたま結露計算になった場合
                    DPK = fnMAir.FDPi_Xa(X) '結露温度から求める、露点温度から求める氷分界点よりした
                    mDP = "ice"
                End If
                HA = fnMAir.FH_DBXA(DBK, X)

            Case "DBXA"
                ' For DBXA, X is the entered value, so no humidity function runs before the
                ' wet-bulb step.
                If X < 0 Then Exit Sub
                If DBK <= Twbi Then
                    mWB = "ice"  'ice
                    If mXa = 0 Then
                        WBK = fnMAir.FWBti_DBXa(DBK, X)
                    Else
                        WBK = fnMAir.FWBsi_DBXa(DBK, X)
                    End If
                Else
                    If mXa = 0 Then
                        WBK = fnMAir.FWBtw_DBXa(DBK, X)
                        If WBK <= Twbi Then
                            mWB = "ice"
                            WBK = fnMAir.FWBti_DBXa(DBK, X)

                        End If
                    Else
                        WBK = fnMAir.FWBsw_DBXa(DBK, X)
                        If WBK <= Twbi Then
                            mWB = "ice"
                            WBK = fnMAir.FWBsi_DBXa(DBK, X)
                        End If
                    End If
                End If

                RH = fnMAir.FRH_TX(DBK, X)
                DPK = fnMAir.FDP_Xa(X)
                If DPK <= Tdpi Then  '''たまたま結露計算になった場合
                    DPK = fnMAir.FDPi_Xa(X) '氷の分界点より
                    mDP = "ice"
                End If
                HA = fnMAir.FH_DBXA(DBK, X)

            Case "DBDP"
                ' For DBDP, the entered dew point picks the saturation function: at or below Tdpi
                ' it is treated as a frost point and X comes from FXs_DPi. DPK is kept as entered
                ' and is not recomputed afterwards.
                If DPK <= Tdpi Then '霜点計算モード '分界点はフォームで変更
                    mDP = "ice"
                    X = fnMAir.FXs_DPi(DPK)   '霜点の飽和温度  絶対湿度より氷の分界点より
                Else
                    X = fnMAir.FXs_DP(DPK)    '絶対湿度より
                End If
                If X < 0 Then Exit Sub
                If DBK <= Twbi Then
                    mWB = "ice"  'ice
                    If mXa = 0 Then
                        WBK = fnMAir.FWBti_DBXa(DBK, X)
                    Else
                        WBK = fnMAir.FWBsi_DBXa(DBK, X)
                    End If
                Else
                    If mXa = 0 Then
                        WBK = fnMAir.FWBtw_DBXa(DBK, X)
                        If WBK <= Twbi Then
                            mWB = "ice"
                            WBK = fnMAir.FWBti_DBXa(DBK, X)

                        End If
                    Else
                        WBK = fnMAir.FWBsw_DBXa(DBK, X)
                        If WBK <= Twbi Then
                            mWB = "ice"
                            WBK = fnMAir.FWBsi_DBXa(DBK, X)
                        End If
                    End If
                End If
                RH = fnMAir.FRH_TX(DBK, X)
                HA = fnMAir.FH_DBXA(DBK, X)

            Case "DBHA"
                ' For DBHA, X is solved from the dry bulb and the enthalpy. HA is kept, and RH is
                ' recomputed from DBK and X at the end of the case.
                X = fnMAir.FX_DBH(DBK, HA)
                If X < 0 Then Exit Sub
                If DBK <= Twbi Then
                    mWB = "ice"  'ice
                    If mXa = 0 Then
                        WBK = fnMAir.FWBti_DBXa(DBK, X)
                    Else
                        WBK = fnMAir.FWBsi_DBXa(DBK, X)
                    End If
                Else
                    If mXa = 0 Then
                        WBK = fnMAir.FWBtw_DBXa(DBK, X)
                        If WBK <= Twbi Then
                            mWB = "ice"
                            WBK = fnMAir.FWBti_DBXa(DBK, X)

                        End If
                    Else
                        WBK = fnMAir.FWBsw_DBXa(DBK, X)
                        If WBK <= Twbi Then
                            mWB = "ice"
                            WBK = fnMAir.FWBsi_DBXa(DBK, X)
                        End If
                    End If
                End If
                DPK = fnMAir.FDP_Xa(X)
                If DPK <= Tdpi Then  '''たまたま結露計算になった場合
                    mDP = "ice"
                    DPK = fnMAir.FDPi_Xa(X)  '氷の分界点
                End If
                RH = fnMAir.FRH_TX(DBK, X) '相対湿度の校正



                ''''''''''''''湿球と何か''''''''''''''''''''''''
            Case "WBRH"
                ' For WBRH, the dry bulb is solved first from the wet bulb and RH, using the
                ' function family chosen by mXa and the phase chosen by WBK against Twbi. X then
                ' follows from that DBK and the entered RH.
                If mXa = 0 Then
                    If WBK > Twbi Then
                        DBK = fnMAir.FDB_WBtwRH(WBK, RH)   '逆関数を求めるためにはニュートンラプソン法で解く
                    Else
                        mWB = "ice"   'ice
                        DBK = fnMAir.FDB_WBtiRH(WBK, RH)
                    End If
                Else
                    If WBK > Twbi Then
                        DBK = fnMAir.FDB_WBswRH(WBK, RH)
                    Else
                        mWB = "ice"   'ice
                        DBK = fnMAir.FDB_WBsiRH(WBK, RH)
                    End If
                End If
                X = fnMAir.FXa_DBRH(DBK, RH)
                DPK = fnMAir.FDP_Xa(X)
                If DPK <= Tdpi Then
                    mDP = "ice"
                    DPK = fnMAir.FDPi_Xa(X)
                End If
                HA = fnMAir.FH_DBXA(DBK, X)

            Case "WBXA"  '絶対湿度から乾球温度を求める
                ' For WBXA, the same family and phase selection solves DBK from the wet bulb and
                ' the entered X. RH, the dew point and HA then come from DBK and X.
                If mXa = 0 Then
                    If WBK > Twbi Then
                        DBK = fnMAir.FDB_WBtwXa(WBK, X)
                    Else
                        mWB = "ice"   'ice
                        DBK = fnMAir.FDB_WBtiXa(WBK, X)  'mXa = 0の場合は湿球温度は0℃より低くても
                    End If
                Else
                    If WBK > Twbi Then
                        DBK = fnMAir.FDB_WBswXa(WBK, X)
                    Else
                        mWB = "ice"   'ice
                        DBK = fnMAir.FDB_WBsiXa(WBK, X)

                    End If
                End If
                RH = fnMAir.FRH_TX(DBK, X)
                DPK = fnMAir.FDP_Xa(X)
                If DPK <= Tdpi Then
                    mDP = "ice"
                    DPK = fnMAir.FDPi_Xa(X)
                End If
                HA = fnMAir.FH_DBXA(DBK, X)
                ''''''    'WetとDewは一つのブロックとする　
            Case "WBDP"
                ' For WBDP, X is fixed by the dew point alone, using ice-side saturation at or
                ' below Tdpi. The dry bulb is then solved from the wet bulb and X with the same
                ' selection as WBXA.
                If DPK > Tdpi Then
                    X = fnMAir.FXs_DP(DPK)
                Else
                    mDP = "ice"
                    X = fnMAir.FXs_DPi(DPK)
                End If
                If mXa = 0 Then
                    If WBK > Twbi Then
                        DBK = fnMAir.FDB_WBtwXa(WBK, X)
                    Else
                        mWB = "ice"
                        DBK = fnMAir.FDB_WBtiXa(WBK, X)
                    End If
                Else
                    If WBK > Twbi Then
                        DBK = fnMAir.FDB_WBswXa(WBK, X)
                    Else
                        mWB = "ice"
                        DBK = fnMAir.FDB_WBsiXa(WBK, X)
                    End If
                End If
                RH = fnMAir.FRH_TX(DBK, X)
                HA = fnMAir.FH_DBXA(DBK, X)
            Case "WBHA"
                ' For WBHA, the dry bulb is solved from the wet bulb and HA. HA is kept, and no
                ' enthalpy is recomputed in this case.
                If mXa = 0 Then
                    If WBK > Twbi Then
                        DBK = fnMAir.FDB_WBtwHA(WBK, HA)
                    Else
                        mWB = "ice"
                        DBK = fnMAir.FDB_WBtiHA(WBK, HA)
                    End If
                Else
                    If WBK > Twbi Then
                        DBK = fnMAir.FDB_WBswHA(WBK, HA)
                    Else
                        mWB = "ice"
                        DBK = fnMAir.FDB_WBsiHA(WBK, HA)
                    End If
                End If
                ' Humidity is recomputed from the solved DB and the given WB. This call takes mXa
                ' and the wet-bulb state mWB set above as parameters instead of branching here.
                X = fnMAir.FXa_DBWB(DBK, WBK, mXa, mWB) 'ここで改めて湿球WBで計算してみるべき
                RH = fnMAir.FRH_TX(DBK, X)
                DPK = fnMAir.FDP_Xa(X)
                If DPK <= Tdpi Then
                    mDP = "ice"
                    DPK = fnMAir.FDPi_Xa(X)
                End If

                'ここから下は全て乾球温度で計算して、比エンタルピ内は霜状態。


            Case "RHXA"
                ' For RHXA, the dry bulb is solved from RH and X. The wet-bulb and dew-point steps
                ' then run as in the dry-bulb cases, while RH and X stay as entered.
                DBK = fnMAir.FDB_RHXA(RH, X)  '乾球温度を求める関数
                If DBK <= Twbi Then
                    mWB = "ice"   'ice
                    If mXa = 0 Then
                        WBK = fnMAir.FWBti_DBXa(DBK, X)
                    Else
                        WBK = fnMAir.FWBsi_DBXa(DBK, X)
                    End If
                Else
                    If mXa = 0 Then
                        WBK = fnMAir.FWBtw_DBXa(DBK, X)
                        If WBK <= Twbi Then
                            mWB = "ice"
                            WBK = fnMAir.FWBti_DBXa(DBK, X)

                        End If
                    Else
                        WBK = fnMAir.FWBsw_DBXa(DBK, X)

                        If WBK <= Twbi Then
                            mWB = "ice"
                            WBK = fnMAir.FWBsi_DBXa(DBK, X)
                        End If
                    End If
                End If
                DPK = fnMAir.FDP_Xa(X)
                If DPK <= Tdpi Then  '''たまたま結露計算になった場合
                    mDP = "ice"
                    DPK = fnMAir.FDPi_Xa(X)   'これで湿球温度も求める
                End If
                HA = fnMAir.FH_DBXA(DBK, X)

            Case "RHDP"
                ' For RHDP, X comes from the dew point with the same Tdpi phase choice as DBDP,
                ' and DBK is then solved from RH and that X. DPK and RH stay as entered.
                If DPK > Tdpi Then
                    X = fnMAir.FXs_DP(DPK)
                Else
                    mDP = "ice"
                    X = fnMAir.FXs_DPi(DPK)   '露点が氷の場合は冰の得点温度と冰湿球温度
                End If
                DBK = fnMAir.FDB_RHXA(RH, X)
                If DBK <= Twbi Then
                    mWB = "ice"
                    If mXa = 0 Then
                        WBK = fnMAir.FWBti_DBXa(DBK, X)
                    Else
                        WBK = fnMAir.FWBsi_DBXa(DBK, X)
                    End If
                Else
                    If mXa = 0 Then
                        WBK = fnMAir.FWBtw_DBXa(DBK, X)
                        If WBK <= Twbi Then
                            mWB = "ice"
                            WBK = fnMAir.FWBti_DBXa(DBK, X)
                        End If
                    Else
                        WBK = fnMAir.FWBsw_DBXa(DBK, X)
                        If WBK <= Twbi Then
                            mWB = "ice"
                            WBK = fnMAir.FWBsi_DBXa(DBK, X)
                        End If
                    End If
                End If
                HA = fnMAir.FH_DBXA(DBK, X)

            Case "RHHA"  'X,RHが独立で仮定されている場合
                ' DBK is solved from RH and HA, and X is then taken from that DBK and the entered
                ' RH. RH and HA are not recalculated.
                DBK = fnMAir.FDB_RHHA(RH, HA)
                X = fnMAir.FXa_DBRH(DBK, RH)    'FDB_RHXAでも求められるがFXa_RHDBが独立仮定のため
                If DBK <= Twbi Then
                    mWB = "ice"   'ice
                    If mXa = 0 Then
                        WBK = fnMAir.FWBti_DBXa(DBK, X)
                    Else
                        WBK = fnMAir.FWBsi_DBXa(DBK, X)
                    End If
                Else
                    If mXa = 0 Then
                        WBK = fnMAir.FWBtw_DBXa(DBK, X)
                        If WBK <= Twbi Then
                            mWB = "ice"
                            WBK = fnMAir.FWBti_DBXa(DBK, X)
                        End If
                    Else
                        WBK = fnMAir.FWBsw_DBXa(DBK, X)
                        If WBK <= Twbi Then
                            mWB = "ice"
                            WBK = fnMAir.FWBsi_DBXa(DBK, X)
                        End If
                    End If
                End If
                DPK = fnMAir.FDP_Xa(X)
                If DPK <= Tdpi Then  '露点温度が霜点の場合
                    mDP = "ice"
                    DPK = fnMAir.FDPi_Xa(X)
                End If

            Case "XAHA"
                ' For XAHA, DBK is solved from X and HA. RH and the dew point are then derived
                ' from DBK and X.
                DBK = fnMAir.FDB_XAHA(X, HA)
                If DBK <= Twbi Then
                    mWB = "ice"   'ice
                    If mXa = 0 Then
                        WBK = fnMAir.FWBti_DBXa(DBK, X)
                    Else
                        WBK = fnMAir.FWBsi_DBXa(DBK, X)
                    End If
                Else
                    If mXa = 0 Then
                        WBK = fnMAir.FWBtw_DBXa(DBK, X)
                        If WBK <= Twbi Then
                            mWB = "ice"
                            WBK = fnMAir.FWBti_DBXa(DBK, X)

                        End If
                    Else
                        WBK = fnMAir.FWBsw_DBXa(DBK, X)
                        If WBK <= Twbi Then
                            mWB = "ice"
                            WBK = fnMAir.FWBsi_DBXa(DBK, X)
                        End If
                    End If
                End If
                RH = fnMAir.FRH_TX(DBK, X)
                DPK = fnMAir.FDP_Xa(X)
                If DPK <= Tdpi Then  '露点温度が霜点の場合
                    mDP = "ice"
                    DPK = fnMAir.FDPi_Xa(X)
                End If

            Case "DPHA"
                ' For DPHA, X comes from the dew point with the Tdpi phase choice, and DBK is then
                ' solved from X and HA as in XAHA. Only WBK and RH are derived afterwards.
                If DPK > Tdpi Then
                    X = fnMAir.FXs_DP(DPK)
                Else
                    mDP = "ice"
                    X = fnMAir.FXs_DPi(DPK)
                End If
                DBK = fnMAir.FDB_XAHA(X, HA)
                If DBK <= Twbi Then
                    mWB = "ice"   'ice
                    If mXa = 0 Then
                        WBK = fnMAir.FWBti_DBXa(DBK, X)
                    Else
                        WBK = fnMAir.FWBsi_DBXa(DBK, X)
                    End If
                Else
                    If mXa = 0 Then
                        WBK = fnMAir.FWBtw_DBXa(DBK, X)
                        If WBK <= Twbi Then
                            mWB = "ice"
                            WBK = fnMAir.FWBti_DBXa(DBK, X)

                        End If
                    Else
                        WBK = fnMAir.FWBsw_DBXa(DBK, X)
                        If WBK <= Twbi Then
                            mWB = "ice"
                            WBK = fnMAir.FWBsi_DBXa(DBK, X)
                        End If
                    End If
                End If
                RH = fnMAir.FRH_TX(DBK, X)

        End Select

        ' Specific heat and specific volume come from the final DBK and X in every case that did
        ' not exit early on a negative X.
        Cp = fnMAir.FCp_DBXA(DBK, X)
        VA = fnMAir.FVa_DBXA(DBK, X)

    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''
    ' ccset       Range Set of datagrid columns   '
    '''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub ccset()   'Form1_Loadより呼ばれる
        Dim strT As String = "湿り空気"
        ' The unit must be set before Twbi and Tdpi are read, because those text boxes are in the
        ' display unit and are shifted by cTUnit. For example, Celsius with 0 in txtTwbi gives
        ' Twbi = 273.15 K.
        If frmCcnd.rbtnTUnitC.Checked = True Then '温度単位のチェック
            sTUnit = "℃"
            cTUnit = 273.15
        Else
            sTUnit = "K"
            cTUnit = 0       '絶対単位に切り替えた場合
        End If

        ' Any state other than the Sprung button being checked gives mXa = 0, and the chosen
        ' method is shown in the main form's title.
        If frmCcnd.rbtnSprung.Checked = True Then  '水蒸気含量
            mXa = 1
            strT = strT & "(スプルングの式)"
        Else
            mXa = 0
            strT = strT & "(断熱飽和温度)"
        End If

        ' Non-numeric text is ignored, and the previous threshold stays in force, which is 0 K
        ' before the first successful read. The same holds for Tdpi below.
        Try
            Twbi = CDbl(frmCcnd.txtTwbi.Text) + cTUnit
        Catch ex As Exception
        End Try

        Try
            Tdpi = CDbl(frmCcnd.txtTdpi.Text) + cTUnit
        Catch ex As Exception
        End Try

        frmMair.Text = strT   'Form1のタイトルを書き換える
        '表計算数をコンボボックスの表記に合わせる

        frmTbl.cmbHData.Items.Clear()
        ' Both combo lists are cleared first so repeated calls do not duplicate items. They are
        ' rebuilt in the order DB, WB, RH, XA, DP, HA, matching inDATA and outDATA indices 0 to 5.
        frmTbl.cmbHData.Items.Add("乾球温度" & "[" & sTUnit & "]")
        frmTbl.cmbHData.Items.Add("湿球温度" & "[" & sTUnit & "]")
        frmTbl.cmbHData.Items.Add("相対湿度" & "[%]")
        frmTbl.cmbHData.Items.Add("絶対湿度" & "[kg/kg(DA]")
        frmTbl.cmbHData.Items.Add("露点温度" & "[" & sTUnit & "]")
        frmTbl.cmbHData.Items.Add("比ｴﾝﾀﾙﾋﾟ[kJ/kg(DA]")


        frmTbl.cmbVData.Items.Clear()
        frmTbl.cmbVData.Items.Add("乾球温度" & "[" & sTUnit & "]")
        frmTbl.cmbVData.Items.Add("湿球温度" & "[" & sTUnit & "]")
        frmTbl.cmbVData.Items.Add("相対湿度" & "[%]")
        frmTbl.cmbVData.Items.Add("絶対湿度" & "[kg/kg(DA]")
        frmTbl.cmbVData.Items.Add("露点温度" & "[" & sTUnit & "]")
        frmTbl.cmbVData.Items.Add("比ｴﾝﾀﾙﾋﾟ[kJ/kg(DA]")


        ' Grid headers 0 to 7 follow the outDATA index order, with Cp and Va in columns 6 and 7.
        ' The temperature headers carry the current unit.
        With frmMair.DataGridView1
            .Columns(0).HeaderText = "乾球温度" & "[" & sTUnit & "]"
            .Columns(1).HeaderText = "湿球温度" & "[" & sTUnit & "]"
            .Columns(2).HeaderText = "相対湿度" & "[%]"
            .Columns(3).HeaderText = "絶対湿度" & "[kg/kg(DA]"
            .Columns(4).HeaderText = "露点温度" & "[" & sTUnit & "]"
            .Columns(5).HeaderText = "比エンタルピ[kJ/kg(DA)]"
            .Columns(6).HeaderText = "比熱[kJ/kg(DA)K]"
            .Columns(7).HeaderText = "比容積[m^3/kg(DA)]"
        End With
        'frmCcndのラベルの書き換え
        frmCcnd.lblWBi.Text = "湿球の凍結温度" & "(" & sTUnit & ")"
        ' The condition-form labels show the unit, because the text boxes beside them are read in
        ' that unit and shifted by cTUnit on the next call.
        frmCcnd.lblDPi.Text = "霜点になる温度" & "(" & sTUnit & ")"
    End Sub

End Module
