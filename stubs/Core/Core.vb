' Stand-in for the core programs PREQ, PRNES and PRNET, which are not to be had here. One program
' serves as all three: the build of src/DAMPS.vbproj copies it into Core/ under those names, and it
' acts by the name it runs under. It takes the arguments that MyOutputs passes (the work folder;
' FOR or REV; DPST; DPEF), reads the case from ALL.dat and the constants from FAC.dat in that
' folder, and writes result files from plain formulas: an ideal diode and straight-line bands.
Module Core

    Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private m_strDir As String
    Private m_strName As String

    ' From FAC.dat.
    Private K, T0, J00, N, VBIEG, JPH As Double
    Private NPOINTS, NSWEEP As Integer

    ' From ALL.dat.
    Private VOLT1, VOLT2, T As Double
    Private VDARK, VLIGHT As New List(Of Double)
    Private W, EG As New List(Of Double)

    Function Main(ByVal args() As String) As Integer
        m_strName = Path.GetFileNameWithoutExtension(Reflection.Assembly.GetEntryAssembly().Location).ToUpperInvariant()
        m_strDir = If(args.Length > 0, args(0), ".")
        Progress("started with " & String.Join(" ", args))
        Try
            Dim fac As List(Of Double()) = DataLines(Path.Combine(m_strDir, "FAC.dat"))
            K = fac(0)(0) : T0 = fac(1)(0) : J00 = fac(2)(0) : N = fac(3)(0)
            VBIEG = fac(4)(0) : JPH = fac(5)(0) : NPOINTS = CInt(fac(6)(0)) : NSWEEP = CInt(fac(7)(0))
            ReadCase(DataLines(Path.Combine(m_strDir, "ALL.dat")))
        Catch ex As Exception
            Console.WriteLine(m_strName & ": cannot read ALL.dat or FAC.dat: " & ex.Message)
            Return 1
        End Try
        For r As Integer = 0 To W.Count - 1
            If W(r) <= 0 Then
                Console.WriteLine(m_strName & ": W-LAYER of region " & (r + 1).ToString & " is not positive (" & W(r).ToString(Inv) & ")")
                Return 2
            End If
        Next
        If T <= 0 Then T = T0
        Progress("read " & W.Count.ToString & " regions, device width " & Total().ToString(Inv) & ", T = " & T.ToString(Inv) & " K")

        Select Case m_strName
            Case "PREQ"
                Progress("equilibrium, DPEF " & Arg(args, 1))
                WriteBands("BG.000", 0)
                Dim rows As New List(Of Double())
                For Each x As Double In Grid()
                    rows.Add(New Double() {rows.Count + 1, x})
                Next
                WriteFile("01GN.DAT", rows)
            Case "PRNES"
                Dim blnFor As Boolean = Arg(args, 1) = "FOR"
                Progress("non-equilibrium " & Arg(args, 1) & ", DPST " & Arg(args, 2) & ", DPEF " & Arg(args, 3))
                For Each light As Boolean In New Boolean() {False, True}
                    For Each v As Double In If(light, VLIGHT, VDARK)
                        If (v > 0) <> blnFor Then Continue For
                        Dim strCode As String = VoltCode(v, light)
                        Progress(If(light, "light", "dark") & " voltage " & v.ToString(Inv) & " V")
                        WriteBands("BG." & strCode, v)
                        For r As Integer = 0 To W.Count - 1
                            WriteRegion((r + 1).ToString("00") & "DT." & strCode, r, v, light)
                        Next
                    Next
                Next
                ' Of the paired runs (DPST 1 and 2), the second one gives the current-voltage points.
                If Arg(args, 2) <> "1" Then
                    WriteFile(If(blnFor, "JD.DBF", "JD.DBR"), Sweep(0, If(blnFor, Math.Max(VOLT2, 0), Math.Min(VOLT1, 0)), NSWEEP))
                End If
            Case "PRNET"
                Progress("current-voltage curve " & Arg(args, 1) & ", DPST " & Arg(args, 2) & ", DPEF " & Arg(args, 3))
                WriteFile("JD.DBT", Sweep(Math.Min(VOLT1, 0), Math.Max(VOLT2, 0), 2 * NSWEEP))
            Case Else
                Console.WriteLine(m_strName & ": unknown program name")
                Return 3
        End Select
        Progress("done")
        Return 0
    End Function

    ''' <summary>
    ''' The values of each data line of a case-style text: "C" lines and blank lines are skipped, and
    ''' each line's values stand before its "!" label, separated by commas.
    ''' </summary>
    Private Function DataLines(ByVal file As String) As List(Of Double())
        Dim lines As New List(Of Double())
        For Each strLine As String In IO.File.ReadAllLines(file)
            If strLine.Trim.Length = 0 OrElse strLine.StartsWith("C") Then Continue For
            Dim astr() As String = strLine.Split("!"c)(0).Split(","c)
            Dim values(astr.Length - 1) As Double
            For i As Integer = 0 To astr.Length - 1
                values(i) = Double.Parse(astr(i).Trim, NumberStyles.Float, Inv)
            Next
            lines.Add(values)
        Next
        Return lines
    End Function

    ''' <summary>
    ''' Walks the data lines in the order of MySections.ReadSection1 to ReadSection6.
    ''' </summary>
    Private Sub ReadCase(ByVal lines As List(Of Double()))
        Dim i As Integer = 1                                    ' Section 1: STV line skipped
        VOLT1 = lines(i)(0) : VOLT2 = lines(i)(1) : i += 8      ' VOLT1, VOLT2 .. ISRBOTH
        For Each lst As List(Of Double) In {VDARK, VLIGHT}
            Dim count As Integer = CInt(lines(i)(0))            ' Section 2: NDARK, NLIGHT
            For j As Integer = 1 To count
                lst.Add(lines(i + j)(0))
            Next
            i += count + 1
        Next
        i += CInt(lines(i)(0)) + 2                              ' NSR, VSR, NOUTFILE
        T = lines(i)(0) : i += 8 + 9                            ' Section 3, then section 4
        Dim regions As Integer = CInt(lines(i)(0))              ' Section 5: NRGS
        i += 1 + 13 * regions
        For r As Integer = 1 To regions                         ' Section 6
            W.Add(lines(i)(0)) : i += 2                         ' W-LAYER, NSTEP
            i += 1 + Math.Max(2, 2 * CInt(lines(i)(0)))         ' DLVS
            i += 1 + Math.Max(2, 2 * CInt(lines(i)(0)))         ' ALVS
            i += 1 + 2 * CInt(lines(i)(0))                      ' NUMDG
            i += 1 + 2 * CInt(lines(i)(0))                      ' NUMAG
            i += 4 + 4 + 2 + 1                                  ' tails, NTRAP, mid-gap, HCON, EPDP, NC
            EG.Add(lines(i)(0)) : i += 8                        ' EG .. SCA-MAXANG
        Next
    End Sub

    Private Function Arg(ByVal args() As String, ByVal index As Integer) As String
        Return If(args.Length > index, args(index).ToUpperInvariant, "")
    End Function

    Private Sub Progress(ByVal text As String)
        Console.WriteLine(m_strName & ": " & text)
        Threading.Thread.Sleep(100)
    End Sub

    Private Function Total() As Double
        Dim sum As Double
        For Each wr As Double In W
            sum += wr
        Next
        Return sum
    End Function

    ''' <summary>
    ''' NPOINTS positions across each region, from its left edge to its right edge.
    ''' </summary>
    Private Iterator Function Grid() As IEnumerable(Of Double)
        Dim x0 As Double
        For r As Integer = 0 To W.Count - 1
            For p As Integer = 0 To NPOINTS - 1
                Yield x0 + W(r) * p / (NPOINTS - 1)
            Next
            x0 += W(r)
        Next
    End Function

    Private Function RegionAt(ByVal x As Double) As Integer
        Dim x0 As Double
        For r As Integer = 0 To W.Count - 1
            x0 += W(r)
            If x < x0 Then Return r
        Next
        Return W.Count - 1
    End Function

    ''' <summary>
    ''' Ideal diode with the saturation current of the band gap: J0 (exp(V / nkT) - 1).
    ''' </summary>
    Private Function Jd(ByVal v As Double, ByVal gap As Double) As Double
        Return J00 * Math.Exp(-gap / (N * K * T)) * (Math.Exp(v / (N * K * T)) - 1)
    End Function

    Private Function MinGap() As Double
        Dim g As Double = Double.MaxValue
        For Each e As Double In EG
            g = Math.Min(g, e)
        Next
        Return g
    End Function

    ''' <summary>
    ''' Position, conduction band, valence band and the two quasi-Fermi levels (eV): the potential
    ''' (VBI - V) falls linearly across the device, and the quasi-Fermi levels lie V apart.
    ''' </summary>
    Private Sub WriteBands(ByVal name As String, ByVal v As Double)
        Dim drop As Double = VBIEG * MinGap() - v
        Dim rows As New List(Of Double())
        For Each x As Double In Grid()
            Dim psi As Double = drop * (0.5 - x / Total())
            Dim gap As Double = EG(RegionAt(x))
            rows.Add(New Double() {x, psi + gap / 2, psi - gap / 2, v / 2, -v / 2})
        Next
        WriteFile(name, rows)
    End Sub

    ''' <summary>
    ''' Position and current density across one region: the region's diode current (less the
    ''' photocurrent under light), gathered from zero at its left edge.
    ''' </summary>
    Private Sub WriteRegion(ByVal name As String, ByVal region As Integer, ByVal v As Double, ByVal light As Boolean)
        Dim x0 As Double
        For r As Integer = 0 To region - 1
            x0 += W(r)
        Next
        Dim j As Double = Jd(v, EG(region)) - If(light, JPH, 0)
        Dim rows As New List(Of Double())
        For p As Integer = 0 To NPOINTS - 1
            rows.Add(New Double() {x0 + W(region) * p / (NPOINTS - 1), j * p / (NPOINTS - 1)})
        Next
        WriteFile(name, rows)
    End Sub

    Private Function Sweep(ByVal vFrom As Double, ByVal vTo As Double, ByVal steps As Integer) As List(Of Double())
        Dim rows As New List(Of Double())
        For s As Integer = 0 To steps
            Dim v As Double = vFrom + (vTo - vFrom) * s / steps
            rows.Add(New Double() {v, Jd(v, MinGap())})
        Next
        Return rows
    End Function

    ''' <summary>
    ''' The four-character voltage code that MyOutputs.FileList builds for a dark or light voltage.
    ''' </summary>
    Private Function VoltCode(ByVal v As Double, ByVal light As Boolean) As String
        Dim prefix As Integer = If(light, 1, 0)
        If v > 0 Then
            If v < 10 Then Return prefix.ToString & (v * 100).ToString("00#", Inv)
            Return If(light, "B", "A") & (v * 10).ToString("0#", Inv)
        ElseIf v > -10 Then
            Return (prefix + 2).ToString & (Math.Abs(v) * 100).ToString("00#", Inv)
        End If
        Return (prefix + 4).ToString & (Math.Abs(v) * 10).ToString("0#", Inv)
    End Function

    Private Sub WriteFile(ByVal name As String, ByVal rows As List(Of Double()))
        Using sw As New StreamWriter(Path.Combine(m_strDir, name))
            For Each row As Double() In rows
                Dim astr(row.Length - 1) As String
                For c As Integer = 0 To row.Length - 1
                    astr(c) = row(c).ToString("0.000000E+00", Inv).PadLeft(14)
                Next
                sw.WriteLine(String.Join(" ", astr))
            Next
        End Using
        Progress("wrote " & name)
    End Sub

End Module
