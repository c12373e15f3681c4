''' <summary>
''' Degree-based trigonometry, range reduction and a three-point interpolation for angles that may
''' wrap at 360. Sine, Cosine and Tangent reduce the angle with Fnw360 before converting with
''' DegToRad; the arc functions return degrees through RadToDeg.
''' </summary>
Public Module modMathematics 'General Mathematics

    Const YDAYS = 365.2468222059779   ' days per year
    Const PI As Double = 3.14159265358979
    Const PI2 As Double = 6.28318530717958
    Const rad As Double = 180 / PI  ' 57.29577951308238

    Private P As String = "٠١٢٣٤٥٦٧٨٩"


    Public Function TicksToSeconds(ByVal Ticks As Long) As Long
        ' CLng rounds half to even, so 15,000,000 ticks (1.5 s) gives 2 and 25,000,000 (2.5 s)
        ' also gives 2.
        TicksToSeconds = CLng(Ticks / TimeSpan.TicksPerSecond)
    End Function
    Function FnRad(ByVal W As Double) As Double
        ' radian/degree converter
        FnRad = W * 0.017453292519943278  'FnRad conversion
    End Function


    ''' <summary>
    ''' Int floors, so negative hours wrap forward: -1 gives 23.
    ''' </summary>
    Function FNW24(ByVal W As Double) As Double
        ' hours within 24 hours
        FNW24 = W - Int(W / 24.0#) * 24.0#
    End Function

    ''' <summary>
    ''' Keeps the fractional part with a floor, so -0.25 gives 0.75.
    ''' </summary>
    Function Fnw1(ByVal W As Double) As Double
        'W within range 0 to 1
        Fnw1 = W - Int(W)
    End Function


    Function Sine(ByVal W As Double) As Double
        Sine = Math.Sin(DegToRad(Fnw360(W)))
    End Function

    Function Cosine(ByVal W As Double) As Double
        Cosine = Math.Cos(DegToRad(Fnw360(W)))
    End Function

    Function Tangent(ByVal W As Double) As Double
        Tangent = Math.Tan(DegToRad(Fnw360(W)))
    End Function

    Function ArcTangent(ByVal W As Double) As Double
        ArcTangent = RadToDeg(Math.Atan(W))
    End Function

    Function ArcSine(ByVal W As Double) As Double
        ' Uses asin(w) = 2·atan(w / (1 + sqrt(1 - w²))), e.g. W = 1 gives 2·45 = 90 degrees. When
        ' |W| > 1, Sqrt returns NaN.
        ArcSine = 2 * ArcTangent(W / (Math.Sqrt(1 - W * W) + 1 - 1E-22))
    End Function

    Function ArcCosine(ByVal W As Double) As Double
        ArcCosine = 90 - ArcSine(W)
    End Function
    ''' <summary>
    ''' -30 gives 330 and 725 gives 5.
    ''' </summary>
    Function Fnw360(ByVal W As Double) As Double
        ' reduce angle within 360 degrees
        Fnw360 = W - Int(W / 360) * 360
    End Function


    Function DegToRad(ByVal W As Double) As Double
        DegToRad = W * (PI / 180)
    End Function
    Function RadToDeg(ByVal W As Double) As Double
        RadToDeg = rad * W
    End Function

    Public Sub Swap(ByRef a As Object, ByRef b As Object)
        Dim c As Object
        c = a
        a = b
        b = c
    End Sub

   
#Region "Interpolations"

    Function X0to1(ByVal X As Double) As Double
        X0to1 = X
    End Function

    ''' <summary>
    ''' Three-point formula with N measured from the middle value y2 (N = -1 at y1, +1 at y3).
    ''' Differences beyond ±300 are shifted by 360 so values that wrap past 0/360 interpolate
    ''' smoothly. Example: 350, 0, 10 gives A = 10, b = 10, C = 0, and N = 0.5 yields 5. The result
    ''' is not reduced, so N = -0.5 yields -5.
    ''' </summary>
    Function Yinterpolation(ByVal N As Double, ByVal y1 As Double, ByVal y2 As Double, ByVal y3 As Double) As Double
        Dim A, b, C As Double

        A = y2 - y1
        If A < -300 Then A += 360
        If A > 300 Then A -= 360
        b = y3 - y2
        If b < -300 Then b += 360
        If b > 300 Then b -= 360
        C = b - A
        Return y2 + N * (A + b + (N * C)) / 2
    End Function
    
#End Region
End Module
