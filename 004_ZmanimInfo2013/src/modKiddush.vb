Imports System.Convert
Imports Microsoft.Office.Interop
''' <summary>
''' The module keeps memory between calls. The moon series functions and Molad each hold a Static
''' one-entry cache of their last input and result, and SSS holds a Static row counter. Results can
''' therefore depend on call order through these caches, and SSS must be restarted with index 0 for
''' each new report.
''' </summary>
Public Module modKiddush
    Private P As String = "٠١٢٣٤٥٦٧٨٩"

    ''' <summary>
    ''' T is counted in Julian centuries of 36525 days from JD 2451545.0. ET = 2451545.0 gives T =
    ''' 0, E = 1 and Lp = 218.3164591. The caller's ByRef variables receive all seven values; the
    ''' five angles are wrapped by Fnw360, while T and E are left unreduced.
    ''' </summary>
    Public Sub Moon_Lp_M_Mp_D_f_E(ByVal ET As Double, ByRef T As Double, ByRef Lp As Double, ByRef M As Double, ByRef Mp As Double, ByRef d As Double, ByRef f As Double, ByRef E As Double) '	by ET return T, Lp, M, Mp,  d, f; Output in angular degrees, 0->360
        T = (ET - 2451545.0#) / 36525
        ' E scales the terms that contain M. At T = 1 it is 1 - 0.002516 - 0.0000074 = 0.9974766,
        ' so it stays just below 1 near the epoch.
        E = 1 - 0.002516 * T - 0.0000074 * T ^ 2
        Lp = 218.3164591 + 481267.88134236 * T - 0.0013268 * T ^ 2 + T ^ 3 / 538841 - T ^ 4 / 65194000
        d = 297.8502042 + 445267.1115168 * T - 0.00163 * T ^ 2 + T ^ 3 / 545868 - T ^ 4 / 113065000
        M = 357.5291092 + 35999.05029 * T - 0.0001536 * T ^ 2 + T ^ 3 / 24490000
        Mp = 134.9634114 + 477198.8676313 * T + 0.008997 * T ^ 2 + T ^ 3 / 69699 - T ^ 4 / 14712000
        f = 93.2720993 + 483202.0175273 * T - 0.0034029 * T ^ 2 - T ^ 3 / 3526000 + T ^ 4 / 863310000
        ' Wrapping happens only after every polynomial is evaluated. The raw values grow by
        ' hundreds of thousands of degrees per century, so they are not usable as angles until
        ' reduced.
        Lp = Fnw360(Lp)
        M = Fnw360(M)
        Mp = Fnw360(Mp)
        d = Fnw360(d)
        f = Fnw360(f)
    End Sub

    Public Function MoonLongitude(ByVal ET As Double) As Double ' Moon geocentric ecliptic longitude, in decimal degrees, by Meeus
        ' Each row holds, in fixed columns: an index, the multipliers of D, M, Mp and F, a
        ' longitude coefficient in millionths of a degree, and a distance coefficient that is not
        ' read here.
        Static MHarim() As String = New String(60) {}
        ' LastET and LastLongitude form a one-entry cache. Repeated calls for the same instant, as
        ' made by MoonRightAscension, MoonDeclination and MoonData, skip the series entirely.
        Static LastET, LastLongitude As Double
        Static T, Lp, M, Mp, D, F, E As Double
        Static SumL As Double
        Static kD, kM, kMp, kF As Integer
        Static Coef As Long
        Dim T2, A1, A2, A3, SigmaL, Arg, EE As Double
        Dim I As Short
        Dim sR As String
        Dim dReturn As Double

        ' The comparison is exact, so an instant that differs by even 1e-6 day, as in the finite
        ' differences in Molad, is recomputed and replaces the cached entry.
        If ET = LastET Then Return LastLongitude

        Moon_Lp_M_Mp_D_f_E(ET, T, Lp, M, Mp, D, F, E)

        ' The elements arrive in degrees but Math.Sin needs radians. Lp is converted too, because
        ' it feeds Math.Sin(Lp - F) and is turned back with RadToDeg at the end.
        Lp = DegToRad(Lp)
        M = DegToRad(M)
        Mp = DegToRad(Mp)
        D = DegToRad(D)
        F = DegToRad(F)

        '---- only first time
        If Left(MHarim(1), 1) = "1" Then GoTo MoHarim
        ' The rows are assigned only while slot 1 does not yet start with "1". On later calls the
        ' jump to MoHarim skips these assignments, so an edited row takes effect only when the
        ' Static array is created anew. The array has 61 slots and slot 0 is never read.
        MHarim(1) = "1   0    0    1     0    6288774       -20905355"
        MHarim(2) = "2   2    0   -1     0    1274027        -3699111"
        MHarim(3) = "3   2    0    0     0     658314        -2955968"
        MHarim(4) = "4   0    0    2     0     213618         -569925"
        MHarim(5) = "5   0    1    0     0    -185116           48888"
        MHarim(6) = "6   0    0    0     2    -114332           -3149"
        MHarim(7) = "7   2    0   -2     0      58793          246158"
        MHarim(8) = "8   2   -1   -1     0      57066         -152138"
        MHarim(9) = "9   2    0    1     0      53322         -170733"
        MHarim(10) = "10  2   -1    0     0      45758         -204586"
        MHarim(11) = "11  0    1   -1     0     -40923         -129620"
        MHarim(12) = "12  1    0    0     0     -34720          108743"
        MHarim(13) = "13  0    1    1     0     -30383          104755"
        MHarim(14) = "14  2    0    0    -2      15327           10321"
        MHarim(15) = "15  0    0    1     2     -12528               0"
        MHarim(16) = "16  0    0    1    -2      10980           79661"
        MHarim(17) = "17  4    0   -1     0      10675          -34782"
        MHarim(18) = "18  0    0    3     0      10034          -23210"
        MHarim(19) = "19  4    0   -2     0       8548          -21636"
        MHarim(20) = "20  2    1   -1     0      -7888           24208"
        MHarim(21) = "21  2    1    0     0      -6766           30824"
        MHarim(22) = "22  1    0   -1     0      -5163           -8379"
        MHarim(23) = "23  1    1    0     0       4987          -16675"
        MHarim(24) = "24  2   -1    1     0       4036          -12831"
        MHarim(25) = "25  2    0    2     0       3994          -10445"
        MHarim(26) = "26  4    0    0     0       3861          -11650"
        MHarim(27) = "27  2    0   -3     0       3665           14403"
        MHarim(28) = "28  0    1   -2     0      -2689           -7003"
        MHarim(29) = "29  2    0   -1     2      -2602               0"
        MHarim(30) = "30  2   -1   -2     0       2390           10056"
        MHarim(31) = "31  1    0    1     0      -2348            6322"
        MHarim(32) = "32  2   -2    0     0       2236           -9884"
        MHarim(33) = "33  0    1    2     0      -2120            5751"
        MHarim(34) = "34  0    2    0     0      -2069               0"
        MHarim(35) = "35  2   -2   -1     0       2048           -4950"
        MHarim(36) = "36  2    0    1    -2      -1773            4130"
        MHarim(37) = "37  2    0    0     2      -1595               0"
        MHarim(38) = "38  4   -1   -1     0       1215           -3958"
        MHarim(39) = "39  0    0    2     2      -1110               0"
        MHarim(40) = "40  3    0   -1     0       -892            3258"
        MHarim(41) = "41  2    1    1     0       -810            2616"
        MHarim(42) = "42  4   -1   -2     0        759           -1897"
        MHarim(43) = "43  0    2   -1     0       -713           -2117"
        MHarim(44) = "44  2    2   -1     0       -700            2354"
        MHarim(45) = "45  2    1   -2     0        691               0"
        MHarim(46) = "46  2   -1    0    -2        596               0"
        MHarim(47) = "47  4    0    1     0        549           -1423"
        MHarim(48) = "48  0    0    4     0        537           -1117"
        MHarim(49) = "49  4   -1    0     0        520           -1571"
        MHarim(50) = "50  1    0   -2     0       -487           -1739"
        MHarim(51) = "51  2    1    0    -2       -399               0"
        MHarim(52) = "52  0    0    2    -2       -381           -4421"
        MHarim(53) = "53  1    1    1     0        351               0"
        MHarim(54) = "54  3    0   -2     0       -340               0"
        MHarim(55) = "55  4    0   -3     0        330               0"
        MHarim(56) = "56  2   -1    2     0        327               0"
        MHarim(57) = "57  0    2    1     0       -323            1165"
        MHarim(58) = "58  1    1   -1     0        299               0"
        MHarim(59) = "59  2    0    3     0        294               0"
        MHarim(60) = "60  2    0   -1    -2          0            8752"
MoHarim:
        T2 = E ^ 2
        ' A1 and A2 are extra arguments wrapped to 0..360 degrees before conversion. They feed
        ' only the additive correction SigmaL computed after the loop.
        A1 = DegToRad(Fnw360(119.75 + 131.849 * T))
        A2 = DegToRad(Fnw360(53.09 + 479264.29 * T))
        A3 = DegToRad(Fnw360(313.45 + 481266.484 * T))
        SumL = 0
        ' Each row adds Coef·sin(kD·D + kM·M + kMp·Mp + kF·F)·EE. Row 1 (0, 0, 1, 0, 6288774) adds
        ' 6288774·sin(Mp), which after the final division by 1,000,000 is at most about 6.29
        ' degrees.
        For I = 1 To 60
            ' Mid is 1-based and the positions depend on the exact spacing of the row strings. D
            ' is read from characters 4–5, M from 9–10, Mp from 14–15, F from 20–21 and the
            ' coefficient from 26–32. A row with shifted spaces parses to wrong numbers or makes
            ' CInt or CLng throw.
            kD = CInt(Mid(MHarim(I), 4, 2))
            kM = CInt(Mid(MHarim(I), 9, 2))
            kMp = CInt(Mid(MHarim(I), 14, 2))
            kF = CInt(Mid(MHarim(I), 20, 2))
            Coef = CLng(Mid(MHarim(I), 26, 7))
            sR = Mid(MHarim(I), 40, 9)
            ' kM - -2 is kM + 2, so kM = 0 gives EE = 1, kM = ±1 gives E and kM = ±2 gives E². Row
            ' 5 (kM = 1) is scaled by E and row 34 (kM = 2) by E².
            Select Case kM - -2
                Case 2
                    EE = 1
                Case 1, 3
                    EE = E
                Case 0, 4
                    EE = E ^ 2
            End Select
            ' All four elements are already in radians, so Arg is in radians and goes straight
            ' into Math.Sin.
            Arg = kD * D + kM * M + kMp * Mp + kF * F
            SumL += Coef * Math.Sin(Arg) * EE
        Next

        ' The additive terms use the same millionths-of-a-degree units as the table. The
        ' 3958·sin(A1) term alone can move the longitude by about 0.004 degrees.
        SigmaL = 3958 * Math.Sin(A1) + 1962 * Math.Sin(Lp - F) + 318 * Math.Sin(A2)
        SumL += SigmaL
        ' The mean longitude plus SumL/1,000,000 gives the geocentric longitude. It is wrapped
        ' again because the periodic sum can push it past 0 or 360.
        dReturn = Fnw360(RadToDeg(Lp) + SumL / 1000000)
        ' The cache is updated only after the full computation, so an exception inside the series
        ' leaves the previous entry in place.
        LastLongitude = dReturn
        LastET = ET
        Return dReturn
    End Function

    Public Function MoonLatitude(ByVal ET As Double) As Double ' Moon geocentric latitude, in decimal degrees, by Meeus
        ' This table is a separate Static array with a different layout from the longitude table.
        ' The coefficient, in millionths of a degree, sits in characters 1–9, and the multipliers
        ' of D, M, Mp and F start at characters 12, 16, 20 and 24.
        Static Nahash() As String = New String(60) {}
        Static LastET, LastLatitude As Double
        Static T, Lp, M, Mp, D, F, E As Double
        Static SumB As Double
        Static Coef As Long
        Static kD, kM, kMp, kF As Integer
        Dim T2, A1, A2, A3, SigmaB, Arg, dE, dReturn As Double
        Dim I As Short

        ' This one-entry cache is separate from MoonLongitude's, though it is also keyed on the
        ' exact ET.
        If ET = LastET Then Return LastLatitude

        Moon_Lp_M_Mp_D_f_E(ET, T, Lp, M, Mp, D, F, E)

        Lp = DegToRad(Lp)
        M = DegToRad(M)
        Mp = DegToRad(Mp)
        D = DegToRad(D)
        F = DegToRad(F)
        ' The first-use test compares the trimmed first ten characters of slot 1 with the first
        ' coefficient. The rows are therefore assigned once per lifetime of the Static array.
        If Trim(Left(Nahash(1), 10)) = "5128122" Then GoTo Gutin
        Nahash(1) = "  5128122   0   0   0   1"
        Nahash(2) = "   280602   0   0   1   1"
        Nahash(3) = "   277693   0   0   1  -1"
        Nahash(4) = "   173237   2   0   0  -1"
        Nahash(5) = "    55413   2   0  -1   1"
        Nahash(6) = "    46271   2   0  -1  -1"
        Nahash(7) = "    32573   2   0   0   1"
        Nahash(8) = "    17198   0   0   2   1"
        Nahash(9) = "     9266   2   0   1  -1"
        Nahash(10) = "     8822   0   0   2  -1"
        Nahash(11) = "     8216   2  -1   0  -1"
        Nahash(12) = "     4324   2   0  -2  -1"
        Nahash(13) = "     4200   2   0   1   1"
        Nahash(14) = "    -3359   2   1   0  -1"
        Nahash(15) = "     2463   2  -1  -1   1"
        Nahash(16) = "     2211   2  -1   0   1"
        Nahash(17) = "     2065   2  -1  -1  -1"
        Nahash(18) = "    -1870   0   1  -1  -1"
        Nahash(19) = "     1828   4   0  -1  -1"
        Nahash(20) = "    -1794   0   1   0   1"
        Nahash(21) = "    -1749   0   0   0   3"
        Nahash(22) = "    -1565   0   1  -1   1"
        Nahash(23) = "    -1491   1   0   0   1"
        Nahash(24) = "    -1475   0   1   1   1"
        Nahash(25) = "    -1410   0   1   1  -1"
        Nahash(26) = "    -1344   0   1   0  -1"
        Nahash(27) = "    -1335   1   0   0  -1"
        Nahash(28) = "     1107   0   0   3   1"
        Nahash(29) = "     1021   4   0   0  -1"
        Nahash(30) = "      833   4   0  -1   1"
        Nahash(31) = "      777   0   0   1  -3"
        Nahash(32) = "      671   4   0  -2   1"
        Nahash(33) = "      607   2   0   0  -3"
        Nahash(34) = "      596   2   0   2  -1"
        Nahash(35) = "      491   2  -1   1  -1"
        Nahash(36) = "     -451   2   0  -2   1"
        Nahash(37) = "      439   0   0   3  -1"
        Nahash(38) = "      422   2   0   2   1"
        Nahash(39) = "      421   2   0  -3  -1"
        Nahash(40) = "     -366   2   1  -1   1"
        Nahash(41) = "     -351   2   1   0   1"
        Nahash(42) = "      331   4   0   0   1"
        Nahash(43) = "      315   2  -1   1   1"
        Nahash(44) = "      302   2  -2   0  -1"
        Nahash(45) = "     -283   0   0   1   3"
        Nahash(46) = "     -229   2   1   1  -1"
        Nahash(47) = "      223   1   1   0  -1"
        Nahash(48) = "      223   1   1   0   1"
        Nahash(49) = "     -220   0   1  -2  -1"
        Nahash(50) = "     -220   2   1  -1  -1"
        Nahash(51) = "     -185   1   0   1   1"
        Nahash(52) = "      181   2  -1  -2  -1"
        Nahash(53) = "     -177   0   1   2   1"
        Nahash(54) = "      176   4   0  -2  -1"
        Nahash(55) = "      166   4  -1  -1  -1"
        Nahash(56) = "     -164   1   0   1  -1"
        Nahash(57) = "      132   4   0   1  -1"
        Nahash(58) = "     -119   1   0  -1  -1"
        Nahash(59) = "      115   4  -1   0  -1"
        Nahash(60) = "      107   2  -2   0   1"
Gutin:
        T2 = E ^ 2
        A1 = DegToRad(Fnw360(119.75 + 131.849 * T))
        A2 = DegToRad(Fnw360(53.09 + 479264.29 * T))
        A3 = DegToRad(Fnw360(313.45 + 481266.484 * T))
        SumB = 0
        ' The latitude terms are summed with sine like the longitude series. Row 1 (coefficient
        ' 5128122, F multiplier 1) is the largest term, up to about 5.13 degrees.
        For I = 1 To 60
            Coef = CLng(Mid(Nahash(I), 1, 9))
            kD = CInt(Mid(Nahash(I), 12, 2))
            kM = CInt(Mid(Nahash(I), 16, 2))
            kMp = CInt(Mid(Nahash(I), 20, 2))
            kF = CInt(Mid(Nahash(I), 24, 2))
            ' The E scaling follows the same kM mapping as the longitude series: 0 gives 1, ±1
            ' gives E and ±2 gives E².
            Select Case kM - -2
                Case 2
                    dE = 1
                Case 1, 3
                    dE = E
                Case 0, 4
                    dE = E ^ 2
            End Select
            Arg = kD * D + kM * M + kMp * Mp + kF * F
            SumB += Coef * Math.Sin(Arg) * dE
        Next
        ' These additive terms are in millionths of a degree and depend on Lp, A1, A3, F and Mp,
        ' all of which must already be in radians.
        SigmaB = -2235 * Math.Sin(Lp) + 382 * Math.Sin(A3) + 175 * Math.Sin(A1 - F) + 175 * Math.Sin(A1 + F) + 127 * Math.Sin(Lp - Mp) - 115 * Math.Sin(Lp + Mp)
        SumB += SigmaB
        ' There is no mean value to add and no wrapping. The result is a signed latitude a few
        ' degrees either side of zero.
        dReturn = SumB / 1000000
        LastET = ET
        LastLatitude = dReturn
        Return dReturn
    End Function

    Public Function MoonRightAscension(ByVal ET As Double) As Double ' Moon geocentric right ascension, in decimal degrees
        Dim dKb2, dKb1, dKb3 As Double

        ' All three inputs are taken at the same ET. Because MoonLongitude and MoonLatitude cache
        ' their last instant, calling this right after MoonDeclination for the same ET costs no
        ' series evaluation.
        dKb2 = ModAstroFunction.Obliquity(ET)
        dKb1 = MoonLongitude(ET)
        dKb3 = MoonLatitude(ET)
        Return ModAstroFunction.RightAscension(dKb1, dKb3, dKb2)
    End Function

    Public Function MoonDeclination(ByVal ET As Double) As Double 'Moon geocentric declination, in decimal degrees
        Dim dKb2, dKb1, dKb3 As Double

        ' The inputs are the same as in MoonRightAscension; only the final conversion differs.
        dKb2 = ModAstroFunction.Obliquity(ET)
        dKb1 = MoonLongitude(ET)
        dKb3 = MoonLatitude(ET)
        Return ModAstroFunction.Declination(dKb1, dKb3, dKb2)
    End Function

    Public Function MoonDistance(ByVal ET As Double) As Double 'Moon distance from the Earth in KM
        ' The rows and layout match the longitude table, but only the distance coefficients in
        ' characters 40–48 are read. This array is separate from the one in MoonLongitude, so
        ' editing one table does not change the other.
        Static MRehok() As String = New String(60) {}
        Static LastET, LastDistance As Double
        Static T, Lp, M, Mp, D, F, E As Double
        Static SumR As Double
        Static kD, kM, kMp, kF As Integer
        Static Coef As Long
        Dim T2, Arg, dE, r As Double
        Dim I As Short

        ' This is the third independent one-entry cache, keyed on exact ET.
        If ET = LastET Then Return LastDistance
        Moon_Lp_M_Mp_D_f_E(ET, T, Lp, M, Mp, D, F, E)

        Lp = DegToRad(Lp)
        M = DegToRad(M)
        Mp = DegToRad(Mp)
        D = DegToRad(D)
        F = DegToRad(F)

        ' The first-use test is the same as in MoonLongitude, but it checks this function's own
        ' Static array.
        If Left(MRehok(1), 1) = "1" Then GoTo MoRehok
        '---- only first time
        MRehok(1) = "1   0    0    1     0    6288774       -20905355"
        MRehok(2) = "2   2    0   -1     0    1274027        -3699111"
        MRehok(3) = "3   2    0    0     0     658314        -2955968"
        MRehok(4) = "4   0    0    2     0     213618         -569925"
        MRehok(5) = "5   0    1    0     0    -185116           48888"
        MRehok(6) = "6   0    0    0     2    -114332           -3149"
        MRehok(7) = "7   2    0   -2     0      58793          246158"
        MRehok(8) = "8   2   -1   -1     0      57066         -152138"
        MRehok(9) = "9   2    0    1     0      53322         -170733"
        MRehok(10) = "10  2   -1    0     0      45758         -204586"
        MRehok(11) = "11  0    1   -1     0     -40923         -129620"
        MRehok(12) = "12  1    0    0     0     -34720          108743"
        MRehok(13) = "13  0    1    1     0     -30383          104755"
        MRehok(14) = "14  2    0    0    -2      15327           10321"
        MRehok(15) = "15  0    0    1     2     -12528               0"
        MRehok(16) = "16  0    0    1    -2      10980           79661"
        MRehok(17) = "17  4    0   -1     0      10675          -34782"
        MRehok(18) = "18  0    0    3     0      10034          -23210"
        MRehok(19) = "19  4    0   -2     0       8548          -21636"
        MRehok(20) = "20  2    1   -1     0      -7888           24208"
        MRehok(21) = "21  2    1    0     0      -6766           30824"
        MRehok(22) = "22  1    0   -1     0      -5163           -8379"
        MRehok(23) = "23  1    1    0     0       4987          -16675"
        MRehok(24) = "24  2   -1    1     0       4036          -12831"
        MRehok(25) = "25  2    0    2     0       3994          -10445"
        MRehok(26) = "26  4    0    0     0       3861          -11650"
        MRehok(27) = "27  2    0   -3     0       3665           14403"
        MRehok(28) = "28  0    1   -2     0      -2689           -7003"
        MRehok(29) = "29  2    0   -1     2      -2602               0"
        MRehok(30) = "30  2   -1   -2     0       2390           10056"
        MRehok(31) = "31  1    0    1     0      -2348            6322"
        MRehok(32) = "32  2   -2    0     0       2236           -9884"
        MRehok(33) = "33  0    1    2     0      -2120            5751"
        MRehok(34) = "34  0    2    0     0      -2069               0"
        MRehok(35) = "35  2   -2   -1     0       2048           -4950"
        MRehok(36) = "36  2    0    1    -2      -1773            4130"
        MRehok(37) = "37  2    0    0     2      -1595               0"
        MRehok(38) = "38  4   -1   -1     0       1215           -3958"
        MRehok(39) = "39  0    0    2     2      -1110               0"
        MRehok(40) = "40  3    0   -1     0       -892            3258"
        MRehok(41) = "41  2    1    1     0       -810            2616"
        MRehok(42) = "42  4   -1   -2     0        759           -1897"
        MRehok(43) = "43  0    2   -1     0       -713           -2117"
        MRehok(44) = "44  2    2   -1     0       -700            2354"
        MRehok(45) = "45  2    1   -2     0        691               0"
        MRehok(46) = "46  2   -1    0    -2        596               0"
        MRehok(47) = "47  4    0    1     0        549           -1423"
        MRehok(48) = "48  0    0    4     0        537           -1117"
        MRehok(49) = "49  4   -1    0     0        520           -1571"
        MRehok(50) = "50  1    0   -2     0       -487           -1739"
        MRehok(51) = "51  2    1    0    -2       -399               0"
        MRehok(52) = "52  0    0    2    -2       -381           -4421"
        MRehok(53) = "53  1    1    1     0        351               0"
        MRehok(54) = "54  3    0   -2     0       -340               0"
        MRehok(55) = "55  4    0   -3     0        330               0"
        MRehok(56) = "56  2   -1    2     0        327               0"
        MRehok(57) = "57  0    2    1     0       -323            1165"
        MRehok(58) = "58  1    1   -1     0        299               0"
        MRehok(59) = "59  2    0    3     0        294               0"
        MRehok(60) = "60  2    0   -1    -2          0            8752"

MoRehok:
        T2 = E ^ 2
        SumR = 0

        ' The distance terms use cosine rather than sine. Row 1 contributes -20905355·cos(Mp),
        ' which is up to about 20,905 km after division by 1000.
        For I = 1 To 60
            kD = CInt(Mid(MRehok(I), 4, 2))
            kM = CInt(Mid(MRehok(I), 9, 2))
            kMp = CInt(Mid(MRehok(I), 14, 2))
            kF = CInt(Mid(MRehok(I), 20, 2))
            Coef = CLng(Mid(MRehok(I), 40, 9))
            Select Case kM - -2
                Case 2
                    dE = 1
                Case 1, 3
                    dE = E
                Case 0, 4
                    dE = E ^ 2
            End Select
            Arg = kD * D + kM * M + kMp * Mp + kF * F
            SumR += Coef * Math.Cos(Arg) * dE
        Next
        ' The coefficients are in thousandths of a kilometre, hence SumR/1000. If every cosine
        ' were zero the result would be 385000.56 km.
        r = 385000.56 + SumR / 1000
        LastET = ET
        LastDistance = r
        MoonDistance = r
    End Function


    Public Function MoonParallax(ByVal ET As Double, ByVal TP As CSS.PlaceProperties) As Double
        ' The ratio of EarthRadius at the place's latitude to the moon's distance. Both must be in
        ' the same length unit for the arcsine to give the horizontal parallax. MoonData then
        ' feeds the result to Sine.
        MoonParallax = ArcSine(EarthRadius(TP.nLatitude) / MoonDistance(ET))
    End Function

    ''' <summary>
    ''' The moon is evaluated in ecliptic and equatorial coordinates at ET and then turned into
    ''' horizon coordinates for TP. Every ByRef argument is an output. The topocentric altitude adds
    ''' parallax and refraction unless the moon is well below the horizon.
    ''' </summary>
    Public Sub MoonData(ByVal ET As Double, ByRef MoonLongitude0 As Double, ByRef MoonLatitude0 As Double, ByRef MoonRightAscension0 As Double, ByRef MoonDeclination0 As Double, ByRef GeoMoonAltitude As Double, ByRef MoonParallax1 As Double, ByRef MoonRefraction As Double, ByRef MoonAltitude As Double, ByRef MoonAzimuth As Double, ByVal TP As CSS.PlaceProperties)
        Dim dKP, dSH As Double

        MoonLongitude0 = MoonLongitude(ET)
        MoonLatitude0 = MoonLatitude(ET)
        MoonRightAscension0 = MoonRightAscension(ET)
        MoonDeclination0 = MoonDeclination(ET)
        ' Sidereal time is taken at UT, which is ET minus DeltaT seconds expressed in days.
        ' Subtracting the right ascension and then nLongitude gives the local hour angle; this
        ' holds only if longitudes are counted positive westward.
        dSH = Sidereal(ET - DeltaT(ET) / 86400!) - MoonRightAscension0 - TP.nLongitude
        GeoMoonAltitude = ModAstroFunction.Altitude(dSH, MoonDeclination0, TP.nLatitude)
        MoonAzimuth = ModAstroFunction.Azimuth(dSH, MoonDeclination0, TP.nLatitude)
        'Adding Parallax and Refraction
        dKP = MoonParallax(ET, TP)
        ' Parallax lowers the moon, hence the minus sign. The effect is largest at the horizon,
        ' where Cosine(GeoMoonAltitude) is 1, and vanishes at the zenith.
        MoonParallax1 = -ArcSine(Sine(dKP) * Cosine(GeoMoonAltitude))
        MoonRefraction = AtmosphericRefraction(GeoMoonAltitude)
        ' Below -0.85 degrees of geocentric altitude both corrections are dropped. MoonAltitude
        ' then equals GeoMoonAltitude and the reported parallax and refraction read 0.
        If GeoMoonAltitude < -0.85 Then
            MoonParallax1 = 0
            MoonRefraction = 0
        End If

        MoonAltitude = GeoMoonAltitude + MoonParallax1 + MoonRefraction
    End Sub

    ''' <summary>
    ''' Finds the time when the moon's longitude minus Excess equals the sun's, by Newton iteration
    ''' on time. Mode "Nigud" sets Excess to 180 and so searches for opposition; any other Mode
    ''' searches for conjunction. The result is in ET's timescale, and callers subtract DeltaT to
    ''' get UT.
    ''' </summary>
    Public Function Molad(ByVal ET As Double, ByVal Mode As String) As Double
        Static LastET, LastMolad As Double
        Static LastMode As String
        Dim Excess As Short
        Dim SunLongitude, dKT, dKL04, dKMp, dKMm, dKd, LongitudeDiff As Double

        ' A cache hit needs both the exact ET and the same Mode. The same ET with a different Mode
        ' is recomputed.
        If ET = LastET And Mode = LastMode Then Return LastMolad '---Like the last time

        dKT = ET
        If Mode = "Nigud" Then
            Excess = 180
        Else
            Excess = 0
        End If

        ' The loop runs at most 20 times. If the tolerance is never met, the last estimate is
        ' returned without any flag.
        For I As Short = 1 To 20
            SunLongitude = SunLong(dKT)
            dKL04 = MoonLongitude(dKT)
            ' LongitudeDiff is how far the moon is past the target, from 0 to 360 on the first
            ' pass. From the second pass on, values over 180 are made negative so that the step
            ' can move forward in time.
            LongitudeDiff = Fnw360(dKL04 - Excess - SunLongitude)
            If I >= 2 And LongitudeDiff > 180 Then LongitudeDiff -= 360
            ' On the first pass, a difference above 300 means the target is only a few days ahead,
            ' so the search jumps back 28 days to land on the previous event instead. For example,
            ' 320 degrees becomes about 320 - 28·12.2 ≈ -21.6 after the jump, followed by a step
            ' of about 1.8 days forward. Any smaller first-pass difference is stepped backwards
            ' directly.
            If LongitudeDiff > 300 Then
                dKT -= 28.0#
                Continue For
            End If
            ' dKMp and dKMm are the sun's and moon's longitude changes over 1e-6 day. Fnw360 keeps
            ' a crossing of 0 degrees as a small positive change. dKd is their relative speed in
            ' degrees per day, about 12.
            dKMp = Fnw360(SunLong(dKT + 0.000001) - SunLongitude)
            dKMm = Fnw360(MoonLongitude(dKT + 0.000001) - dKL04)
            dKd = (dKMm - dKMp) / 0.000001
            ' This is the Newton step: a 6-degree difference with a dKd of 12 moves the estimate
            ' back half a day.
            dKT -= LongitudeDiff / dKd
            ' The tolerance is checked on the difference measured before the step just taken. The
            ' returned time therefore includes one further correction after the 0.00007-degree
            ' level, about half a second of motion, is reached.
            If Math.Abs(LongitudeDiff) < 0.00007 Then Exit For
        Next

        Molad = dKT
        LastMolad = dKT
        LastET = ET
        LastMode = Mode
    End Function

    Public Sub MoonAndSunData(ByVal ET As Double, ByRef MoonLongitude0 As Double, ByRef MoonLatitude0 As Double, ByRef MoonRightAscension0 As Double, ByRef MoonDeclination0 As Double, ByRef MoonAzimuth As Double, ByRef UTsunsetGeo As Double, ByRef UTsunriseGeo As Double, ByRef ArcV As Double, ByRef Daz As Double, ByRef ArcL As Double, ByRef LAGs As Double, ByRef MoonKerenA As Double, ByRef EclipHorizon As Double, ByRef RealMolad As Double, ByRef UTmoonset As Double, ByRef UTsunset As Double, ByRef UTsunrise As Double, ByRef UTmoonrise As Double, ByRef UTvision As Double, ByRef KR As Double, ByRef L1 As Double, ByRef Light As Single, ByRef IndianTest As String, ByRef sSight As String, ByRef GeoMoonAltitude As Double, ByRef MoonParallax1 As Double, ByRef MoonRefraction As Double, ByRef MoonAltitude As Double, ByRef SunProperties As CSS.StarData, ByVal TP As CSS.PlaceProperties) '	is VERY important to calculate the data for the ZMANIM

        Dim dKT4, Of1 As Double
        Dim dKT1 As Single
        Dim dhat, dKT2, UTvision0, Ecl, z1, DaLong, Kp As Double
        Dim Ys, Ms, Ds As Short
        Dim Hs As Single
        Dim dZ2 As Double
        Dim MoonLongitudeGeo, MoonLatitudeGeo, MoonRightAscensionGeo, MoonDeclinationGeo, GeoMoonAltitudeGeo, MoonParallaxGeo, MoonRefractionGeo, MoonAltitudeGeo, MoonAzimuthGeo As Double
        Dim sun0 As CSS.StarData
        Dim Arc, LSunT As Double
        Dim Ph As Single

        ModCivilDate.NJDTLD(ET, TP.nTimeZone, CShort(TP.nSummer), Ys, Ms, Ds, Hs)
        ' ET2 is ET converted to UT. The rise/set searches and sidereal time take UT, while the
        ' position routines take ET.
        Dim ET2 As Double = ET - DeltaT(ET) / 86400!
        ' The moon and sun outputs are filled at ET itself. Later steps re-evaluate both at
        ' geometric sunset for ArcV, Daz and ArcL.
        MoonData(ET, MoonLongitude0, MoonLatitude0, MoonRightAscension0, MoonDeclination0, GeoMoonAltitude, MoonParallax1, MoonRefraction, MoonAltitude, MoonAzimuth, TP)
        ModAstroFunction.SunData(ET, TP, SunProperties)
        ' Sun & Moon Longitude
        LSunT = SunLong(ET)
        ' L1 is the elongation in longitude, wrapped to -180..180. It is positive when the moon is
        ' east of the sun, which Sight reads as an evening moon.
        L1 = Fnw360(MoonLongitude0 - LSunT)
        If L1 > 180 Then L1 -= 360
        ' Molad
        RealMolad = Molad(ET, "Molad") - DeltaT(ET2) / 86400!
        ' Sunset & Moonset synodic
        UTsunset = Set_Rise_JD(ET2, TP, "Sun", -0.833!, "Setting", "Nearest")
        ' The moon's rise/set altitude depends on its parallax, unlike the fixed -0.833 used for
        ' the sun. A parallax of 0.95 gives 0.7275·0.95 - 0.5667 ≈ 0.124 degrees.
        dZ2 = 0.7275 * MoonParallax(ET, TP) - 0.5667
        UTmoonset = Set_Rise_JD(ET2, TP, "Moon", CSng(dZ2), "Setting", "Nearest")
        ' Sunrise & Moonrise
        UTsunrise = Set_Rise_JD(ET2, TP, "Sun", -0.833!, "Rising", "Nearest")
        UTmoonrise = Set_Rise_JD(ET2, TP, "Moon", CSng(dZ2), "Rising", "Nearest")
        ' The lag from sunset to moonset is in minutes and stored as a Single. Only a moonset 0 to
        ' 120 minutes after sunset yields a best time, placed 4/9 of the way along: a 45-minute
        ' lag gives sunset plus 20 minutes. Otherwise UTvision holds 1e89.
        dKT1 = (UTmoonset - UTsunset) * 24# * 60#
        If dKT1 < 120 And dKT1 > 0 Then
            UTvision = UTsunset + (UTmoonset - UTsunset) * 4.0# / 9.0#
        Else
            UTvision = 1.0E+89
        End If

        ' Sunset geocentric
        UTsunsetGeo = Set_Rise_JD(ET2, TP, "Sun", 0!, "Setting", "Nearest")
        MoonData(UTsunsetGeo + DeltaT(ET) / 86400!, MoonLongitudeGeo, MoonLatitudeGeo, MoonRightAscensionGeo, MoonDeclinationGeo, GeoMoonAltitudeGeo, MoonParallaxGeo, MoonRefractionGeo, MoonAltitudeGeo, MoonAzimuthGeo, TP)

        ModAstroFunction.SunData(UTsunsetGeo + DeltaT(ET) / 86400!, TP, sun0)
        ' Daz is the sun's azimuth minus the moon's at geometric sunset, in degrees, and keeps its
        ' sign.
        Daz = sun0.Azimuth - MoonAzimuthGeo
        ' ArcL at Geo. sunset
        DaLong = Fnw360(MoonLongitudeGeo - SunLong(UTsunsetGeo + DeltaT(ET) / 86400!))
        If DaLong > 180 Then DaLong -= 360.0#
        ' ArcL is the moon–sun separation, from cos ArcL = cos(DaLong)·cos(latitude). For example,
        ' DaLong = 10 with latitude 0 gives ArcL = 10.
        ArcL = ArcCosine(Cosine(DaLong) * Cosine(MoonLatitudeGeo))
        ' ArcV
        ArcV = ArcCosine(Cosine(ArcL) / Cosine(Daz))
        LAGs = (UTmoonset - UTsunset) * 24# * 60#
        ' A very large rise or set value makes an enormous lag, so magnitudes above one million
        ' minutes are shown as 999.
        If Math.Abs(LAGs) > 1000000 Then LAGs = 999

        ' Daz is capped for the threshold polynomial: any |Daz| of 20 or more uses 20. The
        ' required ArcV is 10.3743 at Daz 0, 9.2673 at Daz ±10 and 6.2203 at |Daz| 20 or more. A
        ' |DaLong| above 25 passes regardless of ArcV.
        If Math.Abs(Daz) < 20 Then
            Of1 = Daz
        Else
            Of1 = 20
        End If
        If ArcV > (-0.0097 * Of1 ^ 2 - 0.0137 * Math.Abs(Of1) + 10.3743) Or Math.Abs(DaLong) > 25 Then
            IndianTest = "YES"
        Else
            ' The trailing space keeps both answers three characters wide.
            IndianTest = "NO "
        End If

        ' Ph is the colatitude. dhat is sidereal time at UT less longitude less 90 degrees,
        ' mirrored by Fnw360(-dhat) for a negative elongation (morning moon). Ecl comes from a
        ' spherical-triangle formula in Ph, dhat and a fixed 23.44 degrees, and EclipHorizon = 180
        ' - Ecl is the reported angle between ecliptic and horizon.
        Ph = 90 - TP.nLatitude
        dhat = Fnw360(Sidereal(ET2) - TP.nLongitude - 90)
        If L1 < 0 Then dhat = Fnw360(-dhat)
        Ecl = ArcCosine(-Cosine(23.44) * Cosine(Ph) + Sine(23.44) * Sine(Ph) * Cosine(dhat))
        z1 = ArcSine(Sine(dhat) * Sine(23.44) / Sine(Ecl))
        dKT2 = ArcCosine(Cosine(z1) * Cosine(dhat) + Sine(z1) * Sine(dhat) * Cosine(Ph))
        If dhat > 180 Then dKT2 = 360 - dKT2
        EclipHorizon = 180 - Ecl
        ' KeranA
        Arc = ArcCosine(Sine(sun0.Altitude) * Sine(MoonAltitude) + Cosine(sun0.Altitude) * Cosine(MoonAltitude) * Cosine(Daz))
        dKT4 = Sine(-Daz) * Cosine(sun0.Altitude) / Sine(Arc)
        If dKT4 > -1 And dKT4 < 1 Then MoonKerenA = ArcSine(dKT4) Else MoonKerenA = 999

        ' KR is the moonset–sunset gap in days, passed through Fnw1 and scaled so that one day is
        ' 360 degrees. A 48-minute gap is 0.0333 day, which gives 12 degrees.
        KR = Fnw1(UTmoonset - UTsunset) * 360
        UTvision0 = UTvision + DeltaT(ET2) / 86400!

        ' Sight takes the moon's longitude at ET, the signed elongation and KR.
        sSight = Sight(MoonLongitude0, L1, KR)
        ' % illuminae
        Kp = ArcCosine(Cosine(L1) * Cosine(MoonLatitude0))
        Light = (1 - Cosine(Kp)) / 2 * 100
    End Sub

    ''' <summary>
    ''' Returns one of three Hebrew messages: the moon will be seen in the evening (L1 &gt; 0), in
    ''' the morning (L1 &lt; 0), or will not be seen. j is |L1|. When Lm is between 90 and 270, j ≤
    ''' 10 means no and j &gt; 24 means yes outright; otherwise j &lt; 9 means no.
    ''' </summary>
    Public Function Sight(ByVal Lm As Double, ByVal L1 As Double, ByVal KR As Double) As String
        Dim j As Single
        Sight = ""
        j = Math.Abs(L1)
        If Lm < 270 And Lm > 90 Then
            If j <= 10 Then GoTo no
            If j > 24 Then GoTo yes
        Else
            If j < 9 Then GoTo no
        End If

        ' After the elongation tests, KR ≤ 9 means no, and KR up to 14 needs Int(j) + KR > 22. For
        ' example, j = 12.7 with KR = 11 gives 12 + 11 = 23, so yes. Any larger KR means yes.
        If KR <= 9 Then GoTo no
        If KR <= 14 Then
            If Int(j) + KR > 22 Then GoTo yes
            GoTo no
        End If
yes:
        ' L1 = 0 never reaches here, because j = 0 fails both the j ≤ 10 and j < 9 tests. The
        ' initial "" is therefore never returned.
        If L1 > 0 Then Sight = "הירח יראה בערב"
        If L1 < 0 Then Sight = "הירח יראה בבוקר"
        Exit Function
no:
        Sight = "הירח לא יראה"
    End Function

    'function to find the angle between Moon and Sun
    Public Function PostionAngle(ByVal RaMoon As Double, ByVal DeMoon As Double, ByVal RaSun As Double, ByVal DeSun As Double) As Double
        ' Intermediates are Single, so about seven significant digits survive. Atan2 keeps the
        ' quadrant, and RadToDeg converts the angle to degrees.
        Dim dKb2, dKb1 As Single
        dKb1 = Cosine(DeSun) * Sine(RaSun - RaMoon)
        dKb2 = Cosine(DeMoon) * Sine(DeSun) - Sine(DeMoon) * Cosine(DeSun) * Cosine(RaSun - RaMoon)
        PostionAngle = RadToDeg(Math.Atan2(dKb1, dKb2))
    End Function

    'Returns a data-Table with data of the sun & moon, in the pointed instant, for the pointed place
    Public Function DataCurrentMoonAndSunData(ByVal NJD As Double, ByVal TP As CSS.PlaceProperties, ByRef ListStr() As String, ByVal CheckedList() As Boolean, ByVal InterfaceLang As Byte) As DataTable
        Dim dReturn As New DataTable
        Dim str1, str2, str3, str4, str5 As String
        Dim Y1 As String
        Dim dis As Integer = 0
        Dim dKT, dKLp, dKM, dKMp, dKD, dKF, dKE As Double
        Dim MoonLongitude1, MoonLatitude0, MoonRightAscension0, MoonDeclination0, MoonAzimuth As Double
        Dim UTsunsetGeo, UTsunriseGeo, ArcV, Daz, ArcL, LAGs, MoonKerenA, EclipHorizon, RealMolad As Double
        Dim UTmoonset, UTsunset, UTsunrise, UTmoonrise, UTvision, KR, L1 As Double
        Dim Light As Single
        Dim IndianTest, sSight As String
        Dim GeoMoonAltitude, MoonParallax1, MoonRefraction, MoonAltitude As Double
        Dim Hsun As CSS.StarData
        Dim Hd As CSS.Hebrew_Date

        ' NJD1 is NJD in ephemeris time. Position routines take NJD1, while the date, zone-time
        ' and rise/set helpers take NJD.
        Dim NJD1 As Double = NJD + DeltaT(NJD) / 86400!
        ' Mean longitudes
        Moon_Lp_M_Mp_D_f_E(NJD1, dKT, dKLp, dKM, dKMp, dKD, dKF, dKE)
        Dim MoonLongitude2 As Double = dKLp
        ' This is the sun's mean longitude in the same T returned above. It is later shown with
        ' the moon's mean longitude and their difference, which is not wrapped and can be
        ' negative.
        Dim LSun As Double = Fnw360(280.46645 + 36000.76983 * dKT + 0.0003032 * dKT * dKT)
        Hd = ModHebDate.JdToHebDate(NJD, TP.nTimeZone + TP.nSummer)
        ' Only InterfaceLang 1 (Hebrew) and 0 (English) set a table name; any other value leaves
        ' the DataTable's default name.
        Select Case InterfaceLang
            Case 1
                dReturn.TableName = "נתוני השמש  והירח ל" & TP.HebName & " " & StringsFunctions.Gim(Hd.Day, True) & " " & ModHebDate.HebMonthNameHeb(Hd.Year, Hd.Month, False) & " " & StringsFunctions.Gim(Hd.Year, True)
            Case 0
                dReturn.TableName = "Sun & Moon Data for " & TP.EngName & " " & Hd.Day.ToString & "/" & ModHebDate.HebMonthNameFrench(Hd.Year, Hd.Month) & "/" & Hd.Year.ToString
        End Select

        IndianTest = ""
        sSight = ""
        ' One call fills every moon and sun quantity for NJD1 at TP, with Hsun receiving the sun's
        ' data at that instant.
        MoonAndSunData(NJD1, MoonLongitude1, MoonLatitude0, MoonRightAscension0, MoonDeclination0, MoonAzimuth, UTsunsetGeo, UTsunriseGeo, ArcV, Daz, ArcL, LAGs, MoonKerenA, EclipHorizon, RealMolad, UTmoonset, UTsunset, UTsunrise, UTmoonrise, UTvision, KR, L1, Light, IndianTest, sSight, GeoMoonAltitude, MoonParallax1, MoonRefraction, MoonAltitude, Hsun, TP)

        ' When the moon and sun are within 1.5 degrees of geocentric altitude, the moon's
        ' topocentric altitude is rebuilt with the sun's refraction in place of the moon's.
        If Math.Abs(GeoMoonAltitude - Hsun.GeoAltitude) < 1.5 Then MoonAltitude = GeoMoonAltitude + MoonParallax1 + Hsun.Refraction
        Dim ts As Single = 0.000001
        ' The moon's speed comes from a forward difference over 1e-6 day, giving degrees per day.
        Dim Vmoon1 As Double = (MoonLongitude(NJD1 + ts) - MoonLongitude1) / ts
        ' Noon is the sun's transit on NJD's day at TP, shown in the Midday row.
        Dim Noon As Double = ModAstroFunction.Transit_JD(NJD, TP, "Sun", False)

        dReturn.Columns.Add("N")
        dReturn.Columns.Add("Content")
        dReturn.Columns.Add("Num1")
        dReturn.Columns.Add("Num2")
        dReturn.Columns.Add("תוכן")

        ' Each block sets the strings for one row and then calls SSS, which clears all four
        ' strings. A row therefore shows only the fields set since the previous call, and the
        ' order of the calls fixes each row's index in ListStr and CheckedList.
        str4 = "יום בשבוע"
        str2 = WeekdayName(JdToDay(NJD, TP.nTimeZone + TP.nSummer))
        str3 = WeekdayName(JdToDay(NJD, TP.nTimeZone + TP.nSummer), True)
        str1 = "Week Day"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        str4 = "תאריך עברי"
        Y1 = StringsFunctions.Gim(Hd.Year, True)
        ' Y1 without its first two characters serves as the short year in the Hebrew date.
        str2 = StringsFunctions.Gim(Hd.Day, True) & " " & ModHebDate.HebMonthNameHeb(Hd.Year, Hd.Month, False) & " " & Y1.Substring(2, Y1.Length - 2)
        str1 = "Hebrew Date"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        str4 = "תאריך לועזי"
        str2 = Ldate(NJD, TP.nTimeZone, CShort(TP.nSummer), "dd/mmm/yyyy")
        str1 = "Civil Date"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        str4 = "זמן אזורי"
        str3 = JdToZman(NJD, TP, "Time/24h with seconds", 0, "אשכנז", "", "Closest")
        str1 = "Zone Time"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        ' Five decimals of a Julian day resolve 1e-5 day, which is 0.864 seconds.
        str5 = "#########0.00000"
        str4 = "יום יוליאני"
        str3 = Format(NJD, str5)
        str1 = "JD = Julian Day"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        str4 = "דלתא T"
        ' DeltaT is in seconds; dividing by 86400 gives the same offset in days, the amount that
        ' separates NJD1 from NJD.
        str2 = Format(DeltaT(NJD), "##0.0") + " Seconds"
        str3 = Format(DeltaT(NJD) / 86400!, str5)
        str1 = "delta T"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        str4 = "יום יוליאני אפימרי"
        str3 = Format(NJD1, str5)
        str1 = "JDE = Julian Ephemeris Day"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        str4 = "אורך השמש -גאוצנטרי"
        str2 = DecimalToMinSec(SunLong(NJD1))
        str3 = Format(SunLong(NJD1), "##0.0000")
        str1 = "Sun - geocentric longitude "
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        str4 = "אורך הירח -גאוצנטרי"
        str2 = DecimalToMinSec(MoonLongitude1)
        str3 = Format(MoonLongitude1, "##0.0000")
        str1 = "Moon - geocentric longitude"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        ' MOON SPEED DEG/DAY
        str4 = "מהירות הירח ביממה"
        str2 = ""
        str3 = Format(Vmoon1, "##0.00")
        str1 = "Moon speed (Deg. - day"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        str4 = "רוחב השמש -גאוצנטרי"
        ' The sun's geocentric latitude is shown as a fixed zero; none is computed.
        str2 = DecimalToMinSec(0)
        str3 = Format(0, "#0.0000")
        str1 = "Sun - geocentric latitude"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        str4 = "רוחב הירח -גאוצנטרי"
        str2 = DecimalToMinSec(MoonLatitude0)
        str3 = Format(MoonLatitude0, "#0.0000")
        str1 = "Moon - geocentric latitude"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        ' SunRightAscension       ========================
        str4 = "עלייה ישרה-שמש"
        str2 = DecimalToMinSec(Hsun.RightAscension)
        str3 = Format(Hsun.RightAscension, "##0.000")
        str1 = "Sun - right ascension - RA"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        ' MoonRightAscension       ========================
        str4 = "עלייה ישרה-ירח"
        str2 = DecimalToMinSec(MoonRightAscension0)
        str3 = Format(MoonRightAscension0, "##0.000")
        str1 = "Moon - right ascension - RA"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        ' SunDeclination       ========================
        str4 = "נטייה-שמש"
        str2 = DecimalToMinSec(Hsun.Declination)
        str3 = Format(Hsun.Declination, "##0.000")
        str1 = "Sun - declination"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        ' MoonDeclination       ========================
        str4 = "נטייה-ירח"
        str2 = DecimalToMinSec(MoonDeclination0)
        str3 = Format(MoonDeclination0, "##0.000")
        str1 = "Moon - declination"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        ' SunAltitudeGeo       ========================
        str4 = "רום גאוצנטרי-שמש"
        str2 = DecimalToMinSec(Hsun.GeoAltitude)
        str3 = Format(Hsun.GeoAltitude, "00.000")
        str1 = "Geo. Sun altitude"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        ' SunParallax       ========================
        str4 = "פרלקס-שמש"
        str2 = DecimalToMinSec(Hsun.Parallax)
        str3 = Format(Hsun.Parallax, "0.000")
        str1 = "Sun parallax"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        ' Sun Refraction       ========================
        str4 = "רפרקציה-שמש"
        str2 = DecimalToMinSec(Hsun.Refraction)
        str3 = Format(Hsun.Refraction, "0.000")
        str1 = "Sun refraction"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        ' SunAltitude       ========================
        str4 = "רום טופוצנטרי-שמש"
        str2 = DecimalToMinSec(Hsun.Altitude)
        str3 = Format(Hsun.Altitude, "###.000")
        str1 = "Topocentric Sun altitude"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        ' SunAzimuth       ========================
        str4 = "אזימוט השמש"
        str2 = DecimalToMinSec(Hsun.Azimuth)
        str3 = Format(Hsun.Azimuth, "##0.000")
        str1 = "Sun azimuth"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        ' Midday
        str4 = "חצות היום"
        str3 = JdToZman(Noon, TP, "Time/24h with seconds", 0, "אשכנז", "", "Closest")
        str1 = "Midday"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        ' Geocentric Moon altitude       ========================
        str4 = "רום גאוצנטרי-ירח"
        str2 = DecimalToMinSec(GeoMoonAltitude)
        str3 = Format(GeoMoonAltitude, "##0.000")
        str1 = "Geo. Moon altitude"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        ' MoonParallax       ========================
        str4 = "פרלקס-ירח"
        str2 = DecimalToMinSec(MoonParallax1)
        str3 = Format(MoonParallax1, "0.000")
        str1 = "Moon parallax"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        ' MoonRefraction       ========================
        str4 = "רפרקציה-ירח"
        str2 = DecimalToMinSec(MoonRefraction)
        str3 = Format(MoonRefraction, "0.000")
        str1 = "Moon refraction"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        ' MoonAltitude       ========================
        str4 = "רום טופוצנטרי-ירח"
        str2 = DecimalToMinSec(MoonAltitude)
        str3 = Format(MoonAltitude, "##0.000")
        str1 = "Topocentric Moon altitude"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        ' MoonAzimuth       ========================
        str4 = "אזימוט הירח"
        str2 = DecimalToMinSec(MoonAzimuth)
        str3 = Format(MoonAzimuth, "##0.000")
        str1 = "Moon azimuth"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        ' Geometric sunset
        str4 = "שקיעה גאומטרית של החמה"
        str3 = JdToZman(UTsunsetGeo, TP, "Time/24h with seconds", 0, "אשכנז", "", "Closest")
        str1 = "Geometric Sunset"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        str4 = "קשת הראייה האנכית הגאומטרית"
        str3 = Format(ArcV, "##0.0")
        str1 = "ArcV at Geo. Sunset"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        str4 = "הפרש האזימוטים בשקיעה"
        str3 = Format(Daz, "##0.0")
        str1 = "Daz at Geo. Sunset"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        str4 = "קשת האור בשקיעה הגאומטרית"
        str3 = Format(ArcL, "##0.0")
        str1 = "ArcL at Geo. Sunset"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        str4 = "הקריטריון ההודי"
        ' The test result is shown only for ArcL strictly between 0 and 50 degrees; otherwise the
        ' cell shows "---".
        If ArcL > 0 And ArcL < 50 Then
            str3 = IndianTest
        Else
            str3 = "---"
        End If
        str1 = "Indian Test"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        ' Place Name       ========================
        str4 = "שם המקום"
        str3 = TP.HebName
        str1 = "Select Place Name"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        ' Geographic longitude
        str4 = "מעלת האורך"
        str3 = Format(TP.nLongitude, "###0.000")
        str1 = "Geographic longitude"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        ' Geographic latitude
        str4 = "מעלת הרוחב"
        str3 = Format(TP.nLatitude, "###0.000")
        str1 = "Geographic latitude"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        ' TP.nTimeZone difference       ========================
        str4 = "הפרש השעות מהזמן האוניברסלי"
        str3 = CStr(TP.nTimeZone + TP.nSummer) + " Hours "
        str1 = "Time difference to UT"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        ' Height
        str4 = "גובה מעל האופק במטרים"
        str3 = CStr(TP.iHeight)
        str1 = "Geographic Height above horizon"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        ' MoonAge.(hours)
        str4 = "גיל הירח בשעות"
        ' NJD1 minus DeltaT is back in UT, and RealMolad is also in UT. For example, 1.5 days
        ' after conjunction shows as 36.00 hours.
        str3 = Format(24 * (NJD1 - RealMolad - DeltaT(NJD1) / 86400!), "###.00")
        str1 = "Moon's age - hours"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        ' Moon illuminae in %
        str4 = "אחוז תאורה"
        str3 = Format(Light, "###.00") + "%"
        str1 = "Moon - illuminated fraction of disk"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        str4 = "זווית קרני הירח  מקו הרום "
        ' The horn angle is shown with its sign reversed, so a 999 sentinel appears as -999.
        str3 = Format(-MoonKerenA, "###")
        str1 = "Moon - Horn Angle"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        str4 = "זווית אופק-מילקה"
        str3 = Format(EclipHorizon, "###.00")
        str1 = "Angle between ecliptic and horizon "
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        str4 = "אורך ראשון גאוצנטרי"
        str2 = DecimalToMinSec(L1)
        str3 = Format(L1, "###.0000")
        str1 = "Elongation on ecliptic"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        str4 = "קשת הראיה"
        str2 = ""
        str3 = Format(KR, "###.0000")
        str1 = "KR"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        str4 = "אורך ראשון + קשת הראיה"
        ' Sight compares Int(|L1|) + KR with 22; this row adds the signed L1 instead.
        str2 = DecimalToMinSec(L1 + KR)
        str3 = Format(L1 + KR, "###.0000")
        str1 = "L1 + KR"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        str3 = Format(LAGs, "##0.0 minutes")
        str1 = "LAG"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        str4 = "מרחק ארץ-שמש"
        str3 = Format(SunEarthDistance(NJD1), "###,###,###.0 km")
        str1 = "Sun - distance from Earth"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        str4 = "מרחק ארץ-ירח"
        ' The distance comes from MoonDistance at NJD1 and uses its one-entry cache.
        str3 = Format(MoonDistance(NJD1), "###,###,###.0 km ")
        str1 = "Moon - distance from Earth"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        str4 = "זריחת השמש"
        str3 = JdToZman(UTsunrise, TP, "Time/24h with seconds", 0, "אשכנז", "", "Closest")
        str1 = "Sunrise"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        str4 = "זריחת הירח"
        str2 = ""
        str3 = JdToZman(UTmoonrise, TP, "Time/24h with seconds", 0, "אשכנז", "", "Closest")
        str1 = "Moon rise"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        str4 = "שקיעת השמש"
        str3 = JdToZman(UTsunset, TP, "Time/24h with seconds", 0, "אשכנז", "", "Closest")
        str1 = "Sunset"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        str4 = "הזמן המיטבי"
        str3 = JdToZman(UTvision, TP, "Time/24h with seconds", 0, "אשכנז", "", "Closest")
        str1 = "best time (for first sighting of  the New Moon)"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        str4 = "שקיעת הירח"
        str3 = JdToZman(UTmoonset, TP, "Time/24h with seconds", 0, "אשכנז", "", "Closest")
        str1 = "Moonset"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        ' Mean longitudes
        str3 = Format(LSun, "###.0000")
        str1 = "Sun mean longitude"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        str3 = Format(MoonLongitude2, "###.0000")
        str1 = "Moon mean longitude"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        str3 = Format(MoonLongitude2 - LSun, "###.0000")
        str1 = "mean elongation on ecliptic"
        SSS(dis, str4, str2, str3, str1, dReturn, CheckedList, ListStr)

        Return dReturn
    End Function

    'Returns a data-Table with the first sightings of the new moon for each month of the pointed Hebrew year, for the pointed place
    Public Function DataNewViews(ByVal Hyear As Short, ByVal TP As CSS.PlaceProperties, ByVal InterfaceLang As Byte) As DataTable
        Dim dReturn As New DataTable

        Select Case InterfaceLang
            Case 1
                dReturn.TableName = "הראיות הראשונות לשנת " & StringsFunctions.Gim(Hyear, True) & ". בזמן הזה ר''ח אינם נקבעים לפי הראייה, אלא לפי הלוח הקבוע!"
            Case 0
                dReturn.TableName = "First Sightings at best time acc to Rambam, in indicated Hebrew year"
        End Select

        dReturn.Columns.Add("חודש")
        dReturn.Columns.Add("תאריך" & vbCrLf & "לועזי")
        dReturn.Columns.Add("שעה")
        dReturn.Columns.Add("תאריך" & vbCrLf & "עברי")
        dReturn.Columns.Add("יום" & vbCrLf & "בשבוע")

        dReturn.Columns.Add("האורך" & vbCrLf & "הראשון")
        dReturn.Columns.Add("קשת" & vbCrLf & "הראייה" & vbCrLf & "במעלות")
        dReturn.Columns.Add("סכום" & vbCrLf & "א״ר" & vbCrLf & "ק״ר")
        dReturn.Columns.Add("גיל" & vbCrLf & "הירח" & vbCrLf & "בשעות")
        dReturn.Columns.Add("זווית" & vbCrLf & "אופק" & vbCrLf & "מילקה")
        dReturn.Columns.Add("זווית" & vbCrLf & "קרני" & vbCrLf & "הירח")

        dReturn.Columns.Add("אחוז" & vbCrLf & "תאורה")
        dReturn.Columns.Add("אזימוט" & vbCrLf & "השמש" & vbCrLf & "מהצפון")
        dReturn.Columns.Add("אזימוט" & vbCrLf & "הירח" & vbCrLf & "מהצפון")

        dReturn.Columns.Add("רום" & vbCrLf & "השמש" & vbCrLf & "טופוצ'")
        dReturn.Columns.Add("רום" & vbCrLf & "הירח" & vbCrLf & "טופוצ'")
        dReturn.Columns.Add("אורך" & vbCrLf & "השמש")
        dReturn.Columns.Add("אורך" & vbCrLf & "הירח")

        dReturn.Columns.Add("Arc" & vbCrLf & "V")
        dReturn.Columns.Add("Daz")
        dReturn.Columns.Add("Arc" & vbCrLf & "L")
        dReturn.Columns.Add("Ind." & vbCrLf & "test")
        Dim Imc As Short
        For Imc = 1 To HebMonthsCount(Hyear)
            ' The empty row must exist before DataOneNewMoon runs, because that routine writes
            ' into DT.Rows(Imc - 1). Row count and month number must stay in step.
            dReturn.Rows.Add()
            DataOneNewMoon(Hyear, Imc, dReturn, TP)
        Next Imc

        Return dReturn
    End Function

    'Returns a data-Table with data of the best time to see the new moon, in the pointed month, for the pointed place
    Public Function DataBetterView(ByVal Hyear As Short, ByVal Hmonth As Short, ByVal TP As CSS.PlaceProperties, ByVal InterfaceLang As Byte) As DataTable
        Dim dReturn As New DataTable

        Select Case InterfaceLang
            Case 1
                dReturn.TableName = "הזמן המיטבי " & "בחודש  " & HebMonthNameHeb(Hyear, Hmonth, False) & " " & StringsFunctions.Gim(Hyear, True) & " ל" & TP.HebName
            Case 0
                dReturn.TableName = "Best view new moon  " & HebMonthNameFrench(Hyear, Hmonth) & " " & Hyear.ToString & " ל" & TP.EngName
        End Select

        Dim UTvision, L1, KR, RealMolad As Double
        Dim Light As Single
        Dim SunAzimuth, MoonAzimuth, SunAltitude, MoonAltitude, Lsun, Lmoon, MoonLatitude0, ArcV, Daz, ArcL As Double
        ' These are declared Object while DataOneNewMoonData takes ByRef Single. VB converts them
        ' for the call and copies the Single result back afterwards.
        Dim EclipHorizon As Object = 0
        Dim MoonKerenA As Object = 0
        Dim IndTest As String = ""

        DataOneNewMoonData(Hmonth, Hyear, UTvision, L1, KR, RealMolad, EclipHorizon, MoonKerenA, Light, SunAzimuth, MoonAzimuth, SunAltitude, MoonAltitude, Lsun, Lmoon, MoonLatitude0, ArcV, Daz, ArcL, IndTest, TP)

        dReturn.Columns.Add(" ")
        dReturn.Columns.Add("  ")
        dReturn.Columns.Add("   ")
        dReturn.Columns.Add("    ")

        dReturn.Rows.Add()
        dReturn.Rows(0)(0) = "תאריך עברי"
        dReturn.Rows(0)(1) = ModHebDate.HebDate(UTvision, TP, 0, True, False, True)
        dReturn.Rows(0)(2) = "תאריך לועזי"
        dReturn.Rows(0)(3) = ModCivilDate.Ldate(UTvision, TP.nTimeZone, CShort(TP.nSummer), "dd/mmm/yyyy")

        dReturn.Rows.Add()
        dReturn.Rows(1)(0) = "יום בשבוע"
        dReturn.Rows(1)(1) = "יום " & ModCivilDate.WeekDayNameLang(ModChangesFunctions.NjdToDay(UTvision, TP), 1)
        dReturn.Rows(1)(2) = "זווית אופק-מילקה"
        dReturn.Rows(1)(3) = Format(EclipHorizon, "###.00")

        dReturn.Rows.Add()
        dReturn.Rows(2)(0) = "הזמן המיטבי לצפיה"
        ' SelDllClock 2 picks the summer offset automatically for the vision instant; any other
        ' value is used directly as the offset added to nTimeZone.
        If modDllPublics.SelDllClock = 2 Then
            TP.nSummer = AutoSummerTime(UTvision, TP)
        Else
            TP.nSummer = modDllPublics.SelDllClock
        End If
        dReturn.Rows(2)(1) = ModCivilDate.JdToTime(UTvision, TP.nTimeZone + TP.nSummer, "HH:mm:ss")
        dReturn.Rows(2)(2) = "גיל הירח בשעות"
        ' UTvision and RealMolad are both in UT, so the difference times 24 is the moon's age in
        ' hours.
        dReturn.Rows(2)(3) = Format(24 * (UTvision - RealMolad), "##0.00")

        dReturn.Rows.Add()
        dReturn.Rows(3)(0) = "קשת הראייה"
        dReturn.Rows(3)(1) = Format(KR, "###0.00")
        dReturn.Rows(3)(2) = "אורך ראשון"
        dReturn.Rows(3)(3) = Format(L1, "###0.00")

        dReturn.Rows.Add()
        dReturn.Rows(4)(0) = "אחוז תאורה"
        dReturn.Rows(4)(1) = Format(Light, "##0.0") & "%"
        dReturn.Rows(4)(2) = "זווית קרני הירח"
        dReturn.Rows(4)(3) = Format(MoonKerenA, "##0.0")

        dReturn.Rows.Add()
        dReturn.Rows(5)(0) = "רום השמש"
        dReturn.Rows(5)(1) = Format(SunAltitude, "##0.00")
        dReturn.Rows(5)(2) = "רום הירח"
        dReturn.Rows(5)(3) = Format(MoonAltitude, "##0.00")

        dReturn.Rows.Add()
        dReturn.Rows(6)(0) = "אזימוט השמש"
        dReturn.Rows(6)(1) = Format(SunAzimuth, "##0.00")
        dReturn.Rows(6)(2) = "אזימוט הירח"
        dReturn.Rows(6)(3) = Format(MoonAzimuth, "##0.00")

        dReturn.Rows.Add()
        dReturn.Rows(7)(0) = "אורך השמש"
        dReturn.Rows(7)(1) = Format(Lsun, "##0.00")
        dReturn.Rows(7)(2) = "אורך הירח"
        dReturn.Rows(7)(3) = Format(Lmoon, "##0.00")

        dReturn.Rows.Add()
        dReturn.Rows(8)(0) = "רוחב השמש"
        dReturn.Rows(8)(1) = 0
        dReturn.Rows(8)(2) = "רוחב הירח"
        dReturn.Rows(8)(3) = Format(MoonLatitude0, "0.00")

        dReturn.Rows.Add()
        dReturn.Rows(9)(0) = "מרחק ארץ-שמש"
        ' Dividing by one million gives millions of kilometres. The moon's value gets up to six
        ' decimals because it is far below one million km.
        dReturn.Rows(9)(1) = Format(SunEarthDistance(UTvision) / 1000000, "###.### m.km")
        dReturn.Rows(9)(2) = "מרחק ארץ-ירח"
        dReturn.Rows(9)(3) = Format(MoonDistance(UTvision) / 1000000, "0.######" & " m.km")

        dReturn.Rows.Add()
        dReturn.Rows(10)(0) = "מעלת האורך"
        dReturn.Rows(10)(1) = Format(TP.nLongitude, "####.000")
        dReturn.Rows(10)(2) = "מעלת הרוחב"
        dReturn.Rows(10)(3) = Format(TP.nLatitude, "####.000")

        dReturn.Rows.Add()
        dReturn.Rows(11)(0) = "הפרש מגריניץ'"
        dReturn.Rows(11)(1) = TP.nTimeZone.ToString & " Hours "
        dReturn.Rows(11)(2) = "גובה המקום"
        dReturn.Rows(11)(3) = TP.iHeight
        Return dReturn
    End Function

    ''' <summary>
    ''' Starts from the conjunction before noon on day 3 of Hebrew month IMonth of year Hy. It tries
    ''' up to four local days for the first one on which Sight reports an evening moon at the best
    ''' time, then fills the ByRef outputs for that time.
    ''' </summary>
    Public Sub DataOneNewMoonData(ByVal IMonth As Integer, ByVal Hy As Integer, ByRef UTvision As Double, ByRef L1 As Double, ByRef KR As Double, ByRef RealMolad As Double, ByRef EclipHorizon As Single, ByRef MoonKerenA As Single, ByRef Light As Single, ByRef SunAzimuth As Double, ByRef MoonAzimuth As Double, ByRef SunAltitude As Double, ByRef MoonAltitude As Double, ByRef Lsun As Double, ByRef Lmoon As Double, ByRef MoonLatitude0 As Double, ByRef ArcV As Double, ByRef Daz As Double, ByRef ArcL As Double, ByRef IndTest As String, ByVal TP As CSS.PlaceProperties)
        Dim UTvision3 As Double
        Dim Hr As Double
        Dim Dy, Mo, Yr As Integer
        Dim dkkEnd As Integer = 3

        Dim dhDejm As CSS.Hebrew_Date
        ' The Hebrew date routines take Short, so Hy and IMonth must fit in that range.
        dhDejm = ModHebDate.HebrewDate(CShort(Hy), CShort(IMonth), CShort(dkkEnd), 12.0#)

        Dim ET1 As Double = ModHebDate.HebDateToJd(dhDejm, TP.nTimeZone)

        ' Molad from that instant returns the preceding conjunction in ET; subtracting DeltaT puts
        ' it in UT.
        RealMolad = Molad(ET1, "Molad") - ModAstroFunction.DeltaT(ET1) / 86400!
        Dim NJD As Double
        Dim UTsunset, UTmoonset As Double
        Dim DayShift As Short
        Dim Hmd As Short
        Dim str0, str3, str5, sStr As String
        Dim Hdg, Hdg1, Hdg2, Hdg3 As CSS.Hebrew_Date
        Dim D11 As Short
        Dim MoonParallax1, MoonLatitude1, Kp As Double
        Dim MoonLongitudeGeo, MoonRightAscensionGeo, MoonDeclinationGeo, GeoMoonAltitude, MoonParallaxGeo, MoonRefractionGeo As Double
        Dim dSunRightAscension0, dSunDeclination0, dSH As Double
        Dim tr, Ph As Single
        Dim Of1, Sid, Ecl, z1, dKT1, ArcNV, KerenSin As Double

        ' The molad in UT becomes a local civil date and then the JD of 12:00 local on that date,
        ' which is the starting day for the search.
        ModCivilDate.NJDTLD(RealMolad, TP.nTimeZone, CShort(TP.nSummer), Yr, Mo, Dy, Hr)
        ModCivilDate.LDTNJD(NJD, TP.nTimeZone, CShort(TP.nSummer), Yr, Mo, Dy, 12)

        ' D11 counts days after the molad's date. The inner While can also advance it, so the For
        ' loop may end after fewer than four tries.
        For D11 = 0 To 3
            While True
                ' Sunset &  Moonset Synodic ( Geocentric)
                MoonParallax1 = 0.7275 * MoonParallax(NJD + D11, TP) - 0.5667
                Hdg = ModHebDate.JdToHebDate(NJD + D11, TP.nTimeZone)
                ' After Hebrew day 25 the moonset search starts one day earlier (DayShift -1),
                ' while the sunset search always uses the day itself.
                If Hdg.Day > 25 Then
                    DayShift = -1
                Else
                    DayShift = 0
                End If
                UTmoonset = Set_Rise_JD(NJD + D11 + DayShift, TP, "Moon", CSng(MoonParallax1), "Setting", "Nearest")
                UTsunset = Set_Rise_JD(NJD + D11, TP, "Sun", -0.833!, "Setting", "Nearest")

                str0 = JdToTime(UTsunset, TP.nTimeZone, "HH:mm:ss") + " " + Ldate(UTsunset, TP.nTimeZone, 0, "dd/mmm/yyyy")
                Hdg1 = ModHebDate.JdToHebDate(UTsunset, TP.nTimeZone)
                str3 = JdToTime(UTmoonset, TP.nTimeZone, "HH:mm:ss") + " " + Ldate(UTmoonset, TP.nTimeZone, 0, "dd/mmm/yyyy")
                Hdg2 = ModHebDate.JdToHebDate(UTmoonset, TP.nTimeZone)

                ' A rise/set result above 1e50 means no event. The Sub returns at once, and any
                ' output not yet assigned keeps its incoming value.
                If UTmoonset > 1.0E+50 Or UTsunset > 1.0E+50 Then
                    Exit Sub
                End If
                ' A moonset before sunset leaves no moon after sunset, so the same day loop
                ' retries one day later.
                If UTmoonset < UTsunset Then D11 = D11 + 1 Else Exit While
            End While
            ' The best time is 4/9 of the way from sunset to moonset, without the 0 to 120 minute
            ' limit used in MoonAndSunData.
            UTvision = UTsunset + (UTmoonset - UTsunset) * 4 / 9
            str5 = JdToTime(UTvision, TP.nTimeZone, "HH:mm:ss")
            Hdg3 = ModHebDate.JdToHebDate(UTvision, TP.nTimeZone)

            KR = Fnw1(UTmoonset - UTsunset) * 360
            ' UTvision3 is the best time in ephemeris time and is used for every position call
            ' below. UTvision stays in UT for display.
            UTvision3 = UTvision + DeltaT(UTvision) / 86400!

            Hmd = JdToDay(UTvision, TP.nTimeZone + TP.nSummer)

            Lsun = SunLong(UTvision3)
            Lmoon = MoonLongitude(UTvision3)
            MoonLatitude1 = MoonLatitude(UTvision3)
            L1 = Fnw360(Lmoon - Lsun)
            If L1 > 180 Then L1 -= 360.0#

            sStr = Sight(Lmoon, L1, KR)

            Kp = ArcCosine(Cosine(L1) * Cosine(MoonLatitude1))
            Light = (1 - Cosine(Kp)) / 2 * 100
            ' Only an evening result ends the search, and the horizon values are computed only for
            ' that day. If no day qualifies, altitudes, azimuths, ArcV, Daz, ArcL, IndTest,
            ' EclipHorizon and MoonKerenA keep their incoming values.
            If sStr = "הירח יראה בערב" Then
                MoonData(UTvision3, MoonLongitudeGeo, MoonLatitude0, MoonRightAscensionGeo, MoonDeclinationGeo, GeoMoonAltitude, MoonParallaxGeo, MoonRefractionGeo, MoonAltitude, MoonAzimuth, TP)

                ' Sun position
                dSunRightAscension0 = SunRightAscension(UTvision3)
                dSunDeclination0 = SunDeclination(UTvision3)
                dSH = Sidereal(UTvision3 - DeltaT(UTvision3) / 86400!) - dSunRightAscension0 - TP.nLongitude
                SunAltitude = ModAstroFunction.Altitude(dSH, dSunDeclination0, TP.nLatitude)
                SunAzimuth = ModAstroFunction.Azimuth(dSH, dSunDeclination0, TP.nLatitude)

                ' Here ArcV and Daz are taken at the best time from the topocentric moon altitude
                ' and the sun altitude, and ArcL follows from them. MoonAndSunData instead derives
                ' ArcV from ArcL at geometric sunset.
                ArcV = MoonAltitude - SunAltitude
                Daz = SunAzimuth - MoonAzimuth
                ArcL = ArcCosine(Cosine(Daz) * Cosine(ArcV))
                tr = (UTmoonset - UTsunset) * 24.0# * 60.0#
                If Math.Abs(tr) > 1000000 Then tr = 999
                If Math.Abs(Daz) < 20 Then
                    Of1 = Daz
                Else
                    Of1 = 20
                End If
                ' The threshold polynomial is the same as in MoonAndSunData, with |L1| > 25 as the
                ' alternative pass.
                If ArcV > (-0.0097 * Of1 ^ 2 - 0.0137 * Math.Abs(Of1) + 10.3743) Or Math.Abs(L1) > 25 Then
                    IndTest = "YES"
                Else
                    IndTest = "NO "
                End If

                Ph = 90 - TP.nLatitude
                ' Sidereal takes UTvision in UT, as MoonAndSunData does with ET2.
                Sid = Fnw360(Sidereal(UTvision) - TP.nLongitude - 90.0#)
                If L1 < 0 Then Sid = Fnw360(-Sid)
                Ecl = ArcCosine(-Cosine(23.44) * Cosine(Ph) + Sine(23.44) * Sine(Ph) * Cosine(Sid))
                z1 = ArcSine(Sine(Sid) * Sine(23.44) / Sine(Ecl))
                dKT1 = ArcCosine(Cosine(z1) * Cosine(Sid) + Sine(z1) * Sine(Sid) * Cosine(Ph))
                If Sid > 180 Then dKT1 = 360 - dKT1
                EclipHorizon = 180 - Ecl

                'ArcKeranA
                ArcNV = ArcCosine(Sine(SunAltitude) * Sine(MoonAltitude) + Cosine(SunAltitude) * Cosine(MoonAltitude) * Cosine(Daz))
                KerenSin = Sine(-Daz) * Cosine(SunAltitude) / Sine(ArcNV)
                If KerenSin > -1 And KerenSin < 1 Then
                    ' The horn angle is stored already negated, matching the sign that
                    ' DataCurrentMoonAndSunData produces by negating at display.
                    MoonKerenA = -ArcSine(KerenSin)
                Else
                    MoonKerenA = 999
                End If
                ' Leaving the For here keeps the outputs of the first evening sighting found.
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes one month's results into DT.Rows(IMonth - 1), which must already exist with at least
    ''' 22 columns, as DataNewViews prepares them.
    ''' </summary>
    Public Sub DataOneNewMoon(ByVal Hyear As Integer, ByVal IMonth As Integer, ByRef DT As DataTable, ByVal TP As CSS.PlaceProperties)
        Dim UTvision As Double
        Dim L1 As Double
        Dim KR As Double
        Dim RealMolad As Double
        Dim EclipHorizon As Object = 0
        Dim MoonKerenA As Object = 0
        Dim Light As Single
        Dim SunAzimuth, MoonAzimuth, SunAltitude, MoonAltitude, Lsun, Lmoon, MoonLatitude0, ArcV, Daz, ArcL As Double
        Dim IndTest As String = ""

        DataOneNewMoonData(IMonth, Hyear, UTvision, L1, KR, RealMolad, EclipHorizon, MoonKerenA, Light, SunAzimuth, MoonAzimuth, SunAltitude, MoonAltitude, Lsun, Lmoon, MoonLatitude0, ArcV, Daz, ArcL, IndTest, TP)

        Dim iCnt As Short
        With DT.Rows(IMonth - 1)
            For iCnt = 0 To 21
                .Item(iCnt) = ""
            Next

            ' The summer offset for display is chosen per row, from that month's own best time,
            ' when SelDllClock is 2.
            If modDllPublics.SelDllClock = 2 Then
                TP.nSummer = AutoSummerTime(UTvision, TP)
            Else
                TP.nSummer = modDllPublics.SelDllClock
            End If
            .Item(0) = " " & ModHebDate.HebMonthNameHeb(Hyear, IMonth, False)
            .Item(1) = ModCivilDate.Ldate(UTvision, TP.nTimeZone, CShort(TP.nSummer), "xxx")
            .Item(2) = JdToLongTime(UTvision, TP.nTimeZone + TP.nSummer)
            .Item(3) = JdToZman(UTvision, TP, "Hebrew/Day && Month", 0, "אשכנז", "", "Closest")
            .Item(4) = WeekDayNameLang(JdToDay(UTvision, TP.nTimeZone + TP.nSummer), 1)
            .Item(5) = Format(L1, "###0.00")
            .Item(6) = Format(KR, "###0.00")
            .Item(7) = Format(KR + L1, "###0.00")
            ' Both times are in UT, so 1.25 days after the molad shows as 30.00 hours.
            .Item(8) = Format(24 * (UTvision - RealMolad), "##0.00")
            .Item(9) = Format(EclipHorizon, "##0.00")
            .Item(10) = Format(MoonKerenA, "##0.00")
            .Item(11) = Format(Light, "##0.00")
            .Item(12) = Format(SunAzimuth, "##0.00")
            .Item(13) = Format(MoonAzimuth, "##0.00")
            .Item(14) = Format(SunAltitude, "##0.00")
            .Item(15) = Format(MoonAltitude, "##0.00")
            .Item(16) = Format(Lsun, "##0.00")
            .Item(17) = Format(Lmoon, "##0.00")
            .Item(18) = Format(ArcV, "##0.00")
            .Item(19) = Format(Daz, "##0.00")
            .Item(20) = Format(ArcL, "##0.00")
            .Item(21) = IndTest
        End With
    End Sub

    ''' <summary>
    ''' Appends a report row only when CheckedList(Index) is True. Column 0 gets the running count
    ''' of rows actually added, column 1 the English label, columns 2 and 3 the values, and column 4
    ''' the Hebrew label. ListStr(Index) always receives the English label, and Index and the four
    ''' strings are updated through ByRef.
    ''' </summary>
    Public Sub SSS(ByRef Index As Short, ByRef col1 As String, ByRef col2 As String, ByRef col3 As String, ByRef col4 As String, ByRef DT As DataTable, ByVal CheckedList() As Boolean, ByRef ListStr() As String)
        Static iCSheet As Integer
        ' iCSheet is Static and resets only when Index is 0. Each report must start at Index 0 on
        ' an empty table, or DT.Rows(iCSheet) points at the wrong row.
        If Index = 0 Then iCSheet = 0
        ListStr(Index) = col4
        If CheckedList(Index) = True Then
            DT.Rows.Add()
            DT.Rows(iCSheet)(0) = iCSheet
            DT.Rows(iCSheet)(1) = col4
            DT.Rows(iCSheet)(2) = col2
            DT.Rows(iCSheet)(3) = col3
            DT.Rows(iCSheet)(4) = col1
            iCSheet += 1
        End If
        Index += 1
        col1 = ""
        col2 = ""
        col3 = ""
        col4 = ""
    End Sub

    ''' <summary>
    ''' Formats an angle in degrees as a sign, degrees, the degree sign, two-digit minutes, an
    ''' apostrophe, two-digit seconds and a double quote. d is Object, so the comparison and
    ''' arithmetic are late-bound.
    ''' </summary>
    Public Function DecimalToMinSec(ByVal d As Object) As String
        Dim s As String = " "
        Dim d1 As String
        Dim aBy As Short
        Dim aMin As Single
        Dim Bmin As Short
        Dim str1, sSec As String
        Dim Dstr As Short

        If d < 0 Then
            d = -d
            s = "-"
        End If

        ' The value is split into whole degrees, then minutes held as a Single, then seconds
        ' rounded by CInt, which rounds halves to even.
        aBy = Int(d)
        aMin = 60.0 * (d - Int(d))
        Bmin = Int(aMin)
        Dstr = CInt(60.0 * (aMin - Bmin))
        ' Rounding can produce 60 seconds, which carry into minutes, and 60 minutes then carry
        ' into degrees. For example, 12.99999 gives 59 minutes and 59.964 seconds, which rounds to
        ' 60, so the result reads 13 degrees, 00 minutes, 00 seconds.
        If Dstr = 60 Then
            Dstr = 0
            Bmin = Bmin + 1
        End If
        If Bmin = 60 Then
            aBy = aBy + 1
            Bmin = 0
        End If
        d1 = Trim(Str(aBy))
        ' Two-digit degrees get one leading space and three-digit degrees two; single digits get
        ' none.
        If Len(d1) = 2 Then d1 = " " + d1
        If Len(d1) = 3 Then d1 = "  " + d1
        str1 = Trim(Str(Bmin))
        ' Minutes and, below, seconds are zero-padded to two digits, so 5 minutes shows as 05.
        If Len(str1) = 1 Then str1 = "0" + str1
        sSec = " "
        If sSec = " 00'" Then sSec = "    "
        sSec = Trim(Str(Dstr))
        If Len(sSec) = 1 Then sSec = "0" + sSec
        If s = "-" Then d = -d
        DecimalToMinSec = s + d1 + Chr(176) + str1 + "'" + sSec + ChrW(34)
    End Function

End Module
