Public Class clsMAir
    ''' <summary>
    ''' Atmospheric pressure for every method. Only the ice psychrometer slope 0.059072475 in
    ''' FWB_DBXa (0.000583 × 101.325) carries it as a number.
    ''' </summary>
    Dim Patm As Double = 101.325  'in kpa
    ''' <summary>
    ''' Calculate temperature of dry bulb of air (K) for given temperature of wet bulb of air (K) and mass fraction  of water in air (kg/kg)
    ''' </summary>
    ''' <param name="WBK">Temperature (K) of wet bulb</param>
    ''' <param name="X">mass fraction  of water in air (kg/kg)</param>
    ''' <returns>Temperature (K) of dry bulb</returns>
    ''' <remarks>Assume that the process is meant for above 273.15 K</remarks>
    Public Function FDB_WBswXa(ByRef WBK As Double, ByRef X As Double) As Double
        ' Inverts the psychrometer equation Pv = Ps(WB) - 0.000662·Patm·(DB - WB) for DB, using
        ' water saturation at WB. DB appears only linearly, so no iteration is needed.
        Dim coef As Double, pv As Double, ps As Double
        ' This inverts X = 0.62198·Pv/(Patm - Pv). Example: X = 0.01 gives Pv = 1.01325/0.63198 ≈
        ' 1.603 kPa.
        pv = X * Patm / (0.62198 + X)
        coef = 0.000662
        ps = Me.FPs_T(WBK)
        ' An X above saturation at WB gives a DB below WB.
        Return (ps - pv) / (coef * Patm) + WBK
    End Function
    ''' <summary>
    ''' Calculate temperature of dry bulb of air (K) for given temperature of wet bulb of air (K) and relative humidity (%), wet bulb over ice
    ''' </summary>
    ''' <param name="WBK">Temperature (K) of wet bulb</param>
    ''' <param name="RH">Relative humidity (%)</param>
    ''' <returns>Temperature (K)</returns>
    ''' <remarks></remarks>
    Public Function FDB_WBsiRH(ByRef WBK As Double, ByRef RH As Double) As Double
        ' Secant search for the DB at which RH over water at DB matches the target. The vapor
        ' pressure comes from the ice psychrometer equation at WB.
        Dim loc0 As Double, loc1 As Double, loc2 As Double, loc3 As Double
        Dim loc4 As Double, loc5 As Double
        Dim XAW As Double, PVW As Double, PVW1 As Double, dloc4 As Double
        Dim loc7 As Double

        ' The floored copy only scales the convergence test, so RH = 0 does not divide by zero
        ' there. The search still aims at the unfloored RH.
        If RH > 0.01 Then
            loc7 = RH
        Else
            loc7 = 0.01
        End If

        PVW = Me.FPsi_T(WBK)
        loc0 = 0.000583
        ' This fitted polynomial in WBK only sets the size of the first trial step above WB, which
        ' seeds the secant slope.
        dloc4 = -0.00000026685705 * WBK ^ 4 + 0.00028419647 * WBK ^ 3 - 0.11142228 * WBK ^ 2 _
              + 19.153875 * WBK - 1222.1027

        ' The first point is DB = WB.
        loc3 = WBK

        loc2 = Me.FPs_T(loc3)
        PVW1 = PVW - loc0 * Patm * (loc3 - WBK)
        ' Multiplied by 100 because RH is in percent throughout.
        XAW = PVW1 / loc2 * 100.0
        loc1 = WBK + dloc4

        loc2 = Me.FPs_T(loc1)
        PVW1 = PVW - loc0 * Patm * (loc1 - WBK)
        loc4 = PVW1 / loc2 * 100.0

        loc5 = dloc4 / (loc4 - XAW)

        ' Each pass moves DB by the secant step and keeps the previous RH in XAW. The exit test
        ' uses XAW, so the returned DB has taken one more step than the point that met the 1e-5
        ' relative tolerance. There is no iteration count.
        Do
            dloc4 = loc5 * (loc4 - RH)
            XAW = loc4
            loc1 = dloc4 + loc1
            loc2 = Me.FPs_T(loc1)
            PVW1 = PVW - loc0 * Patm * (loc1 - WBK)
            loc4 = PVW1 / loc2 * 100.0
            loc5 = dloc4 / (XAW - loc4)
        Loop Until Math.Abs(XAW - RH) / loc7 < 0.00001

        Return loc1
    End Function
    ''' <summary>
    ''' Calculate temperature of dry bulb of air (K) for given temperature of wet bulb of air (K) and mass fraction of water in air (kg/kg)
    ''' </summary>
    ''' <param name="WBK">Temperature (K)</param>
    ''' <param name="X">mass fraction  of water in air (kg/kg) </param>
    ''' <returns>Temperature (K)</returns>
    ''' <remarks>Wet bulb temperature above 0.01 °C</remarks>
    Public Function FDB_WBtwXa(ByRef WBK As Double, ByRef X As Double) As Double
        ' Closed form of the energy balance X = Xs - (1.005 + 1.846·Xs)(t - tw)/(2501 + 1.846·t -
        ' hw). With a = (1.005 + 1.846·Xs)/(Xs - X), solving for t gives t = (2501 + a·tw - hw)/(a
        ' - 1.846), in °C.
        Dim dbC As Double, wbC As Double, hw As Double, xs As Double, a As Double

        wbC = WBK - 273.15

        xs = Me.FXs_T(WBK)
        ' hw is the enthalpy of liquid water at the wet bulb, 4.186 times tw in °C.
        hw = 4.186 * (WBK - 273.15)
        ' X equal to Xs(WB) makes this denominator zero. In Double arithmetic that gives an
        ' infinity, and the returned temperature is NaN.
        a = (1.005 + 1.846 * xs) / (xs - X)
        dbC = (2501.0 + a * wbC - hw) / (a - 1.846)

        Return dbC + 273.15
    End Function
    ''' <summary>
    ''' Calculate temperature of dry bulb of air (K) for given temperature of wet bulb of air (K) and mass fraction  of water in air (kg/kg)
    ''' </summary>
    ''' <param name="WBK">Temperature (K)</param>
    ''' <param name="X">mass fraction  of water in air (kg/kg)</param>
    ''' <returns>Temperature (K)</returns>
    ''' <remarks>Assume that the process of sublimation below 273.15 K</remarks>
    Public Function FDB_WBtiXa(ByRef WBK As Double, ByRef X As Double) As Double
        ' This is the same closed form with the enthalpy of ice. Example: tw = -5 °C gives hw =
        ' 2.093·(-5) - 333.5 = -343.965 kJ/kg.
        Dim dbC As Double, wbC As Double, hw As Double, xs As Double, a As Double

        wbC = WBK - 273.15

        xs = Me.FXs_T(WBK)
        hw = 2.093 * (WBK - 273.15) - 333.5
        a = (1.005 + 1.846 * xs) / (xs - X)
        dbC = (2501.0 + a * wbC - hw) / (a - 1.846)

        Return dbC + 273.15
    End Function
    ''' <summary>
    ''' Calculate temperature of dry bulb of air (K) for given temperature of wet bulb of air (K) and mass fraction  of water in air (kg/kg)
    ''' </summary>
    ''' <param name="WBK">Temperature (K)</param>
    ''' <param name="X">mass fraction  of water in air (kg/kg)</param>
    ''' <returns>Temperature (K)</returns>
    ''' <remarks>Constant Pressure is assumed to be 101.325 kPa</remarks>
    Public Function FDB_WBsiXa(ByRef WBK As Double, ByRef X As Double) As Double
        ' Ice form of the same inversion: ice saturation at WB and a coefficient of 0.000583
        ' instead of 0.000662.
        Dim coef As Double, pv As Double

        pv = X * Patm / (0.62198 + X)	 ' vapor pressure
        coef = 0.000583

        Return (Me.FPsi_T(WBK) - pv) / (coef * Patm) + WBK
    End Function
    ''' <summary>
    ''' Calculate temperature of dry bulb of air (K) for given temperature of wet bulb of air (K) and moist air enthalpy (kj/kg) of air, above 273,15 K
    ''' </summary>
    ''' <param name="WBK">Temperature (K)</param>
    ''' <param name="H">Moist air enthalpy (kJ/kg) </param>
    ''' <returns>Temperature (K)</returns>
    ''' <remarks></remarks>
    Public Function FDB_WBtwHA(ByRef WBK As Double, ByRef H As Double) As Double
        ' Secant search for the DB whose enthalpy, at the humidity the energy balance gives for
        ' this WB, equals H. It starts from DB = WB and WB plus a fitted step.
        Dim loc0 As Double, loc1 As Double, loc2 As Double, loc4 As Double
        Dim loc5 As Double, loc6 As Double, loc7 As Double, loc8 As Double

        loc4 = 0.0000000025733143 * WBK ^ 5 - 0.0000036968429 * WBK ^ 4 + 0.0020953733 * WBK ^ 3 _
             - 0.58477299 * WBK ^ 2 + 80.361559 * WBK - 4353.8847

        loc2 = WBK
        loc0 = loc2 - 273.15
        loc1 = Me.FXa_DBWBtw(loc2, WBK)
        ' Enthalpy is h = 1.005·t + (2501 + 1.846·t)·X with t in °C, the same formula as FH_DBX.
        loc6 = 1.005 * (loc2 - 273.15) + (2501.0 + 1.846 * (loc2 - 273.15)) * loc1

        loc2 = loc2 + loc4
        loc1 = Me.FXa_DBWBtw(loc2, WBK)
        loc7 = 1.005 * (loc2 - 273.15) + (2501.0 + 1.846 * (loc2 - 273.15)) * loc1

        loc5 = loc4 / (loc7 - loc6)

        ' Stops when the enthalpy is within 1e-6 kJ/kg of H. If the second trial point already
        ' meets that, no pass runs. There is no iteration count.
        Do Until Math.Abs(H - loc7) < 0.000001

            loc4 = loc5 * (H - loc7)
            ' A single step is capped at 30 K either way, so a flat secant slope cannot throw DB
            ' far from the last point.
            If Math.Abs(loc4) > 30.0 Then loc4 = 30.0 * loc4 / Math.Abs(loc4)

            ' loc8 keeps the last accepted DB so the halving below can back off toward it.
            loc8 = loc2 : loc2 = loc4 + loc2
            loc1 = Me.FXa_DBWBtw(loc2, WBK)
            ' A trial DB too far above WB makes the computed humidity negative. The step is halved
            ' back toward the last accepted DB until humidity is zero or positive, and that halved
            ' step is the one used for the next slope.
            Do Until loc1 >= 0.0
                loc4 = loc4 / 2.0 : loc2 = loc8 + loc4
                loc1 = Me.FXa_DBWBtw(loc2, WBK)
            Loop

            loc6 = loc7 : loc0 = loc2 - 273.15
            loc7 = 1.005 * loc0 + (2501.0 + 1.846 * loc0) * loc1
            ' The slope is the step actually taken over the enthalpy change it produced.
            loc5 = loc4 / (loc7 - loc6)

        Loop

        Return loc2
    End Function
    ''' <summary>
    ''' Calculate temperature of dry bulb of air (K) for given temperature of wet bulb of air (K) and moist air enthalpy (kj/kg) of air, below 273.15 K
    ''' </summary>
    ''' <param name="WBK">Temperature (K)</param>
    ''' <param name="H">Moist air enthalpy (kJ/kg)</param>
    ''' <returns>Temperature (K)</returns>
    ''' <remarks></remarks>
    Public Function FDB_WBtiHA(ByRef WBK As Double, ByRef H As Double) As Double
        ' This is the same search as FDB_WBtwHA, with humidity from FXa_DBWBti and the first step
        ' from the ice fit.
        Dim loc0 As Double, loc1 As Double, loc2 As Double, loc4 As Double
        Dim loc5 As Double, loc6 As Double, loc7 As Double, loc8 As Double

        loc4 = -0.00000026685705 * WBK ^ 4 + 0.00028419647 * WBK ^ 3 - 0.11142228 * WBK ^ 2 _
             + 19.153875 * WBK - 1222.1027

        loc2 = WBK
        loc0 = loc2 - 273.15
        loc1 = Me.FXa_DBWBti(loc2, WBK)
        loc6 = 1.005 * (loc2 - 273.15) + (2501.0 + 1.846 * (loc2 - 273.15)) * loc1

        loc2 = loc2 + loc4
        loc1 = Me.FXa_DBWBti(loc2, WBK)
        loc7 = 1.005 * (loc2 - 273.15) + (2501.0 + 1.846 * (loc2 - 273.15)) * loc1

        loc5 = loc4 / (loc7 - loc6)

        Do Until Math.Abs(H - loc7) < 0.000001

            loc4 = loc5 * (H - loc7)
            ' This is the same 30 K step cap as the water search.
            If Math.Abs(loc4) > 30.0 Then loc4 = 30.0 * loc4 / Math.Abs(loc4)

            loc8 = loc2 : loc2 = loc4 + loc2
            loc1 = Me.FXa_DBWBti(loc2, WBK)
            ' Halve the step toward the last accepted DB until humidity is zero or positive.
            Do Until loc1 >= 0.0
                loc4 = loc4 / 2.0 : loc2 = loc8 + loc4
                loc1 = Me.FXa_DBWBti(loc2, WBK)
            Loop

            loc6 = loc7 : loc0 = loc2 - 273.15
            loc7 = 1.005 * loc0 + (2501.0 + 1.846 * loc0) * loc1
            loc5 = loc4 / (loc7 - loc6)

        Loop

        Return loc2
    End Function
    ''' <summary>
    ''' Calculate temperature of dry bulb of air (K) for given temperature of wet bulb of air (K) and moist air enthalpy (kj/kg) of air, above 273,15 K
    ''' </summary>
    ''' <param name="WBK">Temperature (K)</param>
    ''' <param name="H">Moist air enthalpy (kJ/kg)</param>
    ''' <returns>Temperature (K)</returns>
    ''' <remarks></remarks>
    Public Function FDB_WBswHA(ByRef WBK As Double, ByRef H As Double) As Double
        ' This is the same search, with humidity from the water psychrometer equation
        ' (FXa_DBWBsw).
        Dim loc0 As Double, loc1 As Double, loc2 As Double, loc4 As Double
        Dim loc5 As Double, loc6 As Double, loc7 As Double, loc8 As Double

        loc4 = 0.0000000025733143 * WBK ^ 5 - 0.0000036968429 * WBK ^ 4 + 0.0020953733 * WBK ^ 3 _
             - 0.58477299 * WBK ^ 2 + 80.361559 * WBK - 4353.8847

        loc2 = WBK
        loc0 = loc2 - 273.15
        loc1 = Me.FXa_DBWBsw(loc2, WBK)
        loc6 = 1.005 * (loc2 - 273.15) + (2501.0 + 1.846 * (loc2 - 273.15)) * loc1

        loc2 = loc2 + loc4
        loc1 = Me.FXa_DBWBsw(loc2, WBK)
        loc7 = 1.005 * (loc2 - 273.15) + (2501.0 + 1.846 * (loc2 - 273.15)) * loc1

        loc5 = loc4 / (loc7 - loc6)

        Do Until Math.Abs(H - loc7) < 0.000001

            loc4 = loc5 * (H - loc7)
            If Math.Abs(loc4) > 30.0 Then loc4 = 30.0 * loc4 / Math.Abs(loc4)

            loc8 = loc2 : loc2 = loc4 + loc2
            loc1 = Me.FXa_DBWBsw(loc2, WBK)
            Do Until loc1 >= 0.0
                loc4 = loc4 / 2.0 : loc2 = loc8 + loc4
                loc1 = Me.FXa_DBWBsw(loc2, WBK)
            Loop

            loc6 = loc7 : loc0 = loc2 - 273.15
            loc7 = 1.005 * loc0 + (2501.0 + 1.846 * loc0) * loc1
            loc5 = loc4 / (loc7 - loc6)

        Loop

        Return loc2
    End Function
    ''' <summary>
    ''' Calculate temperature of dry bulb of air (K) for given temperature of wet bulb of air (K) and moist air enthalpy (kj/kg) of air, below 273,15 K
    ''' </summary>
    ''' <param name="WBK">Temperature (K)</param>
    ''' <param name="H">Moist air enthalpy (kj/kg)</param>
    ''' <returns>Temperature (K)</returns>
    ''' <remarks></remarks>
    Public Function FDB_WBsiHA(ByRef WBK As Double, ByRef H As Double) As Double
        ' This is the same search, with humidity from the ice psychrometer equation (FXa_DBWBsi).
        Dim loc0 As Double, loc1 As Double, loc2 As Double, loc4 As Double
        Dim loc5 As Double, loc6 As Double, loc7 As Double, loc8 As Double

        loc4 = -0.00000026685705 * WBK ^ 4 + 0.00028419647 * WBK ^ 3 - 0.11142228 * WBK ^ 2 _
             + 19.153875 * WBK - 1222.1027

        loc2 = WBK
        loc0 = loc2 - 273.15
        loc1 = Me.FXa_DBWBsi(loc2, WBK)
        loc6 = 1.005 * (loc2 - 273.15) + (2501.0 + 1.846 * (loc2 - 273.15)) * loc1

        loc2 = loc2 + loc4
        loc1 = Me.FXa_DBWBsi(loc2, WBK)
        loc7 = 1.005 * (loc2 - 273.15) + (2501.0 + 1.846 * (loc2 - 273.15)) * loc1

        loc5 = loc4 / (loc7 - loc6)

        Do Until Math.Abs(H - loc7) < 0.000001

            loc4 = loc5 * (H - loc7)
            If Math.Abs(loc4) > 30.0 Then loc4 = 30.0 * loc4 / Math.Abs(loc4)

            loc8 = loc2 : loc2 = loc4 + loc2
            loc1 = Me.FXa_DBWBsi(loc2, WBK)
            Do Until loc1 >= 0.0
                loc4 = loc4 / 2.0 : loc2 = loc8 + loc4
                loc1 = Me.FXa_DBWBsi(loc2, WBK)
            Loop

            loc6 = loc7 : loc0 = loc2 - 273.15
            loc7 = 1.005 * loc0 + (2501.0 + 1.846 * loc0) * loc1
            loc5 = loc4 / (loc7 - loc6)

        Loop

        Return loc2
    End Function
    ''' <summary>
    ''' Calculate mass fraction of water vapor in air at standard atmospheric pressure (kg/kg), given dry bulb (K) and wet bulb (K) temperature values (K), above 273.15 K
    ''' </summary>
    ''' <param name="DBK">Dry bulb temperature (K)</param>
    ''' <param name="WBK">Wet bulb temperature (K)</param>
    ''' <returns>Mass fraction of water vapor in air (kg/kg)</returns>
    ''' <remarks></remarks>
    Public Function FXa_DBWBtw(ByRef DBK As Double, ByRef WBK As Double) As Double
        ' Energy balance between air at DB and saturated air at WB, with liquid water added at WB.
        ' Temperatures are converted to °C first.
        Dim dbC As Double, hw As Double, wbC As Double, xs As Double
        dbC = DBK - 273.15
        wbC = WBK - 273.15
        hw = 4.186 * wbC
        xs = Me.FXs_T(WBK)

        ' Example: DB 30 °C, WB 20 °C, Xs = 0.0147 gives 0.0147 - 1.03214·10/2472.66 ≈ 0.01053. A
        ' large enough DB - WB makes the result negative, which the enthalpy searches test for.
        Return xs - (1.005 + 1.846 * xs) * (dbC - wbC) / (2501.0 + 1.846 * dbC - hw)
    End Function
    ''' <summary>
    ''' Calculate mass fraction of water vapor in air at standard atmospheric pressure (kg/kg), given dry bulb (K) and wet bulb (K) temperature values (K), below 273.15 K
    ''' </summary>
    ''' <param name="DBK">Dry bulb temperature (K)</param>
    ''' <param name="WBK">Wet bulb temperature (K)</param>
    ''' <returns>Mas fraction of water vapour in air (kg/kg)</returns>
    ''' <remarks></remarks>
    Public Function FXa_DBWBti(ByRef DBK As Double, ByRef WBK As Double) As Double
        Dim dbC As Double, hw As Double, wbC As Double, xs As Double
        dbC = DBK - 273.15
        wbC = WBK - 273.15
        ' The enthalpy of ice replaces that of water at WB, but Xs is still taken over water.
        hw = 2.093 * wbC - 333.5
        xs = Me.FXs_T(WBK)

        Return xs - (1.005 + 1.846 * xs) * (dbC - wbC) / (2501.0 + 1.846 * dbC - hw)
    End Function
    ''' <summary>
    ''' Calculate mass fraction of water vapor in air at standard atmospheric pressure (kg/kg), given dry bulb (K) and wet bulb (K) temperature values (K), 
    ''' </summary>
    ''' <param name="DBK">Dry bulb temperature (K)</param>
    ''' <param name="WBK">Wet bulb temperature (K)</param>
    ''' <returns>Mas fraction of water vapour in air (kg/kg)</returns>
    ''' <remarks></remarks>
    Public Function FXa_DBWBsw(ByRef DBK As Double, ByRef WBK As Double) As Double
        ' Psychrometer form: 0.000662·101.325 ≈ 0.0671 kPa per K of DB - WB, followed by X =
        ' 0.62198·Pv/(Patm - Pv).
        Dim coef As Double, pv As Double, ps As Double

        ps = Me.FPs_T(WBK)
        coef = 0.000662
        pv = ps - coef * Patm * (DBK - WBK)

        Return 0.62198 * pv / (Patm - pv)
    End Function
    ''' <summary>
    ''' Calculate mass fraction of water vapor in air at standard atmospheric pressure (kg/kg), given dry bulb (K) and wet bulb (K) temperature values (K), below 273.15 K in enginnering condition
    ''' </summary>
    ''' <param name="DBK">Dry bulb temperature(K)</param>
    ''' <param name="WBK">WET bulb temperature(K)</param>
    ''' <returns>Mass fraction of water vapor in air (kg/kg)</returns>
    ''' <remarks></remarks>
    Public Function FXa_DBWBsi(ByRef DBK As Double, ByRef WBK As Double) As Double
        Dim coef As Double, pv As Double, ps As Double

        ps = Me.FPsi_T(WBK)
        ' The ice coefficient gives 0.000583·101.325 ≈ 0.0591 kPa per K of depression.
        coef = 0.000583
        pv = ps - coef * Patm * (DBK - WBK)

        Return 0.62198 * pv / (Patm - pv)
    End Function
    ''' <summary>
    ''' Calculate the mass fraction of water vapor in air (kg/kg) given the dry bulb temperature values (K) and relative humidity (%)
    ''' </summary>
    ''' <param name="DBK">Dry bulb tempearture(K)</param>
    ''' <param name="RH">Relative Humidity (%)</param>
    ''' <returns>The mass fraction of the water vapor in air (kg/kg)</returns>
    ''' <remarks></remarks>
    Public Function FXa_DBRH(ByRef DBK As Double, ByRef RH As Double) As Double
        ' Pv = Ps(DB)·RH/100. Example: Ps = 2.0 kPa and RH = 50 give Pv = 1.0 kPa and X =
        ' 0.62198/100.325 ≈ 0.0062.
        Dim ps As Double

        ps = Me.FPs_T(DBK)
        Return 0.62198 * ps * 0.01 * RH / (Patm - ps * 0.01 * RH)
    End Function
    ''' <summary>
    ''' Calculate the saturated vapor pressure (kPa) given the temperature (K) above Wet bulb 273.15 K
    ''' </summary>
    ''' <param name="TK">Temperature (K)</param>
    ''' <returns>Saturated vapor pressure (kPa)</returns>
    ''' <remarks></remarks>
    Private Function FPs_T(ByRef TK As Double) As Double
        ' Saturation pressure over liquid water in kPa, from a fitted ln P expression in TK. TK
        ' must be positive because of 1/TK and Log. Every RH in this class is computed against
        ' this curve, including the ice variants.
        Dim lnPs As Double
        lnPs = -5800.2206 / TK - 5.516256 - 0.048640239 * TK + 0.000041764768 * TK ^ 2 - 0.000000014452093 * TK ^ 3 + 6.5459673 * Math.Log(TK)
        Return Math.Exp(lnPs)
    End Function
    ''' <summary>
    ''' Calculate saturated vapor pressure (kPa) given the temperature (K) below wet bulb 273.15 K 
    ''' </summary>
    ''' <param name="TK">Temperature (K)</param>
    ''' <returns>Saturated vapor pressure (kPa)</returns>
    ''' <remarks></remarks>
    Private Function FPsi_T(ByRef TK As Double) As Double
        Dim lnPs As Double

        ' This is the same form over ice, with an extra TK^4 term.
        lnPs = -5674.5359 / TK - 0.51523058 - 0.009677843 * TK + 0.00000062215701 * TK ^ 2 + 0.0000000020747825 * TK ^ 3 - 0.0000000000009484024 * TK ^ 4 + 4.1635019 * Math.Log(TK)
        Return Math.Exp(lnPs)
    End Function
    ''' <summary>
    ''' Calculate temperature (K) of the saturated vapor of pure water given its pressure (kPa)
    ''' </summary>
    ''' <param name="P">Saturation vapor pressure (kPa)</param>
    ''' <returns>Temperature (K)</returns>
    ''' <remarks></remarks>
    Public Function FTs_P(ByRef P As Double) As Double
        ' Inverse of the water saturation curve, as a sixth-order polynomial in ln P. Pressures
        ' above 0.6112128546048 kPa use the first fit and the rest the second. At P = 1 kPa (ln P
        ' = 0) they give 280.12147 K and 280.12143 K, so the two branches nearly agree. P must be
        ' positive.
        Dim lnP As Double
        If P > 0.6112128546048 Then
            lnP = Math.Log(P)
            Return 0.000031563162 * lnP ^ 6 + 0.00012367356 * lnP ^ 5 + 0.0037121246 * lnP ^ 4 + 0.053467874 * lnP ^ 3 + 0.85327909 * lnP ^ 2 + 14.568256 * lnP + 280.12147
        Else
            lnP = Math.Log(P)
            Return 0.0000051851093 * lnP ^ 6 + 0.00017170359 * lnP ^ 5 + 0.0032965345 * lnP ^ 4 + 0.053355678 * lnP ^ 3 + 0.85288026 * lnP ^ 2 + 14.567988 * lnP + 280.12143
        End If

    End Function
    ''' <summary>
    ''' Calculate temperature (K) of the saturated vapor of pure water given its pressure (kPa)
    ''' </summary>
    ''' <param name="P">Saturation vapor pressure (kPa)</param>
    ''' <returns>Temperature (K)</returns>
    ''' <remarks></remarks>
    Public Function FTsi_P(ByRef P As Double) As Double
        ' This fits the ice curve as a fourth-order polynomial in ln P, with no pressure branch.
        Dim lnP As Double

        lnP = Math.Log(P)
        Return 0.00079975927 * lnP ^ 4 + 0.025816292 * lnP ^ 3 + 0.58155924 * lnP ^ 2 + 12.698643 * lnP + 279.26515
    End Function
    ''' <summary>
    ''' Calculate humid specific heat (kJ/kg-K) given temperature (K) and humidity ratio (kg/kg)
    ''' </summary>
    ''' <param name="TK">Temperature (K)</param>
    ''' <param name="X">Humidity ratio (kg/kg)</param>
    ''' <returns>Humid Specific Heat (kj/kg-K)</returns>
    ''' <remarks></remarks>
    Public Function FCp_DBXA(ByRef TK As Double, ByRef X As Double) As Double
        ' Example: X = 0.01 gives 1.02305 kJ/kg·K.
        Return 1.005 + 1.805 * X
    End Function
    ''' <summary>
    ''' Calculate Enthalpy (kj/kg) of air given temperature (K) and humidity ratio (kg/kg)
    ''' </summary>
    ''' <param name="TK">Temperature (K)</param>
    ''' <param name="X">Humidity ratio (kg/kg)</param>
    ''' <returns>Enthalpy (kj/kg)</returns>
    ''' <remarks></remarks>
    Public Function FH_DBXA(ByRef TK As Double, ByRef X As Double) As Double
        ' Enthalpy is per kg of dry air and zero for dry air at 0 °C. Example: 293.15 K and X =
        ' 0.01 give 25.01 + 1.02346·20 ≈ 45.48 kJ/kg.
        Return 2501 * X + (1.005 + 1.846 * X) * (TK - 273.15)
    End Function
    ''' <summary>
    ''' Calculate specific volume (m^3/kg) given temperature (K) and humidity ratio (kg/kg)
    ''' </summary>
    ''' <param name="TK">Temperature (K)</param>
    ''' <param name="X">Humidity ratio (kg/kg)</param>
    ''' <returns>Specific volume (m^3/kg)</returns>
    ''' <remarks></remarks>
    Public Function FVa_DBXA(ByRef TK As Double, ByRef X As Double) As Double
        ' Example: 293.15 K and X = 0.01 give (29.27 + 0.4706)·293.15·0.00980665/101.325 ≈ 0.844 m³/kg.
        Return (29.27 + 47.06 * X) * TK * 0.00980665 / Patm
    End Function
    ''' <summary>
    ''' Calculate dew point temperature (K) above 0.01 °C given the humidity ratio (kg/kg)
    ''' </summary>
    ''' <param name="x">Humidity ratio (kg/kg)</param>
    ''' <returns>Dew point temperature (K)</returns>
    ''' <remarks></remarks>
    Public Function FDP_Xa(ByRef x As Double) As Double
        ' For x ≤ 0 this returns 0.0 K as a marker rather than a temperature, because FTs_P needs
        ' a positive pressure.
        Dim pv As Double

        If x <= 0.0 Then Return 0.0

        pv = Patm * x / (0.62198 + x)	 '' pull out the P (kPa)
        Return Me.FTs_P(pv)
    End Function
    ''' <summary>
    ''' Calculate dew point temperature (K) below 0.01 °C given the humidity ratio (kg/kg)
    ''' </summary>
    ''' <param name="x">Humidity ratio (kg/kg) </param>
    ''' <returns>Dew point temperature (K)</returns>
    ''' <remarks></remarks>
    Public Function FDPi_Xa(ByRef x As Double) As Double
        ' The same x ≤ 0 marker applies here, with the ice saturation curve.
        Dim pv As Double

        If x <= 0.0 Then Return 0.0

        pv = Patm * x / (0.62198 + x)	 '' pull out the P (kPa)
        Return Me.FTsi_P(pv)
    End Function
    ''' <summary>
    ''' Calculate wet bulb temperature (K) above 273,15 K given the dry bulb temperature (K) and humidity rasion (Kg/Kg
    ''' </summary>
    ''' <param name="DBK">Dry bulb temperature (K) </param>
    ''' <param name="X">Humidity rasion (Kg/Kg)</param>
    ''' <returns>Wet bulb temperature (K)</returns>
    ''' <remarks>above 273.15K and below 273.75K it assume as the standard temperature's properties of moist air and water. 
    ''' instead of it can use sublimation and liquified </remarks>
    Public Function FWBtw_DBXa(ByRef DBK As Double, ByRef X As Double) As Double
        ' Secant search for the WB below DB whose energy balance reproduces X. The floored copy of
        ' X only scales the tolerance. Example: X = 0.008 stops once the computed X is within
        ' 8e-8.
        Dim loc0 As Double, loc1 As Double, loc2 As Double, loc3 As Double, loc4 As Double, loc5 As Double, loc6 As Double, loc7 As Double

        ' make sure there is some value in x

        If X > 0.00001 Then
            loc4 = X
        Else
            loc4 = 0.00001
        End If

        loc3 = Me.FXs_T(DBK)

        loc0 = 0.0000000025733143 * DBK ^ 5 - 0.0000036968429 * DBK ^ 4 + 0.0020953733 * DBK ^ 3 - 0.58477299 * DBK ^ 2 + 80.361559 * DBK - 4353.8847
        ' The first trial WB sits below DB by a fitted amount. The reference point is WB = DB,
        ' where X is the saturation value loc3.
        loc2 = DBK - loc0
        loc1 = 4.186 * (loc2 - 273.15)
        loc7 = Me.FXs_T(loc2)
        loc6 = loc7 - (1.005 + 1.846 * loc7) * (DBK - loc2) / (2501.0 + 1.846 * (DBK - 273.15) - loc1)
        ' The slope is in K per kg/kg: WB moved by -loc0 while X moved from loc3 to loc6.
        loc5 = -loc0 / (loc6 - loc3)

        ' Stops at 1e-5 of the floored X, with no iteration count.
        Do
            loc0 = loc5 * (X - loc6)
            loc3 = loc6
            loc2 = loc0 + loc2
            loc1 = 4.186 * (loc2 - 273.15)
            loc7 = Me.FXs_T(loc2)
            loc6 = loc7 - (1.005 + 1.846 * loc7) * (DBK - loc2) / (2501.0 + 1.846 * (DBK - 273.15) - loc1)
            loc5 = loc0 / (loc6 - loc3)
        Loop Until Math.Abs(loc6 - X) / loc4 < 0.00001

        Return loc2
    End Function
    ''' <summary>
    ''' Calculate wet bulb temperature (K) for given dry bulb temperature (K) and humidity rasion (Kg/Kg), below 273.15 K
    ''' </summary>
    ''' <param name="DBK">Dry bulb temperature (K)</param>
    ''' <param name="X">Humidity ratio (kg/kg)</param>
    ''' <returns>Wet bulb temperature (K)</returns>
    ''' <remarks></remarks>
    Public Function FWBti_DBXa(ByRef DBK As Double, ByRef X As Double) As Double
        ' This is the same search with ice enthalpy at WB. Its relative tolerance of 1e-4 is ten
        ' times looser than the water version.
        Dim loc0 As Double, loc1 As Double, loc2 As Double, loc3 As Double, loc4 As Double, loc5 As Double, loc6 As Double, loc7 As Double
        If X > 0.00001 Then
            loc4 = X
        Else
            loc4 = 0.00001
        End If

        loc3 = Me.FXs_T(DBK)
        loc0 = -0.00000026685705 * DBK ^ 4 + 0.00028419647 * DBK ^ 3 - 0.11142228 * DBK ^ 2 + 19.153875 * DBK - 1222.1027
        loc2 = DBK - loc0
        loc1 = 2.093 * (loc2 - 273.15) - 333.5
        loc7 = Me.FXs_T(loc2)
        loc6 = loc7 - (1.005 + 1.846 * loc7) * (DBK - loc2) / (2501.0 + 1.846 * (DBK - 273.15) - loc1)
        loc5 = loc0 / (loc6 - loc3)

        Do
            loc0 = loc5 * (X - loc6)
            loc3 = loc6
            loc2 = loc0 + loc2
            loc1 = 2.093 * (loc2 - 273.15) - 333.5
            loc7 = Me.FXs_T(loc2)
            loc6 = loc7 - (1.005 + 1.846 * loc7) * (DBK - loc2) / (2501.0 + 1.846 * (DBK - 273.15) - loc1)
            loc5 = loc0 / (loc6 - loc3)
        Loop Until Math.Abs(loc6 - X) / loc4 < 0.0001

        Return loc2
    End Function
    ''' <summary>
    ''' Calculate wet bulb temperature (K) for given dry bulb temperature (K) and humidity rasion (kg/kg)
    ''' </summary>
    ''' <param name="DBK">Dry bulb temperature (K)</param>
    ''' <param name="X">Humidity ratio (kg/Kg)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FWBsw_DBXa(ByRef DBK As Double, ByRef X As Double) As Double
        ' This is the same search using the psychrometer equation over water, with a relative
        ' tolerance of 1e-4.
        Dim loc0 As Double, loc1 As Double, loc2 As Double, loc3 As Double, loc4 As Double, loc5 As Double, loc6 As Double, loc7 As Double, loc8 As Double
        ' make sure there is some value of x
        If X > 0.00001 Then
            loc6 = X
        Else
            loc6 = 0.00001
        End If

        loc5 = Me.FPs_T(DBK)
        ' The saturation humidity at DB, which is the X for WB = DB, is the first secant point.
        loc1 = 0.62198 * loc5 / (Patm - loc5)

        loc0 = 0.0000000025733143 * DBK ^ 5 - 0.0000036968429 * DBK ^ 4 + 0.0020953733 * DBK ^ 3 - 0.58477299 * DBK ^ 2 + 80.361559 * DBK - 4353.8847
        loc7 = 0.000662

        loc2 = DBK - loc0
        loc5 = Me.FPs_T(loc2)
        loc3 = loc5 - loc7 * Patm * (DBK - loc2)
        loc8 = 0.62198 * loc3 / (Patm - loc3)
        loc4 = -loc0 / (loc8 - loc1)

        Do
            loc0 = loc4 * (X - loc8)
            loc1 = loc8
            loc2 = loc0 + loc2
            loc5 = Me.FPs_T(loc2)
            loc3 = loc5 - loc7 * Patm * (DBK - loc2)
            loc8 = 0.62198 * loc3 / (Patm - loc3)
            loc4 = loc0 / (loc8 - loc1)
        Loop Until Math.Abs(loc8 - X) / loc6 < 0.0001

        Return loc2
    End Function
    ''' <summary>
    ''' Calculate wet bulb temperature (K) for given dry bulb temperaturue (K) and humidity ratio
    ''' </summary>
    ''' <param name="DBK">Dry bulb temperature (K)</param>
    ''' <param name="X">Humidity ratio (kg/kg)</param>
    ''' <returns>Wet bulb temperature (K)</returns>
    ''' <remarks></remarks>
    Public Function FWBsi_DBXa(ByRef DBK As Double, ByRef X As Double) As Double
        ' This is the ice psychrometer version, and its reference X at DB also uses ice
        ' saturation.
        Dim loc0 As Double, loc1 As Double, loc2 As Double, loc3 As Double, loc4 As Double, loc5 As Double, loc6 As Double, loc7 As Double, loc8 As Double

        '' make sure there is some value of x
        If X > 0.00001 Then
            loc6 = X
        Else
            loc6 = 0.00001
        End If
        '' get the partial pressure for reference - at DB
        loc5 = Me.FPsi_T(DBK)
        loc1 = 0.62198 * loc5 / (Patm - loc5)
        '' initial guess for incremental dry bulb temp. change, ddb
        '' based on the Antoine equation for psat gas
        loc0 = -0.00000026685705 * DBK ^ 4 + 0.00028419647 * DBK ^ 3 - 0.11142228 * DBK ^ 2 + 19.153875 * DBK - 1222.1027
        loc7 = 0.000583	 ''//	   (kPa/K)

        loc2 = DBK - loc0
        loc5 = Me.FPsi_T(loc2)
        loc3 = loc5 - loc7 * Patm * (DBK - loc2)
        loc8 = 0.62198 * loc3 / (Patm - loc3)
        loc4 = loc0 / (loc8 - loc1)

        Do
            loc0 = loc4 * (X - loc8)
            loc1 = loc8
            loc2 = loc0 + loc2
            loc5 = Me.FPsi_T(loc2)
            loc3 = loc5 - loc7 * Patm * (DBK - loc2)
            loc8 = 0.62198 * loc3 / (Patm - loc3)
            loc4 = loc0 / (loc8 - loc1)
        Loop Until Math.Abs(loc8 - X) / loc6 < 0.0001
        Return loc2
    End Function
    ''' <summary>
    ''' Calculate dry bulb temperature (K) above 0.01 °C for given wet bulb (K) and relative humidity
    ''' </summary>
    ''' <param name="WBK">Wet bulb temperature (K)</param>
    ''' <param name="RH">Relative humidity (%)</param>
    ''' <returns>Dry bulb temperature (K)</returns>
    ''' <remarks></remarks>
    Public Function FDB_WBtwRH(ByRef WBK As Double, ByRef RH As Double) As Double
        ' Secant search for the DB above WB at which the energy-balance humidity for this WB,
        ' expressed as RH over water at DB, equals the target.
        Dim loc0 As Double, loc1 As Double, loc2 As Double, loc3 As Double
        Dim loc4 As Double, loc5 As Double
        Dim loc6 As Double, loc7 As Double, loc8 As Double, loc9 As Double
        Dim loc10 As Double, loc11 As Double
        ' make sure there is some value for RH
        If RH > 0.01 Then
            loc9 = RH
        Else
            loc9 = 0.01
        End If
        ' calculate other reference conditions and compute
        loc8 = WBK - 273.15
        loc11 = Me.FXs_T(WBK)
        loc3 = 4.186 * (WBK - 273.15)
        loc0 = 0.0000000025733143 * WBK ^ 5 - 0.0000036968429 * WBK ^ 4 + 0.0020953733 * WBK ^ 3 - 0.58477299 * WBK ^ 2 + 80.361559 * WBK - 4353.8847

        loc2 = WBK
        ' At DB = WB the air is saturated, so 100 % is the exact RH of the first point.
        loc5 = 100.0	 ''//	   just as a 1st iteration

        loc11 = Me.FXs_T(WBK)
        loc1 = loc2 + loc0
        ' Xs(WB) and hw stay fixed, and only DB changes between passes.
        loc10 = loc11 - (1.005 + 1.846 * loc11) * (loc1 - WBK) / (2501.0 + 1.846 * (loc1 - 273.15) - loc3)

        loc4 = Me.FPs_T(loc1)
        ' RH = 100·Pv/Ps(DB), with Pv = Patm·X/(0.62198 + X).
        loc6 = loc10 * Patm / ((0.62198 + loc10) * loc4) * 100.0	 ''//	kPa, %	   end of initial guess

        loc7 = loc0 / (loc6 - loc5)	 ''//	   I guess that dTWB/dRH = dTWB/dPVW * dPVW/dRH

        ' iterate to converge if necessary

        Do

            loc0 = loc7 * (loc6 - RH)
            loc5 = loc6
            loc1 = loc0 + loc1
            loc10 = loc11 - (1.005 + 1.846 * loc11) * (loc1 - WBK) / (2501.0 + 1.846 * (loc1 - 273.15) - loc3)

            loc4 = Me.FPs_T(loc1)
            loc6 = loc10 * Patm / ((0.62198 + loc10) * loc4) * 100.0
            loc7 = loc0 / (loc5 - loc6)

        Loop Until Math.Abs(loc5 - RH) / loc9 < 0.00001

        Return loc1
    End Function
    ''' <summary>
    ''' Calculate dry bulb temperature (K) below 0.01 °C for given wet bulb (K) and relative humidity
    ''' </summary>
    ''' <param name="WBK">Wet bulb temperature (K)</param>
    ''' <param name="RH">Relative humidity (%)</param>
    ''' <returns>Dry bulb temperature (K)</returns>
    ''' <remarks></remarks>
    Public Function FDB_WBtiRH(ByRef WBK As Double, ByRef RH As Double) As Double
        ' This is the same search with ice enthalpy at WB. The RH of the first point is computed
        ' here and still works out to 100 %.
        Dim loc0 As Double, loc1 As Double, loc2 As Double, loc3 As Double
        Dim loc4 As Double, loc5 As Double
        Dim loc6 As Double, loc7 As Double, loc8 As Double, loc9 As Double
        Dim loc10 As Double, loc11 As Double
        ' make sure there is some value for RH
        If RH > 0.01 Then
            loc9 = RH
        Else
            loc9 = 0.01
        End If
        ' calculate other reference conditions and compute
        loc8 = WBK - 273.15
        loc11 = Me.FXs_T(WBK)
        loc3 = 2.093 * (WBK - 273.15) - 333.5
        loc0 = -0.00000026685705 * WBK ^ 4 + 0.00028419647 * WBK ^ 3 - 0.11142228 * WBK ^ 2 + 19.153875 * WBK - 1222.1027

        loc2 = WBK

        loc11 = Me.FXs_T(WBK)
        loc10 = loc11 - (1.005 + 1.846 * loc11) * (loc2 - WBK) / (2501.0 + 1.846 * (loc2 - 273.15) - loc3)

        loc4 = Me.FPs_T(loc2)
        loc5 = loc10 * Patm / ((0.62198 + loc10) * loc4) * 100.0

        loc1 = loc2 + loc0
        loc10 = loc11 - (1.005 + 1.846 * loc11) * (loc1 - WBK) / (2501.0 + 1.846 * (loc1 - 273.15) - loc3)

        loc4 = Me.FPs_T(loc1)
        loc6 = loc10 * Patm / ((0.62198 + loc10) * loc4) * 100.0	 ''//	kPa, %	   end of initial guess

        loc7 = loc0 / (loc6 - loc5)	 ''//	   I guess that dTWB/dRH = dTWB/dPVW * dPVW/dRH

        ' iterate to converge if necessary

        Do

            loc0 = loc7 * (loc6 - RH)
            loc5 = loc6
            loc1 = loc0 + loc1

            loc10 = loc11 - (1.005 + 1.846 * loc11) * (loc1 - WBK) / (2501.0 + 1.846 * (loc1 - 273.15) - loc3)

            loc4 = Me.FPs_T(loc1)
            loc6 = loc10 * Patm / ((0.62198 + loc10) * loc4) * 100.0
            loc7 = loc0 / (loc5 - loc6)

        Loop Until Math.Abs(loc5 - RH) / loc9 < 0.00001

        Return loc1
    End Function
    ''' <summary>
    ''' Calculate dry bulb temperature (K) above 0.01 °C for given wet bulb (k) and relative humidity (%)
    ''' </summary>
    ''' <param name="WBK">Wet bulb temperature (K)</param>
    ''' <param name="RH">Relative humidity (%)</param>
    ''' <returns>Dry bulb temperature (K)</returns>
    ''' <remarks></remarks>
    Public Function FDB_WBswRH(ByRef WBK As Double, ByRef RH As Double) As Double
        ' Psychrometer version: Pv = Ps(WB) - 0.000662·Patm·(DB - WB) directly, and RH =
        ' 100·Pv/Ps(DB).
        Dim loc0 As Double, loc1 As Double, loc2 As Double, loc3 As Double
        Dim loc6 As Double
        Dim loc7 As Double, loc8 As Double, loc9 As Double, loc10 As Double
        Dim loc11 As Double, loc12 As Double
        ' make sure there is some value for RH
        If RH > 0.01 Then
            loc11 = RH
        Else
            loc11 = 0.01
        End If
        ' calculate other reference conditions and compute
        loc6 = Me.FPs_T(WBK)
        loc2 = 0.000662
        loc1 = 0.0000000025733143 * WBK ^ 5 - 0.0000036968429 * WBK ^ 4 + 0.0020953733 * WBK ^ 3 - 0.58477299 * WBK ^ 2 + 80.361559 * WBK - 4353.8847

        loc3 = WBK
        loc10 = 100.0	 ''//	   just as a 1st iteration

        loc0 = loc3 + loc1
        loc12 = Me.FPs_T(loc0)
        loc8 = loc6 - loc2 * Patm * (loc0 - WBK)
        loc9 = loc8 / loc12 * 100.0	 ''//	   end of initial guess

        loc7 = loc1 / (loc9 - loc10)	 ''//	   I guess that dTWB/dRH = dTWB/dPVW * dPVW/dRH

        ' iterate to converge if necessary

        Do

            loc1 = loc7 * (loc9 - RH)
            loc10 = loc9
            loc0 = loc1 + loc0
            loc12 = Me.FPs_T(loc0)
            loc8 = loc6 - loc2 * Patm * (loc0 - WBK)
            loc9 = loc8 / loc12 * 100.0
            loc7 = loc1 / (loc10 - loc9)

        Loop Until Math.Abs(loc10 - RH) / loc11 < 0.00001

        Return loc0
    End Function
    ''' <summary>
    ''' Calculate mass fraction of water vapor in air at standard atmosphere(kg/kg) given dry bulb temperature (K), Wet bulb temperature (K) and Iteration Method
    ''' </summary>
    ''' <param name="DBK">Dry bulb temperature (K)</param>
    ''' <param name="WBK">Wet bulb temperature (K)</param>
    ''' <param name="iXA">Iteration Method; 0 for Adibaha and 1 for Iteration</param>
    ''' <param name="nWB">Negative wet bulb Method; Use 'ice' to sublimation process and 'water' to reffages/liquefied process</param>
    ''' <returns>Mass fraction of water vapor in air (kg/kg)</returns>
    ''' <remarks></remarks>
    Public Function FXa_DBWB(ByRef DBK As Double, ByRef WBK As Double, ByRef iXA As Integer, ByRef nWB As String) As Double
        ' iXA 0 uses the energy balance and 1 the psychrometer equation. Any other iXA leaves the
        ' result at 0.0. Ice applies only when WB ≤ 273.15 K and nWB equals "ice"; otherwise water
        ' is used.
        Dim coef As Double, wbC As Double, xa As Double, xs As Double, hw As Double
        Dim pv As Double, dbC As Double, ps As Double


        Select Case iXA
            Case 0
                dbC = DBK - 273.15	 ''//	   in C
                wbC = WBK - 273.15	 ''//	   in C
                If WBK <= 273.15 And nWB = "ice" Then
                    hw = 2.093 * wbC - 333.5
                Else
                    hw = 4.186 * wbC
                End If
                xs = Me.FXs_T(WBK)
                xa = xs - (1.005 + 1.846 * xs) * (dbC - wbC) / (2501.0 + 1.846 * dbC - hw)

            Case 1
                If WBK <= 273.15 And nWB = "ice" Then
                    ps = Me.FPsi_T(WBK)	 ''//	   kPa
                    coef = 0.000583	 ''//	   ( kPa/k)
                Else
                    ps = Me.FPs_T(WBK)
                    coef = 0.000662	 ''//	   kPa/k
                End If
                ' This goes negative for a large DB - WB. FDB_WBHA relies on that sign when it
                ' halves its steps.
                pv = ps - coef * Patm * (DBK - WBK)	 ''//	   kPa
                xa = 0.62198 * pv / (Patm - pv)
        End Select

        Return xa
    End Function
    ''' <summary>
    ''' Calculate mass fraction of water vapor air at standard atmospheric pressure given dry bulb temperature (K)
    ''' </summary>
    ''' <param name="TK">Dry bulb temperature (K)</param>
    ''' <returns>Mass fractionof water vapor in air (kg/kg)</returns>
    ''' <remarks></remarks>
    Public Function FXs_T(ByRef TK As Double) As Double
        ' Saturation humidity over water at TK. Ps must stay below Patm or the denominator reaches
        ' zero, so TK must stay well below the boiling point at 101.325 kPa.
        Dim ps As Double
        ps = Me.FPs_T(TK)
        Return 0.62198 * ps / (Patm - ps)
    End Function
    ''' <summary>
    ''' Calculate the relative humidity (%) given the dry bulb temperature (K) and mass fraction
    ''' </summary>
    ''' <param name="TK">Dry bulb temperature (K) </param>
    ''' <param name="X">mass fraction of water vapor in air (kg/kg)</param>
    ''' <returns>Relative humidity (%)</returns>
    ''' <remarks></remarks>
    Public Function FRH_TX(ByRef TK As Double, ByRef X As Double) As Double
        ' RH is in percent against water saturation at TK and is not clamped, so X above
        ' saturation gives more than 100. Example: X = 0.01 and Ps = 2.0 kPa give 80.2 %.
        Dim ps As Double, pv As Double

        ps = Me.FPs_T(TK)	 ''//	   get reference Psat at DBT
        pv = Patm * X / (0.62198 + X)	 ''//	   vap press of moist air

        Return pv / ps * 100.0
    End Function

    ''' <summary>
    ''' Calculate the wet bulb temperature (K) given the dry bulb temperature (K) and mass fractions
    ''' </summary>
    ''' <param name="DBK">Dry bulb temperature (K)</param>
    ''' <param name="X">mass fractions of water vapor in air (kg/kg)</param>
    ''' <param name="iXA">Iteration Method; 0 for Adibaha and 1 for Iteration</param>
    ''' <param name="nWB">Negative wet bulb Method; Use 'ice' to sublimation process and 'water' to reffages/liquefied process</param>
    ''' <returns>Wet bulb temperature (K)</returns>
    ''' <remarks></remarks>
    Public Function FWB_DBXa(ByRef DBK As Double, ByRef X As Double, ByRef iXA As Integer, ByRef nWB As String) As Double
        ' Dispatches like FXa_DBWB, and any iXA other than 0 or 1 returns 0.0. The ice path runs
        ' when DB ≤ 273.15 K or X is at or below the humidity of a 273.15 K wet bulb, and only
        ' when nWB equals "ice".
        Dim loc0 As Double, loc1 As Double, loc2 As Double, loc3 As Double, loc4 As Double, loc5 As Double, loc6 As Double, loc7 As Double, loc8 As Double 'this is WB, local variable
        Dim loc9 As Double, loc10 As Double, loc11 As Double, loc12 As Double
        ' make sure there is some value in x
        If X > 0.00001 Then
            loc9 = X
        Else
            loc9 = 0.00001
        End If
        ' calculate other reference conditions and compute
        Select Case iXA
            Case 0

                ' check to see if anything below 0 C
                If DBK > 273.15 Then
                    ' This is the humidity a wet bulb of 273.15 K would give. With tw = 0 the
                    ' water enthalpy is 0 and the denominator is 2501 + 1.846·t.
                    loc2 = 273.15
                    loc7 = Me.FXs_T(loc2)
                    loc6 = loc7 - (1.005 + 1.846 * loc7) * (DBK - loc2) / (2501.0 + 1.846 * (DBK - 273.15))
                End If
                ' When DBK ≤ 273.15 K, loc6 was not set on this call and holds 0, but the Or is
                ' already true. The ice path needs nWB to equal "ice" in both cases.
                If (DBK <= 273.15 Or loc6 >= X) And nWB = "ice" Then	 ''//	   compute
                    loc6 = Me.FXs_T(DBK)

                    loc0 = -0.00000026685705 * DBK ^ 4 + 0.00028419647 * DBK ^ 3 - 0.11142228 * DBK ^ 2 + 19.153875 * DBK - 1222.1027
                    loc1 = DBK - loc0
                    loc4 = 2.093 * (loc1 - 273.15) - 333.5
                    loc7 = Me.FXs_T(loc1)
                    loc5 = loc7 - (1.005 + 1.846 * loc7) * (DBK - loc1) / (2501.0 + 1.846 * (DBK - 273.15) - loc4)
                    loc3 = loc0 / (loc5 - loc6)

                    ' The ice branch stops at a 1e-4 relative error. The water branch below stops
                    ' at 1e-5.
                    Do
                        loc0 = loc3 * (X - loc5)
                        loc6 = loc5
                        loc1 = loc0 + loc1
                        loc4 = 2.093 * (loc1 - 273.15) - 333.5
                        loc7 = Me.FXs_T(loc1)
                        loc5 = loc7 - (1.005 + 1.846 * loc7) * (DBK - loc1) / (2501.0 + 1.846 * (DBK - 273.15) - loc4)
                        loc3 = loc0 / (loc5 - loc6)
                    Loop Until Math.Abs(loc5 - X) / loc9 < 0.0001
                Else
                    loc6 = Me.FXs_T(DBK)

                    loc0 = 0.0000000025733143 * DBK ^ 5 - 0.0000036968429 * DBK ^ 4 + 0.0020953733 * DBK ^ 3 - 0.58477299 * DBK ^ 2 + 80.361559 * DBK - 4353.8847
                    loc1 = DBK - loc0
                    loc4 = 4.186 * (loc1 - 273.15)
                    loc7 = Me.FXs_T(loc1)
                    loc5 = loc7 - (1.005 + 1.846 * loc7) * (DBK - loc1) / (2501.0 + 1.846 * (DBK - 273.15) - loc4)
                    loc3 = -loc0 / (loc5 - loc6)

                    Do
                        loc0 = loc3 * (X - loc5)
                        loc6 = loc5
                        loc1 = loc0 + loc1
                        loc4 = 4.186 * (loc1 - 273.15)
                        loc7 = Me.FXs_T(loc1)
                        loc5 = loc7 - (1.005 + 1.846 * loc7) * (DBK - loc1) / (2501.0 + 1.846 * (DBK - 273.15) - loc4)
                        loc3 = loc0 / (loc5 - loc6)
                    Loop Until Math.Abs(loc5 - X) / loc9 < 0.00001
                End If

                ' Both branches leave the converged WB in loc1.
                loc8 = loc1

            Case 1

                '	   atmospheric pressure	 101.325kPa

                '	   check to see if anything below 0 C

                If DBK > 273.15 Then
                    loc2 = 273.15	 ''//	   used to calculate WB between below the freezing point
                    loc12 = Me.FPsi_T(loc2)
                    ' 0.059072475 = 0.000583 × 101.325, the ice psychrometer slope in kPa per K of
                    ' depression.
                    loc11 = loc12 - 0.059072475 * (DBK - loc2)
                    ' X at or below this means the wet bulb is at or below 273.15 K, which selects
                    ' the ice path.
                    loc6 = 0.62198 * loc11 / (Patm - loc11)
                End If
                If (DBK <= 273.15 Or loc6 >= X) And nWB = "ice" Then	''//	   compute
                    loc12 = Me.FPsi_T(DBK)
                    loc6 = 0.62198 * loc12 / (Patm - loc12)

                    '	   atmospheric pressure	 101.325 kPa

                    loc0 = -0.00000026685705 * DBK ^ 4 + 0.00028419647 * DBK ^ 3 - 0.11142228 * DBK ^ 2 + 19.153875 * DBK - 1222.1027
                    loc10 = 0.000583
                    loc1 = DBK - loc0
                    loc12 = Me.FPsi_T(loc1)
                    loc2 = loc12 - loc10 * Patm * (DBK - loc1)
                    loc5 = 0.62198 * loc2 / (Patm - loc2)
                    loc3 = loc0 / (loc5 - loc6)

                    Do
                        loc0 = loc3 * (X - loc5)
                        loc6 = loc5
                        loc1 = loc0 + loc1
                        loc12 = Me.FPsi_T(loc1)
                        loc2 = loc12 - loc10 * Patm * (DBK - loc1)
                        loc5 = 0.62198 * loc2 / (Patm - loc2)
                        loc3 = loc0 / (loc5 - loc6)
                    Loop Until Math.Abs(loc5 - X) / loc9 < 0.0001

                Else
                    loc12 = Me.FPs_T(DBK)
                    loc6 = 0.62198 * loc12 / (Patm - loc12)

                    loc0 = 0.0000000025733143 * DBK ^ 5 - 0.0000036968429 * DBK ^ 4 + 0.0020953733 * DBK ^ 3 - 0.58477299 * DBK ^ 2 + 80.361559 * DBK - 4353.8847
                    loc10 = 0.000662	 ''//	   kPa/k
                    loc1 = DBK - loc0
                    loc12 = Me.FPs_T(loc1)
                    loc2 = loc12 - loc10 * Patm * (DBK - loc1)

                    loc5 = 0.62198 * loc2 / (Patm - loc2)
                    loc3 = -loc0 / (loc5 - loc6)

                    Do
                        loc0 = loc3 * (X - loc5)
                        loc6 = loc5
                        loc1 = loc0 + loc1
                        loc12 = Me.FPs_T(loc1)
                        loc2 = loc12 - loc10 * Patm * (DBK - loc1)
                        loc5 = 0.62198 * loc2 / (Patm - loc2)
                        loc3 = loc0 / (loc5 - loc6)
                    Loop Until Math.Abs(loc5 - X) / loc9 < 0.0001
                End If

                loc8 = loc1
        End Select
        Return loc8
    End Function
    ''' <summary>
    ''' Calculate mass fraction of water vapor in air (kg/kg) given dew point temperature (K)
    ''' </summary>
    ''' <param name="DPK">Dew point temperature (K)</param>
    ''' <returns>Mass faction of water vapor in air (kg/kg)</returns>
    ''' <remarks></remarks>
    Public Function FXs_DP(ByRef DPK As Double) As Double
        Dim ps As Double

        ' For DPK ≤ 0 this returns 0.0; otherwise it gives saturation humidity over water at DPK.
        If DPK <= 0.0 Then Return 0.0
        ps = Me.FPs_T(DPK)
        Return 0.62198 * ps / (Patm - ps)
    End Function
    ''' <summary>
    ''' Calculate mass fraction of water vapor in air (kg/kg) given dew point temperature (K) below pure water freezing point
    ''' </summary>
    ''' <param name="DPK">Dew point temperature (K)</param>
    ''' <returns>Mass faction of water vapor in air (kg/kg)</returns>
    ''' <remarks></remarks>
    Public Function FXs_DPi(ByRef DPK As Double) As Double
        Dim ps As Double

        ' This is the same as FXs_DP, over ice.
        If DPK <= 0.0 Then Return 0.0
        ps = Me.FPsi_T(DPK)
        Return 0.62198 * ps / (Patm - ps)
    End Function
    ''' <summary>
    ''' Calculate the moist air enthalpy above 0 °C given dry bulb temperature (K) and humidity ratio (kg/Kg)
    ''' </summary>
    ''' <param name="DBK">Dry bulb temperature (K)</param>
    ''' <param name="X">Humidity ratio (kg/Kg)</param>
    ''' <returns>Moist air enthalpy (kj/kg)</returns>
    ''' <remarks></remarks>
    Public Function FH_DBX(ByRef DBK As Double, ByRef X As Double) As Double
        Dim dbC As Double
        dbC = DBK - 273.15
        Return 1.005 * dbC + (2501.0 + 1.846 * dbC) * X
    End Function
    ''' <summary>
    ''' Calculate the Humidity ratio (kg/kg) given dry bulb temperature (K) and moist air enthalpy (kj/kg)
    ''' </summary>
    ''' <param name="DBK">Dry bulb temperature (K)</param>
    ''' <param name="H">moist air enthalpy (kj/kg)</param>
    ''' <returns>Humidity ratio (kg/kg)</returns>
    ''' <remarks></remarks>
    Public Function FX_DBH(ByRef DBK As Double, ByRef H As Double) As Double
        Dim dbC As Double
        dbC = DBK - 273.15
        ' This inverts FH_DBX at fixed DB. Example: 45.48 kJ/kg at 20 °C gives back X = 0.0100.
        Return (H - 1.005 * dbC) / (2501 + 1.846 * dbC)
    End Function
    ''' <summary>
    ''' Calculate the temperature (K) of the dry bulb of air given wet bulb temperature (K) and mass fraction of water vapor (kg/kg)
    ''' </summary>
    ''' <param name="WBK">Temperature (K)</param>
    ''' <param name="X">mass fraction of water vapor in air (kg/kg)</param>
    ''' <param name="iXA">Iteration Method; 0 for Adibaha and 1 for Iteration</param>
    ''' <param name="nWB">Negative wet bulb Method; Use 'ice' to sublimation process and 'water' to reffages/liquefied process</param>
    ''' <returns>Temperature (K)</returns>
    ''' <remarks></remarks>
    Public Function FDB_WBX(ByRef WBK As Double, ByRef X As Double, ByRef iXA As Integer, ByRef nWB As String) As Double
        ' These are closed forms with no iteration. iXA 0 inverts the energy balance, 1 the
        ' psychrometer equation, and any other iXA returns 0.0. Ice is used only when WB ≤ 273.15
        ' K and nWB equals "ice".
        Dim dbC As Double, coef As Double, ps As Double, db As Double, hw As Double
        Dim a As Double, pv As Double, wbC As Double, xs As Double


        Select Case iXA
            Case 0
                wbC = WBK - 273.15
                xs = Me.FXs_T(WBK)
                If WBK > 273.15 Or Not nWB = "ice" Then
                    hw = 4.186 * (WBK - 273.15)
                Else
                    hw = 2.093 * (WBK - 273.15) - 333.5
                End If
                a = (1.005 + 1.846 * xs) / (xs - X)
                ' This is t = (2501 + a·tw - hw)/(a - 1.846). X equal to Xs(WB)
                ' makes a infinite and the result NaN.
                dbC = (2501.0 + a * wbC - hw) / (a - 1.846)
                db = dbC + 273.15

            Case 1
                pv = X * Patm / (0.62198 + X)	 ' vapor pressure

                If WBK > 273.15 Or Not nWB = "ice" Then
                    coef = 0.000662
                    ps = Me.FPs_T(WBK)
                Else
                    coef = 0.000583
                    ps = Me.FPsi_T(WBK)
                End If

                db = (ps - pv) / (coef * Patm) + WBK

        End Select

        Return db
    End Function
    ''' <summary>
    ''' Calculate the temperature (K) of the dry bulb of air given the wet bulb temperature (K) and moist air enthalpy (kj/kg)
    ''' </summary>
    ''' <param name="WBK">Wet bulb temperature (K)</param>
    ''' <param name="H">Moist air enthalpy (kj/kg)</param>
    ''' <param name="iXA">Iteration Method; 0 for Adibaha and 1 for Iteration</param>
    ''' <param name="nWB">Negative wet bulb Method; Use 'ice' to sublimation process and 'water' to reffages/liquefied process</param>
    ''' <returns>Temperature (K)</returns>
    ''' <remarks></remarks>
    Public Function FDB_WBHA(ByRef WBK As Double, ByRef H As Double, ByRef iXA As Integer, ByRef nWB As String) As Double
        ' This is the same search as FDB_WBtwHA, but humidity comes from FXa_DBWB, so iXA and nWB
        ' choose the model at every trial DB.
        Dim loc0 As Double, loc1 As Double, loc3 As Double, loc4 As Double, loc5 As Double, loc6 As Double, loc7 As Double, loc8 As Double
        ' initial guess for incremental dry bulb temp. change, ddb
        ' based on the antoine equation for Psat gas
        If WBK > 273.15 Or Not nWB = "ice" Then
            ' The water fit sets the first step unless WB ≤ 273.15 K and nWB equals "ice".
            loc1 = 0.0000000025733143 * WBK ^ 5 - 0.0000036968429 * WBK ^ 4 + 0.0020953733 * WBK ^ 3 - 0.58477299 * WBK ^ 2 + 80.361559 * WBK - 4353.8847
        Else
            loc1 = -0.00000026685705 * WBK ^ 4 + 0.00028419647 * WBK ^ 3 - 0.11142228 * WBK ^ 2 + 19.153875 * WBK - 1222.1027
        End If

        loc3 = WBK
        loc0 = loc3 - 273.15

        ' calculate the enthalpy and volume assumed (1st iter.) and
        ' final (temporary) values of mass fraction, wb

        loc8 = Me.FXa_DBWB(loc3, WBK, iXA, nWB)
        loc6 = 1.005 * (loc3 - 273.15) + (2501.0 + 1.846 * (loc3 - 273.15)) * loc8
        loc3 = loc3 + loc1
        loc8 = Me.FXa_DBWB(loc3, WBK, iXA, nWB)
        loc7 = 1.005 * (loc3 - 273.15) + (2501.0 + 1.846 * (loc3 - 273.15)) * loc8

        loc4 = loc1 / (loc7 - loc6)	 ''//	   I guess that dTWB/dh = dTWB/dw * dw/dh

        ' iterate to converge if necessary

        Do Until Math.Abs(H - loc7) < 0.000001

            loc1 = loc4 * (H - loc7)

            ' try to prevent endless loop

            If Math.Abs(loc1) > 30.0 Then loc1 = 30.0 * loc1 / Math.Abs(loc1)

            loc5 = loc3	 ''//	   previous db_assumed
            loc3 = loc1 + loc3 '' new db_assumed

            ' interate on db1 until Xw2 is a valid quantity

            loc8 = Me.FXa_DBWB(loc3, WBK, iXA, nWB)
            Do Until loc8 >= 0.0
                loc1 = loc1 / 2.0
                loc3 = loc5 + loc1
                loc8 = Me.FXa_DBWB(loc3, WBK, iXA, nWB)
            Loop

            ' find the humidity ratio and enthalpy of this new condition

            loc6 = loc7	 ''//	   previous h_fin
            loc0 = loc3 - 273.15	  'dbc_fin
            loc7 = 1.005 * loc0 + (2501.0 + 1.846 * loc0) * loc8 '' new h_fin
            loc4 = loc1 / (loc7 - loc6)
        Loop
        Return loc3
    End Function
    ''' <summary>
    ''' Calculate the temperature (K) of the dry bulb of air given the wet bulb temperature (K) and relative humidity (%)
    ''' </summary>
    ''' <param name="WBK">temperature (K)</param>
    ''' <param name="RH">Relative humidity (%)</param>
    ''' <param name="iXA">Iteration Method; 0 for Adibaha and 1 for Iteration</param>
    ''' <param name="nWB">Negative wet bulb Method; Use 'ice' to sublimation process and 'water' to reffages/liquefied process</param>
    ''' <returns>Temperature (K)</returns>
    ''' <remarks></remarks>
    Public Function FDB_WBRH(ByRef WBK As Double, ByRef RH As Double, ByRef iXA As Integer, ByRef nWB As String) As Double
        ' This is a secant search on DB for the target RH. Both models express RH relative to
        ' water saturation at DB. Any iXA other than 0 or 1 returns 0.0.
        Dim loc0 As Double, loc1 As Double, loc2 As Double, loc3 As Double
        Dim loc4 As Double, loc5 As Double
        Dim loc6 As Double, loc7 As Double, loc8 As Double, loc9 As Double
        Dim loc10 As Double, loc11 As Double, loc12 As Double, loc13 As Double
        Dim loc14 As Double
        ' make sure there is some value for RH
        If RH > 0.01 Then
            loc8 = RH
        Else
            loc8 = 0.01
        End If

        ' calculate other reference conditions and compute
        Select Case iXA
            Case 0
                loc10 = WBK - 273.15
                loc14 = Me.FXs_T(WBK)	 ''//	   get Xsat value at WBK instead of calulate Psat value

                If WBK > 273.15 Or Not nWB = "ice" Then	 '' calculate by water
                    loc3 = 4.186 * (WBK - 273.15)
                    loc0 = 0.0000000025733143 * WBK ^ 5 - 0.0000036968429 * WBK ^ 4 + 0.0020953733 * WBK ^ 3 - 0.58477299 * WBK ^ 2 + 80.361559 * WBK - 4353.8847
                    loc2 = WBK
                    loc6 = 100.0	 ''//	   just as a 1st iteration
                    loc14 = Me.FXs_T(WBK)
                Else
                    loc3 = 2.093 * (WBK - 273.15) - 333.5
                    loc0 = -0.00000026685705 * WBK ^ 4 + 0.00028419647 * WBK ^ 3 - 0.11142228 * WBK ^ 2 + 19.153875 * WBK - 1222.1027
                    loc2 = WBK
                    ' initial guess must first calculate the value of approximate relative humidity for intial guess
                    loc14 = Me.FXs_T(WBK)
                    ' At DB = WB this evaluates to Xs(WB), so the RH on the next line works out to
                    ' 100 %.
                    loc13 = loc14 - (1.005 + 1.846 * loc14) * (loc2 - WBK) / (2501.0 + 1.846 * (loc2 - 273.15) - loc3)
                    ' get reference Psat at DBT
                    loc5 = Me.FPs_T(loc2)
                    loc6 = loc13 * Patm / ((0.62198 + loc13) * loc5) * 100.0	 ''//	kPa, %
                End If


                loc1 = loc2 + loc0
                loc13 = loc14 - (1.005 + 1.846 * loc14) * (loc1 - WBK) / (2501.0 + 1.846 * (loc1 - 273.15) - loc3)

                ' get reference Psat at dbt
                loc5 = Me.FPs_T(loc1)
                loc7 = loc13 * Patm / ((0.62198 + loc13) * loc5) * 100.0	 ''//	kPa, %	   end of initial guess

                loc4 = loc0 / (loc7 - loc6)	 ''//	   I guess that dTWB/dRH = dTWB/dPVW * dPVW/dRH

                ' iterate to converge if necessary

                Do

                    loc0 = loc4 * (loc7 - RH)
                    loc6 = loc7
                    loc1 = loc0 + loc1
                    loc13 = loc14 - (1.005 + 1.846 * loc14) * (loc1 - WBK) / (2501.0 + 1.846 * (loc1 - 273.15) - loc3)

                    ' get reference Psat at dbt
                    loc5 = Me.FPs_T(loc1)
                    loc7 = loc13 * Patm / ((0.62198 + loc13) * loc5) * 100.0
                    loc4 = loc0 / (loc6 - loc7)

                Loop Until Math.Abs(loc6 - RH) / loc8 < 0.00001

            Case 1
                If WBK > 273.15 Or Not nWB = "ice" Then
                    loc9 = Me.FPs_T(WBK)
                    loc11 = 0.000662
                    loc0 = 0.0000000025733143 * WBK ^ 5 - 0.0000036968429 * WBK ^ 4 + 0.0020953733 * WBK ^ 3 - 0.58477299 * WBK ^ 2 + 80.361559 * WBK - 4353.8847
                    loc2 = WBK
                    loc6 = 100.0	 ''//	   just as a 1st iteration
                Else
                    loc9 = Me.FPsi_T(WBK)
                    loc11 = 0.000583
                    loc0 = -0.00000026685705 * WBK ^ 4 + 0.00028419647 * WBK ^ 3 - 0.11142228 * WBK ^ 2 + 19.153875 * WBK - 1222.1027
                    loc2 = WBK

                    ' initial guess
                    loc5 = Me.FPs_T(loc2)
                    loc12 = loc9 - loc11 * Patm * (loc2 - WBK)	 ''//	   kPa

                    ' The first RH of the ice branch is 100·Psi(WB)/Ps(WB). It is below 100 %
                    ' under freezing, unlike the literal 100 of the water branch.
                    loc6 = loc12 / loc5 * 100.0
                End If

                loc1 = loc2 + loc0
                loc5 = Me.FPs_T(loc1)
                loc12 = loc9 - loc11 * Patm * (loc1 - WBK)
                loc7 = loc12 / loc5 * 100.0	 ''//	   end of initial guess

                loc4 = loc0 / (loc7 - loc6)	 ''//	   I guess that dTWB/dRH = dTWB/dPVW * dPVW/dRH

                ' iterate to converge if necessary

                Do

                    ' The test uses the RH from before the last step, so the returned DB is one
                    ' secant step past the point that met 1e-5.
                    loc0 = loc4 * (loc7 - RH)
                    loc6 = loc7
                    loc1 = loc0 + loc1
                    loc5 = Me.FPs_T(loc1)
                    loc12 = loc9 - loc11 * Patm * (loc1 - WBK)	 ''//	   kPa
                    loc7 = loc12 / loc5 * 100.0	 ''//	   % which is recalcuated value
                    loc4 = loc0 / (loc6 - loc7)

                Loop Until Math.Abs(loc6 - RH) / loc8 < 0.00001	 ''//	   convergence testing
        End Select
        Return loc1
    End Function
    ''' <summary>
    ''' Calculate the temperature (K) of the dry bulb of air, given the relative humidity (%) and humidity ratio (kg/kg)
    ''' </summary>
    ''' <param name="RH">Relative humidity (%)</param>
    ''' <param name="X">Humidity ratio (kg/kg)</param>
    ''' <returns>Temperature (K)</returns>
    ''' <remarks></remarks>
    Public Function FDB_RHXA(ByRef RH As Double, ByRef X As Double) As Double
        ' DB is the water saturation temperature at Pv/(RH/100). RH is in percent and must be
        ' above zero. Example: X = 0.01 and RH = 80 give 1.603/0.8 ≈ 2.004 kPa.
        Dim pv As Double, ps As Double

        pv = X * Patm / (0.62198 + X)	 ''//	   vapor Pres of moist air, kPa
        ps = pv / (0.01 * RH)	 ''//	   saturation vapor Pres, kPa
        Return Me.FTs_P(ps)	 ''//	   Calculate Temp of the saturated vapor of Water, kelvin
    End Function
    ''' <summary>
    ''' Calculate the temperature (K) of the dry bulb of air, given the relative humidity (%) and moist air Enthalpy, J/g of dry air
    ''' </summary>
    ''' <param name="RH">Relative humidity (%)</param>
    ''' <param name="H">Moist air Entalphy (kj/kg)</param>
    ''' <returns>Temperature (K)</returns>
    ''' <remarks></remarks>
    Public Function FDB_RHHA(ByRef RH As Double, ByRef H As Double) As Double
        ' Secant search for DB along constant H, recomputing X from H at each DB.
        Dim loc0 As Double, loc1 As Double
        Dim loc4 As Double, loc5 As Double
        Dim loc6 As Double, loc7 As Double
        Dim loc8 As Double, loc9 As Double
        '	   make sure thet RH > 0.01
        If RH > 0.01 Then
            loc9 = RH
        Else
            loc9 = 0.01
        End If
        If H > 0.0 Then
            ' With X = H/2501 the next line gives exactly 273.15 K, so for any positive H the
            ' search starts at 0 °C. Example: H = 50 gives X ≈ 0.0200.
            loc7 = H / 2501.0
        Else
            ' For H at or below zero, the starting X is scaled by RH instead.
            loc7 = 0.0023 * RH * 0.01
        End If

        loc0 = (H - 2501.0 * loc7) / (1.005 + 1.846 * loc7) + 273.15	 ''//	   in kelvin
        loc5 = Me.FPs_T(loc0)	 ''//	   ref pressure, kPa
        loc6 = loc7 * Patm / ((0.62198 + loc7) * loc5) * 100.0	 ''//	   kPa, %
        ' At fixed H, raising DB lowers X and raises Ps, so RH falls. The first 1 K step therefore
        ' goes up when RH is too high and down otherwise.
        If loc6 > RH Then
            loc1 = 1.0
        Else
            loc1 = -1.0
        End If

        loc0 = loc0 + loc1	 ''//	   kelvin

        loc7 = (H - (loc0 - 273.15) * 1.005) / (2501.0 + 1.846 * (loc0 - 273.15))
        loc5 = Me.FPs_T(loc0)	 ''//	   ref pressure, kPa

        loc8 = loc7 * Patm / ((0.62198 + loc7) * loc5) * 100.0	 ''//	   kPa, %

        loc4 = loc1 / (loc8 - loc6)

        Do

            ' Stops at 1e-4 of the floored RH. This test uses the RH of the current DB, not the
            ' previous one as in the wet-bulb searches. There is no iteration count.
            loc1 = loc4 * (RH - loc8)
            loc6 = loc8
            loc0 = loc1 + loc0
            loc7 = (H - (loc0 - 273.15) * 1.005) / (2501.0 + 1.846 * (loc0 - 273.15))
            loc5 = Me.FPs_T(loc0)	 ''//	   ref pressure, kPa

            loc8 = loc7 * Patm / ((0.62198 + loc7) * loc5) * 100.0	 ''//	   kPa, %

            loc4 = loc1 / (loc8 - loc6)

        Loop Until Math.Abs(loc8 - RH) / loc9 < 0.0001

        Return loc0
    End Function
    ''' <summary>
    ''' Calculate the temperature (K) of air, given the humidity ratio and moist air enthalpy
    ''' </summary>
    ''' <param name="X">Humidity ratio (kg/kg)</param>
    ''' <param name="H">Moist air enthalpy (kj/kg)</param>
    ''' <returns>Temperature (K)</returns>
    ''' <remarks></remarks>
    Public Function FDB_XAHA(ByRef X As Double, ByRef H As Double) As Double
        ' This inverts FH_DBX at fixed X. Example: 45.48 kJ/kg with X = 0.01 gives 20.0 °C, which
        ' is 293.15 K.
        Return (H - 2501.0 * X) / (1.005 + 1.846 * X) + 273.15
    End Function

End Class
