Public Class ProbabilityCalculator
    Public Function NormalDensity(ByVal p As Double, ByVal n As Integer, ByVal x As Integer) As Double
        'Probability of x with Normal Dist

        Dim fc As Double
        Dim mu As Double
        Dim sig As Double
        Dim npx As Double
        Dim nax As Double

        mu = p * n
        sig = (n * p * (1 - p)) ^ 0.5
        ' 6.28318 stands for 2π here: a normal curve with mean n*p and standard deviation
        ' sqrt(n*p*(1-p)).
        fc = 1 / (Math.Sqrt(6.28318) * sig)
        nax = Math.Exp(-((x - mu) ^ 2) / (2 * sig * sig))
        npx = fc * nax

        Return npx
    End Function
    Public Function BinomialProbability(ByVal p As Double, ByVal n As Integer, ByVal x As Integer) As Double
        'Probability of x with Binomial Dist

        Dim fc As Double
        Dim pix As Double

        fc = Factorial(n) / (Factorial(x) * Factorial(n - x))
        pix = fc * (p ^ x) * (1 - p) ^ (n - x)

        Return pix
    End Function
    Public Function PoissonProbability(ByVal p As Double, ByVal n As Integer, ByVal x As Integer) As Double
        'Ppois x with Poisson Dist

        Dim e As Double = 2.71828
        Dim i As Integer
        Dim dlam As Double
        Dim fct As Double
        Dim ppx As Double

        ' Lambda is n times p, so n=10 and p=0.5 give lambda 5. e is rounded to 2.71828.
        dlam = n * p
        fct = 1
        For i = x To 1 Step -1
            fct *= i
        Next i
        ppx = e ^ (-dlam) * (dlam ^ x) / fct

        Return ppx
    End Function
    Private Function Factorial(ByVal m As Integer) As Double
        'Multi 1*2*3**m

        Dim lfa As Double = 1
        Dim i As Integer

        ' The loop body never runs for m below 2, so 0 and 1 both give 1.
        For i = 2 To m
            lfa *= i
        Next i

        Return (lfa)
    End Function
End Class
